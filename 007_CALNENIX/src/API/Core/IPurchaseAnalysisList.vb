' Declares the bindable list of IPurchaseAnalysis rows on top of IBindingList, with typed Item,
' Add and Reset, plus RaiseListChangedEvenet for raising list-change notifications from outside.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
<TypeDescriptor("PurchaseAnalysis", "AdvertisingInfo", ImplementingCollection:="PurchaseAnalysisList")>
Public Interface IPurchaseAnalysisList
    Inherits IBindingList, IDisposable
#Region "Sub and Function Definitions"

    Default ReadOnly Property Item(ByVal Index As Integer) As IPurchaseAnalysis

    Sub Reset()
    Sub Add(ByVal oAnalysis As IPurchaseAnalysis)
    Sub RaiseListChangedEvenet(ByVal e As ListChangedEventArgs)

#End Region

End Interface
End Namespace

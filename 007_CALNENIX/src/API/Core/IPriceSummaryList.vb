' Declares the bindable list of IPriceSummary rows on top of IBindingList. It adds typed Item, Add
' and Reset, plus RaiseListChangedEvenet so that list-change notifications can be raised from
' outside.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
<TypeDescriptor("PriceSummary", "AdvertisingInfo", ImplementingCollection:="PriceSummaryList")>
Public Interface IPriceSummaryList
    Inherits IBindingList, IDisposable
#Region "Sub and Function Definitions"

    Default ReadOnly Property Item(ByVal Index As Integer) As IPriceSummary

    Sub Reset()
    Sub Add(ByVal oAnalysis As IPriceSummary)
    Sub RaiseListChangedEvenet(ByVal e As ListChangedEventArgs)

#End Region

End Interface
End Namespace

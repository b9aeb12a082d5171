' Declares a bindable receipt analysis collection. Fill loads it from a master and sub customer
' id, a FillBy choice, a from and to date passed as Strings, a subsystem and an order number.
' CreateNew makes an item, Add returns an Integer, and RaiseListChangedEvenet signals changes.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReceiptAnalysisList
    Inherits ICollection, IDisposable

    Default ReadOnly Property Item(ByVal Index As Integer) As IReceiptAnalysis

    Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String)
    Function Add(ByVal ReceiptAnalysis As IReceiptAnalysis) As Integer
    Function CreateNew() As IReceiptAnalysis
    Sub Reset()
    ReadOnly Property BusinessContext() As BusinessContext
    Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

End Interface
End Namespace

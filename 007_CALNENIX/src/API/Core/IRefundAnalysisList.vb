' Defines a disposable list of IRefundAnalysis items that callers load through Fill, using
' customer, date range, subsystem and order-number filters, then read by position.
Imports System.ComponentModel

Namespace API.Core
''' <summary>
''' These attributes tell ComponentModel data-binding consumers that the list can serve as a
''' bindable list source.
''' </summary>
<Bindable(True), ListBindable(True)>
Public Interface IRefundAnalysisList
    Inherits ICollection, IDisposable

    Default ReadOnly Property Item(ByVal Index As Integer) As IRefundAnalysis

    ''' <summary>
    ''' Same parameter list as IReceiptAnalysisList.Fill, with dates again passed as String.
    ''' </summary>
    Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String)
    Function Add(ByVal RefundAnalysis As IRefundAnalysis) As Integer
    Function CreateNew() As IRefundAnalysis
    Sub Reset()
    ReadOnly Property BusinessContext() As BusinessContext

End Interface
End Namespace

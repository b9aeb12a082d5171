' Declares the bindable collection of IReceiptDetail lines. Fill loads it from a transaction
' collection, and CreateNewReceiptDetail builds a line from a line transaction plus an order
' balance view record. Remove works by transaction number rather than by item, and CanDelete
' answers for each line.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
<TypeDescriptor("ReceiptDetail", "AccountingInfo", ImplementingCollection:="ReceiptDetails")>
Public Interface IReceiptDetails
    Inherits IDisposable, Collections.ICollection

    Default ReadOnly Property Item(ByVal Index As Integer) As IReceiptDetail

    Sub Fill(ByVal oTransactions As IBusinessObjectCollection)
    Function Add(ByVal oReceiptDetail As IReceiptDetail) As Integer
    Sub Remove(ByVal FarTxnNumber As Integer)
    Function CreateNew() As IReceiptDetail
    Property TotalBilledAmount As Decimal
    ReadOnly Property CanDelete(ByVal oReceiptDetail As IReceiptDetail) As Boolean
    Sub Reset()
    Sub CreateNewReceiptDetail(ByVal Linetransaction As IBusinessObject, ByVal orderBalanceViewRecord As IBusinessObject)
    ReadOnly Property BusinessContext() As BusinessContext

End Interface
End Namespace

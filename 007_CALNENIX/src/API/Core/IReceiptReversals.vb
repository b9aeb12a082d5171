' Declares the bindable collection of IReceiptReversal lines. Fill takes a receipt number as Long
' and a concrete BusinessObjectCollection, and the collection keeps settable billed and unapplied
' totals.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReceiptReversals
    Inherits IDisposable, Collections.ICollection

    Default ReadOnly Property Item(ByVal Index As Integer) As IReceiptReversal

    Function Add(ByVal oReceiptReversal As IReceiptReversal) As Integer
    Function CreateNew() As IReceiptReversal
    Sub Fill(ByVal ReceiptNumber As Long, ByVal oTransactions As BusinessObjectCollection)
    Property TotalBilledAmount As Decimal
    Property TotalUnappliedAmount As Decimal

    Sub Reset()
    ReadOnly Property BusinessContext() As BusinessContext

End Interface
End Namespace

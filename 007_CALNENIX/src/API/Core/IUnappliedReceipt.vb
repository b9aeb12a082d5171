' Declares one bindable unapplied receipt, with its order, date, amounts and the amount available
' for transfer. Status and currency each appear both as a code string and as an ICode.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
 System.ComponentModel.ListBindable(True)> _
Public Interface IUnappliedReceipt

#Region " Properties "

    Property OrderNumber() As String

    Property TransactionDate() As DateTime

    Property ReceiptNumber() As String

    Property BaseAmount() As Decimal

    Property ActualAmount() As Decimal

    Property AvailableForTransfer() As Decimal

    Property ReceiptStatusCodeString() As String

    Property ReceiptStatusCode() As ICode

    Property CurrencyCodeString() As String

    Property CurrencyCode() As ICode

    Property ReceiptLabelName() As String

    Property UnappliedReceiptDetailList() As IBusinessObjectCollection

#End Region

#Region " Public Read Only Properties "

    ''' <summary>
    ''' Settable despite the read-only region name; links back to the IUnappliedReceiptList.
    ''' </summary>
    Property Container() As IUnappliedReceiptList

#End Region

    Property CreditCardFlag() As Boolean

End Interface
End Namespace

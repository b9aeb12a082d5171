' Declares the typed collection of editable receipts. It is filled either by receipt number or by
' optional customer, order and invoice filters, and it has overloads that build a receipt from
' unsaved order masters.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceipts classes implement.
  ''' </summary>
  Public Interface IARReceipts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceipt
    ''' <summary>
    ''' A Long argument selects this Fill. The other Fill has only optional parameters, so calling
    ''' Fill with no argument resolves to that one.
    ''' </summary>
    Overloads Sub Fill(ByVal ReceiptNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARReceipt) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARReceipt
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceipt
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARReceipt)
    Property IsFAR002() As Boolean
    ''' <summary>
    ''' Omitted string filters arrive as Nothing, and omitted sub-customer ids arrive as 0, because
    ''' Nothing for an Integer is 0 in Visual Basic.
    ''' </summary>
    Overloads Sub Fill(Optional ByVal BillMasterCustomerId As String = Nothing, Optional ByVal BillSubCustomerId As Integer = Nothing, Optional ByVal ShipMasterCustomerId As String = Nothing, Optional ByVal ShipSubCustomerId As Integer = Nothing, Optional ByVal OrderNumber As String = Nothing, Optional ByVal InvoiceNumber As String = Nothing)
    ''' <summary>
    ''' The four CreateReceiptForUnsavedOrder overloads build on each other. The first takes order
    ''' masters and a receipt type, the next adds an amount to be paid, the next adds
    ''' new-lines-only, bill-me-later exclusion, card-of-record use and a profile id, and the last
    ''' adds a currency code and a card number.
    ''' </summary>
    Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal)
    Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String)
    Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, ByVal UseCreditCardOfRecord As Boolean, ByVal CustomerCreditCardProfileId As Long)
    ''' <summary>
    ''' Takes a Long profile id, the same type as IARReceipt.CustomerCreditCardProfileId, and
    ''' returns a Boolean.
    ''' </summary>
    Function SetCreditCardOfRecordForWeb(ByVal CustomerCreditCardProfileId As Long) As Boolean
    Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, ByVal UseCreditCardOfRecord As Boolean, ByVal CustomerCreditCardProfileId As Long, ByVal CurrencyCode As String, ByVal CCNo As String)
  End Interface
End Namespace

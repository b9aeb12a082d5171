' Typed collection of IARTransactionTax lines, which IARTransaction returns from its Taxes
' property.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionTaxes classes implement.
  ''' </summary>
  Public Interface IARTransactionTaxes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARTransactionTax
    ''' <summary>
    ''' Fill takes an AR transaction number and an order sales tax id, the two key fields that
    ''' IARTransactionTax carries, and is declared as an overload beside the base collection's Fill.
    ''' </summary>
    Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrderSalesTaxId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionTax) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARTransactionTax
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARTransactionTax
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionTax)
  End Interface
End Namespace

' Contract for a sales tax master record that groups IOrderSalesTax rows under a tax category,
' company number and country code, with read-only audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesTaxMaster classes implement.
  ''' </summary>
  Public Interface IOrderSalesTaxMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderSalesTaxMasterId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TaxCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property CountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Read-only, so the rate rows are reached through this collection rather than replaced as a
    ''' whole.
    ''' </summary>
    ReadOnly Property OrderSalesTaxes() As CALNENIX.API.OrderInfo.IOrderSalesTaxes
  End Interface
End Namespace

' Contract for a VAT tax master record that groups IOrderVATTax rows under a company number,
' country and VAT category, with read-only audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderVATTaxMaster classes implement.
  ''' </summary>
  Public Interface IOrderVATTaxMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderVATTaxMasterId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' VB keywords are case-insensitive, so long here is the same Long as elsewhere.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As long
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property CountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Read-only, so the rows are reached through this IOrderVATTaxes collection, whose Fill takes
    ''' an OrderVATTaxId.
    ''' </summary>
    ReadOnly Property OrderVATTaxes() As CALNENIX.API.OrderInfo.IOrderVATTaxes
    Property VATCategoryCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

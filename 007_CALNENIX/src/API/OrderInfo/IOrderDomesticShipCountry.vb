' Contract tying a CountryCode string to an OrganizationId and OrganizationUnitId. It adds
' read-only audit stamps and CountryCodeInfo, which returns the country as an IApplicationCountry
' object.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDomesticShipCountry classes implement.
  ''' </summary>
  Public Interface IOrderDomesticShipCountry
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CountryCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property CountryCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationCountry
  End Interface
End Namespace

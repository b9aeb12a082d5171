' Describes one meeting product a customer has on an order line. It carries the order number and
' line, product id, ship-to customer keys, name and web address, and start and end. It also has
' the facility location and time zone, web and e-commerce values, and organization ids. EndDate is
' the only member callers can set.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerMeetingInfoView classes implement.
  ''' </summary>
  Public Interface ICustomerMeetingInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShortName() As String
    ReadOnly Property ProductUrl() As String
    ReadOnly Property StartDate() As DateTime
    ReadOnly Property FacilityState() As String
    ReadOnly Property FacilityCity() As String
    ReadOnly Property TimeZoneCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Location() As String
    Property EndDate() As DateTime
    ReadOnly Property WebEnabledFlag() As Boolean
    ReadOnly Property EcommerceEndDate() As DateTime
    ReadOnly Property OrgID() As String
    ReadOnly Property OrgUnitID() As String
  End Interface
End Namespace

' Contract for one printed badge attached to an order line, keyed by OrderNumber, OrderLineNumber
' and BadgeSeq, with name, address, print tracking, payment and rate fields. It reaches its order
' line and the meeting's badge field configuration through read-only properties. Two methods let
' an implementation fill values from an IOrderDetail and mark fields as required based on that
' configuration.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailBadge classes implement.
  ''' </summary>
  Public Interface IOrderDetailBadge
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Integer here, matching the Integer parameter of IOrderDetailBadges.Fill
    ''' rather than the Decimal used by some sibling interfaces.
    ''' </summary>
    Property OrderLineNumber() As Integer
    Property BadgeSeq() As Integer
    Property BadgeTypeCode() As CALNENIX.API.Core.ICode
    Property BadgeTypeCodeString() As String
    Property FirstName() As String
    Property FullName() As String
    Property CompanyName() As String
    Property PrintDate() As DateTime
    Property PrintCount() As Integer
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property BoothNumber() As String
    Property PaidFlag() As Boolean
    Property PaidBadgeQuantity() As Integer
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property RelatedProductId() As Long
    Property MeetingBadgeConfigMasterId() As Long
    Property Nickname() As String
    Property LastName() As String
    Property PrimaryJobTitle() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    ReadOnly Property BadgeFields() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetails
    ''' <summary>
    ''' Both setup methods are Subs that return no value, so their effect can be seen only through
    ''' the badge's own properties afterwards.
    ''' </summary>
    Sub SetDefaultsFromOrderDetail(oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
    Sub SetRequiredBasedOnBadgeConfiguration()
  End Interface
End Namespace

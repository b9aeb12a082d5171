' Declares a view row for a customer's current meeting registration: order and line keys, product,
' meeting dates and location, ship-to customer, line status and web descriptions. It also carries
' read-only links to the web product view, the meeting product and the product. Most members are
' read-only. Only the three line-structure members can be written.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebCurrMeetingRegistrationsView classes implement.
  ''' </summary>
  Public Interface ICalmedorWebCurrMeetingRegistrationsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal here, but GetSubProductsForAMeeting on the list takes an
    ''' Integer. Passing this value there needs a conversion, and VB's Decimal-to-Integer conversion
    ''' rounds.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ProductId() As Long
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property Meetingdesc() As String
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusCodeString() As String
    ReadOnly Property Meetingstartdate() As Date
    ReadOnly Property MeetingEndDate() As Date
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ''' <summary>
    ''' RelatedLineNumber, LineLevel and LineTypeCode are the only writable members of this view.
    ''' </summary>
    Property RelatedLineNumber() As Integer
    Property LineLevel() As Integer
    Property LineTypeCode() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductTypeCodeString() As String
    ''' <summary>
    ''' These links are read-only and point to a web product view, a meeting product and a product
    ''' for the same row.
    ''' </summary>
    ReadOnly Property CalmedorWebProductView() As CALNENIX.API.WebInfo.ICalmedorWebProductView
    ReadOnly Property MeetingProduct() As CALNENIX.API.MeetingInfo.IMeetingProduct
    ReadOnly Property MeetingLocationName() As String
    ReadOnly Property IsWebEnabled() As Boolean
    ReadOnly Property WebLongDescription() As String
    ReadOnly Property WebShortDescription() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace

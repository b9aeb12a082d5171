' Describes one subscription order line. It holds the order, line and original order numbers, the
' organization, the ship-to customer key, the fulfillment status, the cycle, expiration, grace and
' opt-out dates, and the product with its digital edition flag. It carries no name or address
' fields.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSubscriptionInfoView classes implement.
  ''' </summary>
  Public Interface IWebCustomerSubscriptionInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property OriginalOrderNumber() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ''' <summary>
    ''' FulfillStatusCode has a String twin, FulfillStatusCodeString, for callers that need the
    ''' plain text.
    ''' </summary>
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillStatusCodeString() As String
    ''' <summary>
    ''' These dates are Date values, a value type, so none of them can return Nothing.
    ''' </summary>
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property Expirationdate() As Date
    ReadOnly Property GraceDate() As Date
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property DigitalEditionFlag() As Boolean
    ReadOnly Property OptedOutDate() As Date
  End Interface
End Namespace

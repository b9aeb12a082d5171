' A listing row for a renewal order line: organization and order keys, description, quantity, base
' amount, bill-to and ship-to customers, currency code, order date, subsystem and product id, plus
' an OrderMasterInfo object. Actualamount, CurrencySymbol and CurrencyPrecision can be set.
' DateTime and Date are the same type in VB.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebRenewalListingView classes implement.
  ''' </summary>
  Public Interface IWebRenewalListingView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property Description() As String
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property BillMasterCustomerID() As String
    ReadOnly Property ShipMasterCustomerID() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property BillSubCustomerID() As Integer
    ReadOnly Property ShipSubCustomerID() As Integer
    Property Actualamount() As Decimal
    ReadOnly Property OrderDate() As DateTime
    ReadOnly Property OrderMasterInfo() As CALNENIX.API.OrderInfo.IOrderMasters
    Property CurrencySymbol() As String
    ''' <summary>
    ''' CurrencyPrecision is a String, so any numeric use needs a parse first.
    ''' </summary>
    Property CurrencyPrecision() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ProductId() As Long
  End Interface
End Namespace

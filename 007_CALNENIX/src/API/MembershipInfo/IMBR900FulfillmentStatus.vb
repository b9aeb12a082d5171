' Describes one fulfillment status change for an order line within a reporting job, holding the
' old and new status codes side by side. Only AddedBy, AddedOn and ConcurrencyId are read-only,
' and there are no Changed fields.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MBR900FulfillmentStatus classes implement.
  ''' </summary>
  Public Interface IMBR900FulfillmentStatus
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property FulfillStatusCodeOld() As CALNENIX.API.Core.ICode
    Property FulfillStatusCodeNew() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

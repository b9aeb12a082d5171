' Declares one customer's membership in a segment, keyed by a Long CustomerSegmentId plus the
' customer pair, with the segment rule, two qualifiers and two link ids all settable.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentMember classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerSegmentId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The organization fields come after the read-only audit block but are still settable;
    ''' SegmentLinkId1 and SegmentLinkId2 are plain Strings with no stated format.
    ''' </summary>
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property SegmentLinkId1() As String
    Property SegmentLinkId2() As String
  End Interface
End Namespace

' Declares a segment control record that ties a user, organization and unit to a segment rule, two
' qualifiers, a set of Boolean flags and a begin and end date.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentControl classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerSegmentControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The rule code is exposed twice, as an ICode and as a String; both are settable, and the
    ''' interface does not say whether an implementation keeps one in step with the other.
    ''' </summary>
    Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    Property SegmentRuleCodeString() As String
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    Property SegmentControlFlag() As Boolean
    Property WebSegmentControlFlag() As Boolean
    ''' <summary>
    ''' Audit fields and ConcurrencyId are read-only; in Visual Basic, DateTime and Date name the
    ''' same type, so these match the Date audit fields elsewhere in this namespace.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ReadOnlyFlag() As Boolean
    Property CanAddMemberFlag() As Boolean
    Property CanRemoveMemberFlag() As Boolean
    Property CanPlaceOrderFlag() As Boolean
    Property CanEditSegmentOwnerFlag() As Boolean
    ''' <summary>
    ''' BeginDate and EndDate are non-nullable DateTime values, so an implementation cannot report a
    ''' missing date as Nothing.
    ''' </summary>
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    Property CanAssignGroupManager() As Boolean
    Property CanEditIndividualProfileFlag() As Boolean
    ''' <summary>
    ''' QualifierDescription has no setter, unlike the two qualifiers it describes.
    ''' </summary>
    ReadOnly Property QualifierDescription() As String
  End Interface
End Namespace

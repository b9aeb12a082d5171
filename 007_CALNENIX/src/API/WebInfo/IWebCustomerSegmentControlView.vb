' Describes the control settings of one customer segment: its organization, rule code, qualifiers
' and descriptions, the segment owner, and the flags for read-only access, adding or removing
' members, placing orders, editing the owner and assigning a group manager. These settings are
' tied to the customer given by MasterCustomerId and SubCustomerId.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSegmentControlView classes implement.
  ''' </summary>
  Public Interface IWebCustomerSegmentControlView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SegmentQualifier1() As String
    ReadOnly Property SegmentQualifier2() As String
    ReadOnly Property SegmentDescription() As String
    ReadOnly Property SegmentActualDescription() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property SegmentOwnerMasterCustomerId() As String
    ReadOnly Property SegmentOwnerSubCustomerId() As String
    ''' <summary>
    ''' ReadOnlyFlag and the Can flags below are Booleans, so each permission is either granted or
    ''' not, with no unknown state.
    ''' </summary>
    ReadOnly Property ReadOnlyFlag() As Boolean
    ReadOnly Property CanAddMemberFlag() As Boolean
    ReadOnly Property CanRemoveMemberFlag() As Boolean
    ReadOnly Property CanPlaceOrderFlag() As Boolean
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    Property CanEditSegmentOwnerFlag() As String
    ReadOnly Property CanAssignGroupManagerFlag() As Boolean
    ''' <summary>
    ''' CusSegmentControlId is a Long id, separate from the customer key pairs.
    ''' </summary>
    ReadOnly Property CusSegmentControlId() As Long
  End Interface
End Namespace

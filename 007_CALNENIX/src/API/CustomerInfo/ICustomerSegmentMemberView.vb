' Declares a read-only view of a segment member. Every member has only a getter, so callers can
' read a customer's segment rule, qualifiers and description but cannot change them through this
' interface.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SegmentQualifier1() As String
    ReadOnly Property SegmentQualifier2() As String
    ReadOnly Property SegmentDescription() As String
  End Interface
End Namespace

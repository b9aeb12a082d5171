' Declares a read-only view of a segment definition with no customer fields. It exposes the
' organization, the rule code in ICode and String form, the qualifiers and a description, none of
' them settable.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentsView classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SegmentRuleCodeString() As String
    ReadOnly Property SegmentQualifier1() As String
    ReadOnly Property SegmentQualifier2() As String
    ReadOnly Property SegmentDescription() As String
  End Interface
End Namespace

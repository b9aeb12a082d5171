' Declares one mapping from an OrderMethodCode to a QualificationMethodCode within an organization
' and organization unit, tagged with a RecordType. Each code has ICode and String forms, and the
' audit fields and ConcurrencyId are read-only to callers.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualMethodMapping classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualMethodMapping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OrderMethodCode() As CALNENIX.API.Core.ICode
    Property OrderMethodCodeString() As String
    Property QualificationMethodCode() As CALNENIX.API.Core.ICode
    Property QualificationMethodCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property RecordType() As CALNENIX.API.Core.ICode
    Property RecordTypeString() As String
  End Interface
End Namespace

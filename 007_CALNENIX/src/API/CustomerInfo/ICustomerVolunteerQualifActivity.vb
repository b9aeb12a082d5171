' Describes one qualification activity for a volunteer, keyed by a Long id and the customer id
' pair. It carries qualification type, level and status codes, an activity code with a subcode,
' effective and end dates, and an assigned user. Every ICode property here is paired with a String
' twin.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerQualifActivity classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerQualifActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerVolunteerQualifActivityId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Type and activity each come as a code plus a subcode, and both are exposed as ICode and as
    ''' String.
    ''' </summary>
    Property QualificationTypeCode() As CALNENIX.API.Core.ICode
    Property QualificationTypeCodeString() As String
    Property QualificationTypeSubcode() As CALNENIX.API.Core.ICode
    Property QualificationTypeSubcodeString() As String
    Property QualificationLevelCode() As CALNENIX.API.Core.ICode
    Property QualificationLevelCodeString() As String
    Property QualificationStatusCode() As CALNENIX.API.Core.ICode
    Property QualificationStatusCodeString() As String
    ''' <summary>
    ''' EffectiveDate and EndDate are non-nullable Dates, so an unset end reads as Date.MinValue.
    ''' </summary>
    Property EffectiveDate() As Date
    Property EndDate() As Date
    Property Comments() As String
    Property CreationSourceCode() As CALNENIX.API.Core.ICode
    Property CreationSourceCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property QualificationStatusDate() As Date
    Property QualificationActivityCode() As CALNENIX.API.Core.ICode
    Property QualificationActivityCodeString() As String
    Property QualificationActivitySubcode() As CALNENIX.API.Core.ICode
    Property QualificationActivitySubcodeString() As String
    Property QualificationActivityDate() As Date
    Property QualificationActivityDescription() As String
    ''' <summary>
    ''' The assignee is written as a user id string; AssignedUserInfo has no setter.
    ''' </summary>
    Property AssignedToUserId() As String
    ReadOnly Property AssignedUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
  End Interface
End Namespace

' Describes one reference given for a volunteer, keyed by a Long id. It links the volunteer's id
' pair to the reference person's own id pair, plus contact text fields, dates and a status.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerReference classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerReference
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerVolunteerReferenceId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The reference has both an id pair and free-text name, phone and email, so a reference can be
    ''' recorded as text alongside the ids.
    ''' </summary>
    Property ReferenceMasterCustomerId() As String
    Property ReferenceSubCustomerId() As Integer
    Property ReferenceLabelName() As String
    Property ReferencePrimaryPhone() As String
    Property ReferencePrimaryEmailAddress() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ReferenceCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property ReferenceReceivedDate() As Date
    Property ReferenceContactDate() As Date
    Property ReferenceStatusDate() As Date
    ''' <summary>
    ''' Unlike most coded fields in this namespace, ContactMethodCode and ReferenceStatusCode have
    ''' no String twin.
    ''' </summary>
    Property ContactMethodCode() As CALNENIX.API.Core.ICode
    Property ReferenceStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The assignee is set by user id; AssignedUserInfo is read-only.
    ''' </summary>
    Property AssignedToUserId() As String
    ReadOnly Property AssignedUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
  End Interface
End Namespace

' Contract for a typed comment on a customer in an organization and unit. The adding user is
' exposed as a name, a name with id, a code, its string, a code list and a security-user record.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerComment classes implement.
  ''' </summary>
  Public Interface ICustomerComment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerCommentId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CommentTypeCode() As CALNENIX.API.Core.ICode
    Property CommentTypeCodeString() As String
    Property Comments() As String
    ''' <summary>
    ''' The read-only stamps leave out AddedBy; the adding user is carried by the settable
    ''' AddedByUserId members instead.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property UserName() As String
    Property UserNameWithId() As String
    Property AddedByUserId() As CALNENIX.API.Core.ICode
    Property AddedByUserIdString() As String
    Property AddedByUserList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' Read-only link to the adding user's IPersonaSecurityUser record.
    ''' </summary>
    ReadOnly Property AddedByUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
  End Interface
End Namespace

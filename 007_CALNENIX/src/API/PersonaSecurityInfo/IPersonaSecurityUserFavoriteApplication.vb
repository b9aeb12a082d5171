' Describes one favorite-application entry for a user. Caption, command, category, display order
' and active flag are settable, scoped by String organization, unit and user ids. The audit stamps
' and the Command-prefixed details can be read but not set.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserFavoriteApplication classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserFavoriteApplication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonaSecurityUserFavoriteApplicationId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserId() As String
    ''' <summary>
    ''' CategoryCode is an ICode and CategoryCodeString is a String, so the category has both a
    ''' code-object accessor and a text accessor.
    ''' </summary>
    Property CategoryCode() As CALNENIX.API.Core.ICode
    Property CategoryCodeString() As String
    Property Caption() As String
    Property Command() As String
    Property DisplayOrder() As Integer
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CommandName() As String
    ReadOnly Property CommandType() As String
    ReadOnly Property CommandScheme() As String
  End Interface
End Namespace

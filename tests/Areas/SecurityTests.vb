Imports Xunit
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Application setup and security through Global with 006's rules: users, their passwords (the
  ''' in-process server's password-change processor on PSM_USER_PASSWORD, checked by the
  ''' authentication web service), metadata and jobs.
  ''' </summary>
  Public Class SecurityTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>
    ''' A new user is saved with its user id as default password and read back; it changes the
    ''' password (refused with a wrong current one), and the web service then takes the new
    ''' password, under the user id in any case, and no longer the old one.
    ''' </summary>
    <Fact>
    Public Sub UserIsCreatedAndChangesItsPassword()
      Dim users As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
      Dim user As IPersonaSecurityUser = users.AddNew()
      Dim id As String = "U" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      user.UserId = id
      user.UserName = "Clerk " & id
      user.Validate()
      Assert.True(user.ValidationIssues.Count = 0, AccountingTests.Issues(user))
      Assert.True(users.Save(), AccountingTests.Issues(user))

      Dim found As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
      found.Filter.Add("UserId", id)
      found.Fill()
      Dim saved As API.Base.PersonaSecurityInfo.PersonaSecurityUser = CType(Assert.Single(found.Cast(Of IPersonaSecurityUser)()), API.Base.PersonaSecurityInfo.PersonaSecurityUser)
      Assert.Equal("Clerk " & id, saved.UserName)
      Dim service As New WebserviceAuthentication()
      Assert.True(service.AuthorizeUser(id, id, "CALNENIX", "CALNENIX").Success)

      saved.CurrentPassword = "wrong"
      saved.NewPassword = "Secret-42"
      saved.NewPasswordConfirmed = "Secret-42"
      Assert.False(saved.ChangePassword())
      Assert.Contains("Unable to complete change password request", AccountingTests.Issues(saved))
      saved.ValidationIssues.RemoveAll()
      saved.CurrentPassword = id
      Assert.True(saved.ChangePassword(), AccountingTests.Issues(saved))
      Assert.True(service.AuthorizeUser(id.ToLowerInvariant(), "Secret-42", "CALNENIX", "CALNENIX").Success)
      Assert.False(service.AuthorizeUser(id, id, "CALNENIX", "CALNENIX").Success)
    End Sub
  End Class
End Namespace

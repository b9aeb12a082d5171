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

    ''' <summary>
    ''' The group assignment of two new users, one a member of the seed's ADMIN group: the user's
    ''' group view (PSM_GROUP_MEMBER_VW) lists every group, selected where the user is a member, and
    ''' the user screen's assignment query over the view answers the same.
    ''' </summary>
    <Fact>
    Public Sub GroupViewSelectsTheGroupsAUserBelongsTo()
      Dim users As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
      Dim ids As New List(Of String)
      For Each member As Boolean In {True, False}
        Dim user As IPersonaSecurityUser = users.AddNew()
        user.UserId = "G" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
        user.UserName = "Clerk " & user.UserId
        ids.Add(user.UserId)
        If member Then
          Dim group As IPersonaSecurityGroupMember = user.MemberGroups.AddNew()
          group.GroupId = "ADMIN"
          group.OrganizationId = "CALNENIX"
          group.OrganizationUnitId = "CALNENIX"
        End If
      Next
      Assert.True(users.Save(), AccountingTests.Issues(users(0)))

      For Each expected As String In {"Y", "N"}
        Dim found As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
        found.Filter.Add("UserId", ids(If(expected = "Y", 0, 1)))
        found.Fill()
        Dim user As API.Base.PersonaSecurityInfo.PersonaSecurityUser = CType(Assert.Single(found.Cast(Of IPersonaSecurityUser)()), API.Base.PersonaSecurityInfo.PersonaSecurityUser)
        Dim view As API.Generated.PersonaSecurityInfo.PersonaSecurityGroupMemberView = CType(user.MemberGroupViewOnly, IEnumerable).Cast(Of API.Generated.PersonaSecurityInfo.PersonaSecurityGroupMemberView)().Single(Function(g) g.GroupId = "ADMIN")
        Assert.Equal({user.UserId, "ADMIN", "Administrators", expected}, {view.UserId, view.GroupId, view.GroupName, view.Selection})
        Dim assignment As System.Data.DataRow = user.GetMemberGroupAssignment().Rows.Cast(Of System.Data.DataRow)().Single(Function(r) r("GROUP_ID").ToString() = "ADMIN")
        Assert.Equal(expected, assignment("Selection").ToString())
      Next
    End Sub

    ''' <summary>
    ''' A new active group given the web service and the administrative SECURITYADMIN access point
    ''' and two new users through AssignAccesspoint and AssignMember, saved with them: its members
    ''' get access from the web service while a user outside it is refused, and (administrators'
    ''' passwords being kept by the password server alone) its members' stored encrypted passwords
    ''' are cleared (read back as NULL).
    ''' </summary>
    <Fact>
    Public Sub GroupGivesItsMembersItsAccessPoints()
      Dim first As String = NewUser(), second As String = NewUser(), outsider As String = NewUser()
      Assert.NotEqual("NULL", User(first).EncryptedPassword)
      Dim groups As IPersonaSecurityGroups = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityGroups"), IPersonaSecurityGroups)
      Dim group As IPersonaSecurityGroup = groups.AddNew()
      group.GroupId = "G" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      group.GroupName = "Web clerks"
      group.ActiveFlag = True
      group.AssignAccesspoint("WEBSERVICE")
      group.AssignAccesspoint("SECURITYADMIN")
      group.AssignMember(first)
      group.AssignMember(second)
      Assert.True(groups.Save(), AccountingTests.Issues(group))

      Dim service As New WebserviceAuthentication()
      Assert.True(service.GetAccessPoints(second, second, "CALNENIX", "CALNENIX").Success)
      Assert.Equal("You do not have permissions to access this Webservice", service.GetAccessPoints(outsider, outsider, "CALNENIX", "CALNENIX").ErrorMessage)
      Assert.Equal("NULL", User(first).EncryptedPassword)
      Assert.NotEqual("NULL", User(outsider).EncryptedPassword)
    End Sub

    ''' <summary>
    ''' A group's application permissions are saved as they are named, an ampersand included.
    ''' </summary>
    <Fact>
    Public Sub GroupSavesAnApplicationPermissionNamedWithAnAmpersand()
      Dim groups As IPersonaSecurityGroups = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityGroups"), IPersonaSecurityGroups)
      Dim group As IPersonaSecurityGroup = groups.AddNew()
      group.GroupId = "G" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      group.GroupName = "Research clerks"
      group.ActiveFlag = True
      Assert.True(groups.Save(), AccountingTests.Issues(group))
      Dim permissions As New DataTable()
      permissions.Columns.Add("APPLICATION")
      permissions.Columns.Add("PERMISSION_CODE")
      permissions.Columns.Add("ROW_STATUS")
      permissions.Rows.Add("R&D", "VIEW", "A")
      Assert.True(group.SaveApplicationPermissions(permissions))

      Dim again As IPersonaSecurityGroups = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityGroups"), IPersonaSecurityGroups)
      again.Filter.Add("GroupId", group.GroupId)
      again.Fill()
      Dim saved As IPersonaSecurityGroup = Assert.Single(again.Cast(Of IPersonaSecurityGroup)())
      Assert.Equal("R&D", Assert.Single(saved.MemberApplicationPermissions.Cast(Of IPersonaSecurityApplicationPermission)()).Application)
    End Sub

    ''' <summary>A user's e-mail needs a dot in its domain, which may hold a hyphen.</summary>
    <Fact>
    Public Sub UserEmailNeedsADotInItsDomain()
      Dim user As API.SecurityInfo.ISecurityUser = CType(ProgramTests.Area(NamespaceEnum.SecurityInfo, "SecurityUsers").AddNew(), API.SecurityInfo.ISecurityUser)
      user.EmailAddress = "jane@my-company.com"
      Assert.Empty(AccountingTests.IssueKinds(user))
      user.EmailAddress = "jane@example"
      Assert.Equal("jane@my-company.com", user.EmailAddress)
      Assert.Equal({"InvalidPropertyValue"}, AccountingTests.IssueKinds(user))
    End Sub

    ''' <summary>
    ''' Of two rates, dated the 1st of January and of February, the first ends on the 31st of
    ''' January and is still current at noon that day.
    ''' </summary>
    <Fact>
    Public Sub ExchangeRateIsCurrentThroughItsLastDay()
      Dim rates As API.ApplicationInfo.IApplicationExchangeRates = CType(ProgramTests.Area(NamespaceEnum.ApplicationInfo, "ApplicationExchangeRates"), API.ApplicationInfo.IApplicationExchangeRates)
      For Each day As Date In {New Date(2030, 1, 1), New Date(2030, 2, 1)}
        Dim rate As API.ApplicationInfo.IApplicationExchangeRate = rates.AddNew()
        rate.BaseCurrencyCode = "USD"
        rate.CurrencyCodeString = "USD"
        rate.XrateDate = day
        rate.Xrate = 1D
      Next
      CType(rates, API.Core.IBusinessObjectCollection).Validate()
      Assert.Equal(New Date(2030, 1, 31), rates(0).EndDate)
      Assert.True(rates(0).IsExchangeRateCurrent(New Date(2030, 1, 31, 12, 0, 0)))
    End Sub

    ''' <summary>A product question running from today for a month is valid.</summary>
    <Fact>
    Public Sub ProductQuestionEndingAfterItsStartIsValid()
      Dim question As API.ApplicationInfo.IApplicationProductQuestion = CType(ProgramTests.Area(NamespaceEnum.ApplicationInfo, "ApplicationProductQuestions"), API.ApplicationInfo.IApplicationProductQuestions).AddNew()
      question.StartDate = Date.Today
      question.EndDate = Date.Today.AddMonths(1)
      question.Validate()
      Assert.DoesNotContain("StartDateLessThenEndDate", AccountingTests.Issues(question))
    End Sub

    ''' <summary>An interface parameter "A|B" whose first part is cleared keeps B second.</summary>
    <Fact>
    Public Sub InterfaceParameterKeepsAnEmptyFirstPart()
      Dim parameter As API.ApplicationInfo.IApplicationInterfaceParameter = CType(ProgramTests.Area(NamespaceEnum.ApplicationInfo, "ApplicationInterfaceParameters"), API.ApplicationInfo.IApplicationInterfaceParameters).AddNew()
      parameter.ParameterValue = "A|B"
      parameter.ParameterValueComponent1 = ""
      Assert.Equal("|B", parameter.ParameterValue)
      Assert.Equal("B", parameter.ParameterValueComponent2)
    End Sub

    ''' <summary>
    ''' An IMS role given an image file is saved with it, and filled again reads the same image back
    ''' from the server's files.
    ''' </summary>
    <Fact>
    Public Sub ImsRoleReadsBackItsSavedImage()
      Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "role" & Guid.NewGuid().ToString("N") & ".png")
      Using picture As New Drawing.Bitmap(32, 32)
        picture.Save(file, Drawing.Imaging.ImageFormat.Png)
      End Using
      Dim roles As API.ApplicationInfo.IApplicationIMSRoles = CType(ProgramTests.Area(NamespaceEnum.ApplicationInfo, "ApplicationIMSRoles"), API.ApplicationInfo.IApplicationIMSRoles)
      Dim role As API.ApplicationInfo.IApplicationIMSRole = roles.AddNew()
      role.IMSRole = "R" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      role.Description = "Reviewers"
      Assert.True(role.SetImage(file))
      IO.File.Delete(file)
      Assert.True(CType(roles, API.Core.IBusinessObjectCollection).Save(), AccountingTests.Issues(role))

      Dim found As API.Core.IBusinessObjectCollection = ProgramTests.Area(NamespaceEnum.ApplicationInfo, "ApplicationIMSRoles")
      found.Filter.Add("IMSRole", role.IMSRole)
      found.Fill()
      Dim saved As API.ApplicationInfo.IApplicationIMSRole = CType(Assert.Single(found), API.ApplicationInfo.IApplicationIMSRole)
      Assert.Equal(role.GetImageBytes(), saved.GetImageBytes())
    End Sub

    ''' <summary>A new user, saved with its user id as default password.</summary>
    Private Shared Function NewUser() As String
      Dim users As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
      Dim user As IPersonaSecurityUser = users.AddNew()
      Dim id As String = "U" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      user.UserId = id
      user.UserName = "Clerk " & id
      Assert.True(users.Save(), AccountingTests.Issues(user))
      Return id
    End Function

    Private Shared Function User(id As String) As API.Base.PersonaSecurityInfo.PersonaSecurityUser
      Dim users As IPersonaSecurityUsers = CType(ProgramTests.Area(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
      users.Filter.Add("UserId", id)
      users.Fill()
      Return CType(Assert.Single(users.Cast(Of IPersonaSecurityUser)()), API.Base.PersonaSecurityInfo.PersonaSecurityUser)
    End Function
  End Class
End Namespace

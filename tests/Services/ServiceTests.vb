Imports System.Threading
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations.Configuration
Imports CALNENIX.InstallationDatabase
Imports CALNENIX.MiscellaneousServices
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.Stubs
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.ThirdPartyInterfaces.CDQP

Namespace Services
  ''' <summary>
  ''' The core's services as the program joins them: each client class sends through the current
  ''' delivery strategy to the in-process server's processor (set up as the start sets it up), which
  ''' reaches the outside server where there is one (SMTP, address quality, reporting) at the address
  ''' the configuration or the seed's interface parameters give; the stand-ins listen there.
  ''' </summary>
  Public Class ServiceTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Port(interfaceName As String) As Integer
      Return CInt([Global].InterfaceParameters.GetParamValue(interfaceName, "PORT"))
    End Function

    Private Shared Function NewFolder() As String
      Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' The recipients (split at ";", the empty one after a trailing ";" left out) get the mail with
    ''' its subject; a mail without recipients is refused before anything is sent.
    ''' </summary>
    <Fact>
    Public Sub EmailReachesItsRecipientsThroughTheSmtpServer()
      Using smtp As New SmtpStandIn(CInt(Configuration.Manager.Instance.GetValue("EmailAndFax.SmtpServer.Port")))
        smtp.Start()
        Dim mail As New EmailManager With {.FromEmail = "office@calnenix.test", .FromName = "Office", .To = "ada@calnenix.test;bob@calnenix.test;",
          .Subject = "Renewal due", .Body = "Please renew."}
        Assert.True(mail.Send())
        Dim received As ReceivedMail = Assert.Single(smtp.Messages)
        Assert.Equal({"ada@calnenix.test", "bob@calnenix.test"}, received.Recipients)
        Assert.Contains("Subject: Renewal due", received.Data)

        mail.To = ""
        Assert.Throws(Of Exceptions.EmailAndFax.InvalidEmailMessageException)(Function() mail.Send())
        Assert.Single(smtp.Messages)
      End Using
    End Sub

    ''' <summary>
    ''' A Canadian address (Canada has the address interface UNIVERSAL_ADDRESS) is validated: a bad
    ''' postal code is flagged, a good one comes back in its standard form; a US address is
    ''' geocoded; with the service down, validation answers "F" with the reason.
    ''' </summary>
    <Fact>
    Public Sub AddressValidationFlagsABadPostalCodeAndGeocodingLocates()
      Using service As New AddressQualityStandIn(Port("UNIVERSAL_ADDRESS"))
        service.Start()
        Dim bad As ValidateAddressResponse = ValidateAddressManager.ValidateAddress("USA", "", "1 Front St W", "", "", "", "Toronto", "ON", "M5V 3L", "CAN")
        Assert.Equal("F", bad.Status)
        Assert.Equal("InvalidPostalCode", bad.StatusCode)
        Dim good As ValidateAddressResponse = ValidateAddressManager.ValidateAddress("USA", "", "1 front st w", "", "", "", "toronto", "on", "m5v3l9", "CAN")
        Assert.True(String.IsNullOrEmpty(good.Status), good.StatusDescription)
        Assert.Equal("M5V 3L9", good.PostalCode)

        Dim location As GeoCodeAddressResponse = GeoCodingAddressManager.GeoCodeUSAddress("1 Main St", "", "", "", "Boston", "MA", "02110", "")
        Assert.True(String.IsNullOrEmpty(location.Status), location.StatusDescription)
        Assert.Equal(42.4D, location.Latitude)
      End Using
      Assert.Equal("UnableToValidate", ValidateAddressManager.ValidateAddress("USA", "", "1 Front St W", "", "", "", "Toronto", "ON", "M5V 3L9", "CAN").StatusCode)
    End Sub

    Private Shared Function MatchLovelace(masterCustomerId As String) As DuplicateMatchingResponse
      Return DuplicateMatchingManager.DuplicateMatch(masterCustomerId, "0", "1 Main St", "", "", "", "Boston", "MA", "02110", "USA", "", "ada@calnenix.test",
                                                     "", "", "", "", "Ada", "", "Lovelace", "", "I", "", "", "", "", "")
    End Function

    ''' <summary>
    ''' Duplicate matching finds the earlier customer of the same name and address; with the service
    ''' down the answer is one record scored 0.
    ''' </summary>
    <Fact>
    Public Sub DuplicateMatchingFindsTheEarlierCustomer()
      Using service As New AddressQualityStandIn(Port("ADVANCE_DUP_MATCH"))
        service.Start()
        Assert.Empty(MatchLovelace("000000000101").DuplicateRecords)
        Dim found As DuplicateRecord = Assert.Single(MatchLovelace("000000000102").DuplicateRecords)
        Assert.Equal("000000000101", found.MasterCustomerId)
        Assert.Equal("100", found.MatchScore)
      End Using
      Assert.Equal("0", Assert.Single(MatchLovelace("000000000103").DuplicateRecords).MatchScore)
    End Sub

    ''' <summary>
    ''' With the reporting server's setup strategy and a messaging service in the start
    ''' configuration, the reporting interface lists the query documents of the server's root
    ''' folder (not its other reports).
    ''' </summary>
    <Fact>
    Public Sub ReportingServerListsItsQueryDocuments()
      Dim repository As String = NewFolder()
      IO.File.WriteAllText(IO.Path.Combine(repository, "Members.sql"), "SELECT MASTER_CUSTOMER_ID, LAST_NAME FROM CUSTOMER")
      IO.File.WriteAllText(IO.Path.Combine(repository, "Invoice.rpt"), "Invoice {?OrderNumber}")
      Using server As New ReportingServerStandIn(repository, Port("BUSINESSOBJECTS"))
        server.Start()
        Dim documents As DataSet = BusinessObjectsHelper.ExecuteGetWebiDocRequest("CALNENIX", "CALNENIX")
        Assert.NotNull(documents)
        Assert.Equal("Members", Assert.Single(documents.Tables(0).Rows.Cast(Of DataRow)())("LIST_QUERY_NAME"))
      End Using
      IO.Directory.Delete(repository, True)
    End Sub

    ''' <summary>
    ''' A broadcast reaches the user it is addressed to (ignoring case) and, when public, every
    ''' user; the signed-in user is its sender.
    ''' </summary>
    <Fact>
    Public Sub BroadcastReachesTheAddressedUser()
      Assert.True(BroadcastingService.Send("Board meeting", "Room 4 at ten", "admin"))
      Assert.True(BroadcastingService.Send("Payroll", "Closed today", "CLERK"))
      Assert.True(BroadcastingService.Send("Fire drill", "At noon"))
      Dim received As List(Of BroadcastMessage) = BroadcastingService.Receive(0)
      Assert.Equal({"Board meeting", "Fire drill"}, received.Select(Function(m) m.Subject))
      Assert.Equal("ADMIN (ADMIN)", received(0).Sender)
    End Sub

    ''' <summary>
    ''' A screen published from one folder is listed and downloads into another with its content;
    ''' parts never published are not written.
    ''' </summary>
    <Fact>
    Public Sub PublishedScreenDownloadsBack()
      Dim source As String = NewFolder()
      Dim target As String = NewFolder()
      IO.File.WriteAllText(IO.Path.Combine(source, "Member.XML"), "<Screen Name=""Member"" />")
      Assert.True(PublishingService.UploadScreen(source, "Member", ScreenFileType.XML))
      Assert.Contains("Member", PublishingService.GetScreenList(ConfigurationLayerType.Application, True).Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ScreenName"))))
      Assert.True(PublishingService.DownLoadScreen(target, "Member"))
      Assert.Equal("<Screen Name=""Member"" />", IO.File.ReadAllText(IO.Path.Combine(target, "Member.XML")))
      Assert.False(IO.File.Exists(IO.Path.Combine(target, "Member.TASKS")))
      IO.Directory.Delete(source, True)
      IO.Directory.Delete(target, True)
    End Sub

    ''' <summary>
    ''' A user synchronized into the installation database joins the signed-in seat's installation
    ''' with the account's expiry, and leaves it again.
    ''' </summary>
    <Fact>
    Public Sub InstallationUserIsAddedAndRemoved()
      Dim user As Func(Of Xml.XmlElement) = Function() CType(Configuration.Manager.Instance.GetSection("InstallationDatabase").SelectSingleNode("Installation/User[@Login='CLERK']"), Xml.XmlElement)
      Assert.True(InstalationDBSecurityManagement.SynchronizeUser("CLERK", New Date(2030, 1, 31), "ADD"))
      Assert.True(SpinWait.SpinUntil(Function() user()?.GetAttribute("AccountExpirationDate") = "2030-01-31T00:00:00", 5000))
      Assert.True(InstalationDBSecurityManagement.SynchronizeUser("CLERK", Date.MinValue, "DELETE"))
      Assert.True(SpinWait.SpinUntil(Function() user() Is Nothing, 5000))
    End Sub
  End Class
End Namespace

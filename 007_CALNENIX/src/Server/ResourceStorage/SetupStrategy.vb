' Associates each processor with the full type name of each request it serves, all on the shared
' DictionaryBasedMessageDispatchingStrategy instance. A processor that serves several request
' types is created once and associated under each of its names, so those requests share one
' instance. SetUp has to run before any of these requests is dispatched through that instance.
Imports CALNENIX.Messaging.Dispatching

Namespace Server.ResourceStorage
  ''' <summary>
  ''' Registers the in-process resource storage processors: installation info and its updates,
  ''' user options, ping, password change, email, broadcasting, publishing, the file store and the
  ''' address-quality requests.
  ''' </summary>
  Public Class SetupStrategy
    Implements ExecutionEnvironment.IEnvironmentSetupStrategy

    Public Sub SetUp() Implements ExecutionEnvironment.IEnvironmentSetupStrategy.SetUp
      With DictionaryBasedMessageDispatchingStrategy.Instance
        .Associate(New InstallationDatabase.ClientInstallationInfoProcessor(), GetType(InstallationDatabase.ClientInstallationInfoRequest).FullName)
        .Associate(New InstallationDatabase.ClientInstallationInfoUpdateProcessor(), GetType(InstallationDatabase.ClientInstallationInfoUpdateRequest).FullName)
        .Associate(New Authentication.UserOptionsProcessor(), GetType(Authentication.UserOptionsRequest).FullName)
        .Associate(New Ping.PingProcessor(), GetType(Ping.PingRequestResponse).FullName)
        ' One instance answers all three password messages. ProcessSync picks out the initiate
        ' request by its type, and a change from a new password by TryCast, so each of the three
        ' names must map to this instance.
        Dim passwords As New SecurityManagement.PasswordChangeProcessor()
        .Associate(passwords, GetType(BusinessMessages.SecurityManagement.InitiatePasswordChangeRequest).FullName)
        .Associate(passwords, GetType(BusinessMessages.SecurityManagement.CreateNewPasswordRequest).FullName)
        .Associate(passwords, GetType(BusinessMessages.SecurityManagement.ChangePasswordRequest).FullName)
        .Associate(New EmailAndFax.SendEmailProcessor(), GetType(BusinessMessages.EmailAndFax.SendEmailRequest).FullName)
        ' Broadcast send and receive requests share this instance.
        Dim broadcasts As New BroadcastingServices.BroadcastProcessor()
        .Associate(broadcasts, GetType(BusinessMessages.BroadcastingServices.BroadcastMessageSendRequest).FullName)
        .Associate(broadcasts, GetType(BusinessMessages.BroadcastingServices.BroadcastMessageReceiveRequest).FullName)
        ' Screen upload, download and information requests share this instance.
        Dim publishing As New PublishingServices.PublishingProcessor()
        .Associate(publishing, GetType(BusinessMessages.PublishingServices.ScreenUploadRequest).FullName)
        .Associate(publishing, GetType(BusinessMessages.PublishingServices.ScreenDownloadRequest).FullName)
        .Associate(publishing, GetType(BusinessMessages.PublishingServices.ScreenInformationRequest).FullName)
        .Associate(New FileUploadDownload.FileOperationProcessor(), GetType(BusinessMessages.FileUploadDownload.FileOperationRequest).FullName)
        ' All four address-quality requests go to this one instance: validation, geocoding,
        ' user-defined validation and duplicate matching.
        Dim addresses As New CDQP.AddressQualityProcessor()
        .Associate(addresses, GetType(Server.CDQP.Messages.UniversalAddress.ValidateAddressRequest).FullName)
        .Associate(addresses, GetType(Server.CDQP.Messages.GeoCoding.GeoCodeAddressRequest).FullName)
        .Associate(addresses, GetType(Server.CDQP.Messages.GeoCoding.UserDefinedAddressValidationRequest).FullName)
        .Associate(addresses, GetType(Server.CDQP.Messages.DuplicateMatching.DuplicateMatchingRequest).FullName)
      End With
    End Sub
  End Class
End Namespace

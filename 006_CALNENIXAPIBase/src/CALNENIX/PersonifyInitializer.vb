' Sets up the client environment once per process and reports whether that worked. The
' configuration setup runs first: it registers a file-system configuration source, runs the
' settings setup, installs an assembly-loading strategy and runs the environment setup.
' Authentication then builds a remoting context from seat information, sends a ping and loads the
' startup application parameters. Initialize serializes this behind a shared lock with a double
' check. The system counts as initialized only while the stored result is True and a global base
' remoting context exists.
Imports CALNENIX.API.Base
Imports CALNENIX.API.Core
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Configuration
Imports CALNENIX.Messaging
Imports CALNENIX.Media
Imports CALNENIX.Web
Imports CALNENIX.Common
Imports CALNENIX.ExecutionEnvironment
Imports CALNENIX.Enumerations.Configuration

Namespace Global.CALNENIX
<Serializable> _
Public Class PersonifyInitializer

#Region "Public Methods"

    ''' <summary>
    ''' Shared lock object for Initialize, so two threads cannot run InitializeEnvironment at the
    ''' same time.
    ''' </summary>
    Private Shared _val_SyncRoot As New Object

    ''' <summary>
    ''' Holds the result of the last attempt; it stays False after a failed attempt, so a later
    ''' Initialize call tries again.
    ''' </summary>
    Private Shared _val_SystemWasInitialized As Boolean = False

    ''' <summary>
    ''' Checks once without the lock and again inside it, so an already initialized process never
    ''' waits on the lock. The returned value is re-read through SystemWasInitialized, so it is
    ''' False if BaseRemotingContext is Nothing even after a successful attempt.
    ''' </summary>
    Public Shared Function Initialize(ByVal configPath As String, ByVal seatInformationProvider As Client.Implementation.Security.Authentication.ISeatInformationProvider) As Boolean
        If (Not SystemWasInitialized) Then
            SyncLock (SyncRoot)
                If (Not SystemWasInitialized) Then
                    ' The arguments are passed in the opposite order to this method's parameters,
                    ' which matches InitializeEnvironment's signature.
                    _val_SystemWasInitialized = InitializeEnvironment(seatInformationProvider, configPath)
                End If
            End SyncLock
        End If
        Return SystemWasInitialized
    End Function

    ''' <summary>
    ''' Uses reflection to print every public property of the runtime type of App.Context as "Name =
    ''' value", between two banner lines.
    ''' </summary>
    Public Shared Sub DumpInfo()
        System.Console.WriteLine("Configuration Information ============================================================")
        Dim item As System.Reflection.PropertyInfo
        For Each item In App.Context.GetType().GetProperties()
            System.Console.WriteLine(item.Name & " = " & item.GetValue(App.Context).ToString())
        Next
        System.Console.WriteLine("End Configuration Information ============================================================")
    End Sub

#End Region

    ''' <summary>
    ''' Configuration must be in place before Authenticate sends any message, and the result of
    ''' Authenticate is the result of the whole initialization.
    ''' </summary>
    Private Shared Function InitializeEnvironment(ByVal seatInformationProvider As Client.Implementation.Security.Authentication.ISeatInformationProvider, Optional configDir As String = "") As Boolean
        TriggerAllStrategies(configDir)
        Return Authenticate(seatInformationProvider)
    End Function
    Private Shared Sub TriggerAllStrategies(Optional configDir As String = "")
        ' A Nothing or empty path falls back to the working directory; for example "C:\app" gives
        ' the source folder "C:\app\Resources\Config".
        If String.IsNullOrEmpty(configDir) Then
            configDir = Environment.CurrentDirectory
        End If
        Configuration.Manager.Instance.AddSource("Config", IO.Path.Combine(configDir, "Resources\Config"), ConfigurationSourceType.FileSystem, ConfigurationLayerType.Application)

        Dim appSettingsSetupStrategy As New CALNENIX.Configuration.ApplicationSettingsProxy.CALNENIXConfigurationSettingsSetupStrategy()
        appSettingsSetupStrategy.SetUp()

        ExecutionEnvironment.Security.SecureAssemblyLoadingUtility.SecureAssemblyLoadingStrategy = New ExecutionEnvironment.Security.DummyAssemblyLoadingStrategy

        ' Runs last, after the configuration source, settings and assembly-loading strategy are in
        ' place.
        SetUpEnvironmentUtility.SetUp()
    End Sub

    ''' <summary>
    ''' Copies the four seat fields into an installation info request and sends it synchronously
    ''' through the global message processor. The returned InstallationInfo is then passed to the
    ''' factory, with the DesktopClient application name, to build the client context.
    ''' </summary>
    Private Shared Function CreateBaseRemotingContext(ByVal seatInformationProvider As CALNENIX.Client.Implementation.Security.Authentication.ISeatInformationProvider) As CALNENIX.Messaging.RemotingContext.BaseRemotingContext

        Dim loInstallationInfoRequest As New CALNENIX.Server.ResourceStorage.InstallationDatabase.ClientInstallationInfoRequest
        loInstallationInfoRequest.AssociationName = seatInformationProvider.GetSeatInformation().AssociationName
        loInstallationInfoRequest.EnvironmentName = seatInformationProvider.GetSeatInformation().EnvironmentName
        loInstallationInfoRequest.AppTypeName = seatInformationProvider.GetSeatInformation().AppTypeName
        loInstallationInfoRequest.VersionName = seatInformationProvider.GetSeatInformation().VersionName

        ' The provider is published globally before the installation request is sent.
        Client.Implementation.Security.Authentication.GlobalSeatInformationProviderContainer.SeatInformationProvider = seatInformationProvider
        Dim loInstallationInfoResponse As CALNENIX.Server.ResourceStorage.InstallationDatabase.ClientInstallationInfoResponse

        loInstallationInfoResponse = Messaging.Delivery.GlobalMessageDeliveryStrategyContainer.MessageProcessor.ProcessSync(loInstallationInfoRequest)

        Dim ClientRemotingFactory As New CALNENIX.API.Core.PersonifyClientRemotingContextFactory
        Dim loRemotingContext As CALNENIX.API.Core.PersonifyClientContext
        loRemotingContext = ClientRemotingFactory.ConstructClientRemotingContext(CALNENIX.Messaging.Delivery.GlobalMessageDeliveryStrategyContainer.MessageProcessor, loInstallationInfoResponse.InstallationInfo, seatInformationProvider, Enumerations.ApplicationName.DesktopClient)

        Return loRemotingContext

    End Function

    ''' <summary>
    ''' Stores the new context in [Global].BaseRemotingContext, which SystemWasInitialized checks.
    ''' It then sends a ping through the current delivery strategy and loads the STARTUP application
    ''' parameters.
    ''' </summary>
    Private Shared Function Authenticate(ByVal seatInformationProvider As Client.Implementation.Security.Authentication.ISeatInformationProvider) As Boolean

        [Global].BaseRemotingContext = CreateBaseRemotingContext(seatInformationProvider)

        Dim myPing As New CALNENIX.Server.ResourceStorage.Ping.PingRequestResponse
        Dim myRes As CALNENIX.Server.ResourceStorage.Ping.PingRequestResponse
        ' The ping response is not inspected, so only an exception from ProcessSync stops
        ' initialization here.
        myRes = CType([Global].App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(myPing)

        Dim appParams As API.ApplicationInfo.IApplicationParameters = CType([Global].GetCollection("STARTUP", "STARTUP", Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationParameters"), API.ApplicationInfo.IApplicationParameters)
        appParams.Fill(True)
        ' Zero loaded parameters counts as a failed initialization.
        Return appParams.Count > 0

    End Function


    Public Shared ReadOnly Property SystemWasInitialized() As Boolean
        Get
            If Not _val_SystemWasInitialized Then Return False
            If [Global].BaseRemotingContext Is Nothing Then Return False

            Return True

        End Get
    End Property

    Public Shared ReadOnly Property SyncRoot() As Object
        Get
            Return _val_SyncRoot
        End Get
    End Property

End Class
End Namespace

' Builds the client remoting context for a session. It routes messages through an authentication
' proxy and stores the seat provider, installation data and a new MilerelDataContext in the
' context's dictionary. It then makes one synchronous user-options call. The response sets the
' seat's instance id and login, creates the user's ApplicationContext, and fills the user
' information and instance id held in [Global].
Imports CALNENIX.Client.Implementation.Security
Imports CALNENIX.Client.Implementation.Security.Authentication
Imports CALNENIX.Client.Implementation.Views
Imports CALNENIX.Common
Imports CALNENIX.Messaging

Namespace API.Core

  <Serializable> _
  Public Class PersonifyClientContext
    Inherits CALNENIX.Messaging.RemotingContext.BaseRemotingContext
  End Class

  <Serializable> _
  Public Class PersonifyClientRemotingContextFactory

    Public Function ConstructClientRemotingContext(ByVal deliveryStrategy As IMessageProcessor, ByVal installationData As DataSet_Installation, ByVal seatInformationProvider As ISeatInformationProvider, ByVal applicationName As CALNENIX.Enumerations.ApplicationName) As PersonifyClientContext
      Dim appContext As CALNENIX.Common.ApplicationContext
      Dim context As New PersonifyClientContext
      Dim authProxy As ClientSideAuthenticationProxy
      Dim dataContext As MilerelDataContext
      Dim seatInfo As CALNENIX.Security.Network.SeatInformation = seatInformationProvider.GetSeatInformation()

      ' The raw strategy is set first because the proxy is constructed from this context. The
      ' proxy then replaces it, so later messages sent through the context go to the proxy.
      context.MessageProcessor = deliveryStrategy
      CType(context.Contexts, IDictionary(Of String, Object))("ISeatInformationProvider") = seatInformationProvider
      authProxy = New ClientSideAuthenticationProxy(context)
      context.MessageProcessor = authProxy
      context.NetworkAccessTokenStorage = authProxy
      CType(context.Contexts, IDictionary(Of String, Object))("DataSet_Installation") = installationData
      dataContext = New MilerelDataContext(applicationName)
      CType(context.Contexts, IDictionary(Of String, Object))("PersonifyDataContext") = dataContext

      Dim request As New CALNENIX.Server.ResourceStorage.Authentication.UserOptionsRequest
      request.SeatInformation = seatInfo
      ' The request goes straight to deliveryStrategy, bypassing the proxy. The strategy must also
      ' implement ISynchronousMessageProcessor or this cast throws.
      Dim response As CALNENIX.Server.ResourceStorage.Authentication.UserOptionsResponse = CType(CType(deliveryStrategy, ISynchronousMessageProcessor).ProcessSync(request), CALNENIX.Server.ResourceStorage.Authentication.UserOptionsResponse)

      seatInfo.InstanceId = response.InstanceId
      ' The login changes only when the server returns a non-empty network id that StringsEqual
      ' does not match to the current login.
      If Not String.IsNullOrEmpty(response.NetworkId) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(seatInfo.Login, response.NetworkId, True) Then
        seatInfo.Login = response.NetworkId
      End If

      appContext = New CALNENIX.Common.ApplicationContext(response.UserId)
      CType(context.Contexts, IDictionary(Of String, Object))("PersonifyApplicationContext") = appContext
      ' UserId here is the possibly updated seat login, while response.UserId goes into the
      ' ApplicationContext.
      [Global].AddUserInformation(New UserInformation(seatInfo.Login, response.Language, response.OrgId, response.OrgUnitId))
      appContext.Language = response.Language
      [Global].InstanceId = response.InstanceId

      Return context
    End Function

  End Class

End Namespace

Namespace Server.ResourceStorage.Authentication
  ''' <summary>
  ''' Asks for the options (user id, organization, unit, language) of the seat's login.
  ''' </summary>
  <Serializable()>
  Public Class UserOptionsRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property SeatInformation As CALNENIX.Security.Network.SeatInformation
  End Class
End Namespace

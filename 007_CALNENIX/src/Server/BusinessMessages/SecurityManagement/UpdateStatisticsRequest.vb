Namespace Server.BusinessMessages.SecurityManagement
  ''' <summary>
  ''' Updates the usage record of a login: its logout time or its user data, as flagged.
  ''' </summary>
  <Serializable()>
  Public Class UpdateStatisticsRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Login As String
    Public Property UpdateLogoutTimeFlag As Boolean
    Public Property LogoutTime As DateTime
    Public Property UpdateUserDataFlag As Boolean
    Public Property UserData As String
  End Class
End Namespace

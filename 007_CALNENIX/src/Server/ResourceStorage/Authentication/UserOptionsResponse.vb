Namespace Server.ResourceStorage.Authentication
  <Serializable()>
  Public Class UserOptionsResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    ''' <summary>The server's id for this client instance.</summary>
    Public Property InstanceId As Long
    ''' <summary>The login as the installation knows it.</summary>
    Public Property NetworkId As String
    Public Property UserId As String
    Public Property Language As String
    Public Property OrgId As String
    Public Property OrgUnitId As String
  End Class
End Namespace

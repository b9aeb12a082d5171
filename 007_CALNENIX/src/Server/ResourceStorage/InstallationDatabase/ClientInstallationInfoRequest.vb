Namespace Server.ResourceStorage.InstallationDatabase
  ''' <summary>
  ''' Asks for the installation (database, login) of the named association, environment,
  ''' application type and version.
  ''' </summary>
  <Serializable()>
  Public Class ClientInstallationInfoRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property AssociationName As String
    Public Property EnvironmentName As String
    Public Property AppTypeName As String
    Public Property VersionName As String
  End Class
End Namespace

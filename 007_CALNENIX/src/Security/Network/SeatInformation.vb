Namespace Security.Network
  ''' <summary>
  ''' Identifies the seat a client works from: the installation (association, environment,
  ''' application type, version), the database and the login.
  ''' </summary>
  <Serializable()>
  Public Class SeatInformation
    Public Property AssociationName As String
    Public Property EnvironmentName As String
    Public Property AppTypeName As String
    Public Property VersionName As String
    Public Property DatabaseName As String
    Public Property Login As String
    ''' <summary>The server's id for this client instance, set from the user options response.</summary>
    Public Property InstanceId As Long
  End Class
End Namespace

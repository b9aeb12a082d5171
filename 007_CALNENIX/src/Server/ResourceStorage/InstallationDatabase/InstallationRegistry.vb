Imports System.Xml

Namespace Server.ResourceStorage.InstallationDatabase
  ''' <summary>
  ''' The installation database of the in-process server: the Installation elements of the
  ''' configuration section InstallationDatabase, each with the User elements of its logins:
  ''' &lt;Installation AssociationName="" EnvironmentName="" AppTypeName="" VersionName=""
  ''' DatabaseName="" Login=""&gt;&lt;User Login="" UserId="" OrgId="" OrgUnitId="" Language=""/&gt;.
  ''' Updates change the loaded configuration, not its files.
  ''' </summary>
  Friend NotInheritable Class InstallationRegistry
    Private Sub New()
    End Sub

    ''' <summary>The lock taken around every read and change of the users.</summary>
    Friend Shared ReadOnly SyncRoot As New Object

    ''' <summary>The installation with these four names (ignoring case); throws when there is none.</summary>
    Friend Shared Function FindInstallation(associationName As String, environmentName As String, appTypeName As String, versionName As String) As XmlElement
      Dim section As XmlElement = Configuration.Manager.Instance.GetSection("InstallationDatabase")
      If section IsNot Nothing Then
        For Each installation As XmlElement In section.SelectNodes("./Installation")
          If SameName(installation, "AssociationName", associationName) AndAlso SameName(installation, "EnvironmentName", environmentName) AndAlso
             SameName(installation, "AppTypeName", appTypeName) AndAlso SameName(installation, "VersionName", versionName) Then
            Return installation
          End If
        Next
      End If
      Throw New InvalidOperationException(String.Format("No installation {0}/{1}/{2}/{3} is configured.", associationName, environmentName, appTypeName, versionName))
    End Function

    Friend Shared Function FindInstallation(seat As CALNENIX.Security.Network.SeatInformation) As XmlElement
      Return FindInstallation(seat.AssociationName, seat.EnvironmentName, seat.AppTypeName, seat.VersionName)
    End Function

    ''' <summary>The User element of the login (ignoring case), or Nothing.</summary>
    Friend Shared Function FindUser(installation As XmlElement, login As String) As XmlElement
      For Each user As XmlElement In installation.SelectNodes("./User")
        If SameName(user, "Login", login) Then Return user
      Next
      Return Nothing
    End Function

    Private Shared Function SameName(element As XmlElement, attribute As String, value As String) As Boolean
      Return String.Equals(element.GetAttribute(attribute), If(value, String.Empty), StringComparison.OrdinalIgnoreCase)
    End Function
  End Class
End Namespace

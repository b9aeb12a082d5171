' Looks up the seat's installation, then, under the registry lock, the User element of its login,
' and copies that element's Login, UserId, Language, OrgId and OrgUnitId attributes into the
' answer. An unknown login is refused with UnauthorizedAccessException; an unknown installation
' already fails inside FindInstallation.
Imports System.Threading
Imports System.Xml
Imports CALNENIX.Server.ResourceStorage.InstallationDatabase

Namespace Server.ResourceStorage.Authentication
  ''' <summary>
  ''' Answers a UserOptionsRequest from the User element of the seat's login in its installation
  ''' and gives each answer a new instance id.
  ''' </summary>
  Public Class UserOptionsProcessor
    Implements Messaging.ISynchronousMessageProcessor

    ''' <summary>
    ''' Shared by all instances and threads, so ids are unique for the life of the process; it
    ''' starts at 0, so the first answer gets 1.
    ''' </summary>
    Private Shared _LastInstanceId As Long

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim seat As CALNENIX.Security.Network.SeatInformation = CType(message, UserOptionsRequest).SeatInformation
      Dim installation As XmlElement = InstallationRegistry.FindInstallation(seat)
      Dim user As XmlElement
      ' ClientInstallationInfoUpdateProcessor adds and removes User elements under this same lock,
      ' so FindUser never walks the children while they change.
      SyncLock InstallationRegistry.SyncRoot
        user = InstallationRegistry.FindUser(installation, seat.Login)
      End SyncLock
      If user Is Nothing Then Throw New UnauthorizedAccessException("Login " & seat.Login & " is not known in this installation.")
      ' Interlocked.Increment gives concurrent requests distinct ids without a lock; an absent
      ' attribute comes back from GetAttribute as an empty string.
      Return New UserOptionsResponse With {
        .InstanceId = Interlocked.Increment(_LastInstanceId),
        .NetworkId = user.GetAttribute("Login"),
        .UserId = user.GetAttribute("UserId"),
        .Language = user.GetAttribute("Language"),
        .OrgId = user.GetAttribute("OrgId"),
        .OrgUnitId = user.GetAttribute("OrgUnitId")}
    End Function
  End Class
End Namespace

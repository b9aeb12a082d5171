' Resolves the installation from the seat in the sender's access token, then adds or removes the
' User element for UserId while holding InstallationRegistry.SyncRoot, the lock
' UserOptionsProcessor also takes when it reads users.
Imports System.Xml

Namespace Server.ResourceStorage.InstallationDatabase
  ''' <summary>
  ''' Adds or removes a login in the installation of the sender's seat. ADD keeps an existing
  ''' User element and sets its AccountExpirationDate.
  ''' </summary>
  Public Class ClientInstallationInfoUpdateProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As ClientInstallationInfoUpdateRequest = CType(message, ClientInstallationInfoUpdateRequest)
      ' An access token of any other type makes CType throw InvalidCastException.
      Dim token As CALNENIX.Security.Network.IMilerelUserToken = CType(request.AccessToken, CALNENIX.Security.Network.IMilerelUserToken)
      Dim installation As XmlElement = InstallationRegistry.FindInstallation(token.SeatInformation)
      SyncLock InstallationRegistry.SyncRoot
        Dim user As XmlElement = InstallationRegistry.FindUser(installation, request.UserId)
        ' UCase makes the operation case-insensitive: "add" and "Add" both match ADD.
        Select Case UCase(request.Operation)
          Case "ADD"
            If user Is Nothing Then
              user = installation.OwnerDocument.CreateElement("User")
              user.SetAttribute("Login", request.UserId)
              installation.AppendChild(user)
            End If
            ' Set for both new and existing users, in the sortable "s" pattern
            ' (year-month-dayThour:minute:second, no time zone).
            user.SetAttribute("AccountExpirationDate", request.AccountExpirationDate.ToString("s"))
          Case "DELETE"
            ' Deleting a login that is not there does nothing and still answers normally.
            If user IsNot Nothing Then installation.RemoveChild(user)
          Case Else
            Throw New ArgumentException("Unknown installation update operation " & request.Operation & ".")
        End Select
      End SyncLock
      Return New ClientInstallationInfoUpdateResponse
    End Function
  End Class
End Namespace

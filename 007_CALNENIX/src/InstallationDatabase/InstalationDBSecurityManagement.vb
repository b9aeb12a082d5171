Namespace InstallationDatabase
<Serializable()> _
Public Class InstalationDBSecurityManagement

    Private Shared _EnableDatabaseFilter As Boolean = False
    Public Shared Property EnableDatabaseFilter As Boolean
        Get
            Return _EnableDatabaseFilter
        End Get
        Set(ByVal value As Boolean)
            _EnableDatabaseFilter = value
        End Set
    End Property

    ''' <summary>
    ''' This method synchronizes the CALNENIX transaction database with 
    ''' the Installation database
    ''' </summary>
    ''' <param name="UserId">The login of the user</param>
    ''' <param name="AccountExpirationDate">The expiration date</param>
    ''' <param name="Operation">The operation performed for the 
    ''' synchronization</param>
    ''' <returns>True, if the synchronization is performed without any error</returns>
    ''' <remarks>
    ''' </remarks>
    Shared Function SynchronizeUser(ByVal UserId As String, _
                ByVal AccountExpirationDate As DateTime, _
                ByVal Operation As String) As Boolean
        Dim ClientInstallationInfoUpdateRequest As CALNENIX.Server.ResourceStorage.InstallationDatabase.ClientInstallationInfoUpdateRequest
        Try
            ClientInstallationInfoUpdateRequest = New CALNENIX.Server.ResourceStorage.InstallationDatabase.ClientInstallationInfoUpdateRequest()
            ClientInstallationInfoUpdateRequest.UserId = UserId
            ClientInstallationInfoUpdateRequest.AccountExpirationDate = AccountExpirationDate
            ClientInstallationInfoUpdateRequest.Operation = Operation
            ' The request is only queued through the current delivery strategy, which must
            ' implement IAsynchronousMessageProcessor. True means the hand-off succeeded, not that
            ' the installation database was updated.
            CType(Global.App.CurrentDeliveryStrategy, CALNENIX.Messaging.Asynchronous.IAsynchronousMessageProcessor).ProcessAsync(ClientInstallationInfoUpdateRequest, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(AddressOf AsynchronousResponseHandler))
            ' If any step above throws, control falls through and the function returns the Boolean
            ' default, False.
            Return True
        Catch ex As Exception
        Finally
            ClientInstallationInfoUpdateRequest = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The asynchronous wrapper calls this when a response arrives. It does nothing with the
    ''' message, so the outcome of the update is not reported back to the caller.
    ''' </summary>
    Private Shared Sub AsynchronousResponseHandler(ByVal message As CALNENIX.Messaging.IMessage, ByVal responseProvider As CALNENIX.Messaging.Asynchronous.IMessageProvider)
    End Sub

End Class
End Namespace

Imports System.Security.Cryptography
Imports CALNENIX.Server.BusinessMessages.SecurityManagement

Namespace Server.ResourceStorage.SecurityManagement
  ''' <summary>
  ''' Changes passwords in PSM_USER_PASSWORD (USER_ID, PASSWORD: the 20-byte database hashsum)
  ''' through the data-access processor. InitiatePasswordChange hands out a new RSA key and salt
  ''' under a KeyID; CreateNewPassword and ChangePassword each use that key once, to decrypt the
  ''' new hashsum (PKCS#1 v1.5), then update the user's row or add it. ChangePassword first checks
  ''' that PreviousPassword is the network hashsum of the stored hashsum with the key's salt, and,
  ''' when PasswordRepeatLimit is 1 or more, that the new hashsum differs from the stored one (only
  ''' the current password is kept, so that is the one repeat it can check).
  ''' </summary>
  Public Class PasswordChangeProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Private Const TableName As String = "PSM_USER_PASSWORD"
    Private Shared ReadOnly _Keys As New Dictionary(Of String, Tuple(Of RSACryptoServiceProvider, Byte()))

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      If TypeOf message Is InitiatePasswordChangeRequest Then Return Initiate()

      Dim request As CreateNewPasswordRequest = CType(message, CreateNewPasswordRequest)
      Dim key As Tuple(Of RSACryptoServiceProvider, Byte()) = Nothing
      SyncLock _Keys
        If request.KeyID Is Nothing OrElse Not _Keys.TryGetValue(request.KeyID, key) Then Throw New InvalidOperationException("The password change key is unknown or already used; initiate the change again.")
        _Keys.Remove(request.KeyID)
      End SyncLock
      Dim newHashsum As Byte()
      Using key.Item1
        newHashsum = key.Item1.Decrypt(request.NewPasswordHashsumEncrypted, False)
      End Using
      Dim stored As Byte() = StoredHashsum(request.Login)

      Dim change As ChangePasswordRequest = TryCast(request, ChangePasswordRequest)
      If change IsNot Nothing Then
        If stored Is Nothing OrElse change.PreviousPassword Is Nothing OrElse
           Not Security.PasswordHashsumCalculationHelper.CalculateNetworkHashsum(stored, key.Item2).SequenceEqual(change.PreviousPassword) Then
          Throw New UnauthorizedAccessException("The previous password is not correct.")
        End If
        If change.PasswordRepeatLimit > 0 AndAlso stored.SequenceEqual(newHashsum) Then
          Throw New InvalidOperationException(String.Format("The new password must differ from the previous {0} passwords.", change.PasswordRepeatLimit))
        End If
      End If

      Dim save As SqlObjects.ChangeRequest
      If stored Is Nothing Then
        save = New SqlObjects.InsertRequest(TableName)
        save.Parameters.Add(TableName, "USER_ID", "pUSER_ID", request.Login)
        save.Parameters.Add(TableName, "PASSWORD", "pPASSWORD", newHashsum)
      Else
        Dim update As New SqlObjects.UpdateRequest(TableName)
        update.UpdateParameters.Add(TableName, "PASSWORD", "pPASSWORD", newHashsum)
        update.Parameters.Add(TableName, "USER_ID", "pUSER_ID", request.Login)
        save = update
      End If
      Execute(save)
      If change IsNot Nothing Then Return New ChangePasswordResponse
      Return New CreateNewPasswordResponse
    End Function

    Private Shared Function Initiate() As InitiatePasswordChangeResponse
      Dim rsa As New RSACryptoServiceProvider(1024)
      Dim salt(15) As Byte
      Using random As RandomNumberGenerator = RandomNumberGenerator.Create()
        random.GetBytes(salt)
      End Using
      Dim response As New InitiatePasswordChangeResponse With {.KeyID = Guid.NewGuid().ToString("N"), .RSAParameters = rsa.ExportParameters(False), .SaltForPreviousPassword = salt}
      SyncLock _Keys
        _Keys.Add(response.KeyID, Tuple.Create(rsa, salt))
      End SyncLock
      Return response
    End Function

    ''' <summary>The stored hashsum of the login, or Nothing when it has no row.</summary>
    Private Shared Function StoredHashsum(login As String) As Byte()
      Dim query As New SqlObjects.SelectRequest("UserPassword")
      query.Tables.Add(TableName)
      query.Tables(TableName).ResultColumns.Add("PASSWORD")
      query.Parameters.Add(TableName, "USER_ID", "pUSER_ID", login)
      Dim rows As DataRowCollection = Execute(query).DataSet.Tables(0).Rows
      If rows.Count = 0 Then Return Nothing
      Return If(TryCast(rows(0)("PASSWORD"), Byte()), New Byte() {})
    End Function

    ''' <summary>Runs the request through the data-access processor; a failure throws its messages.</summary>
    Private Shared Function Execute(request As SqlObjects.IBaseRequest) As SqlObjects.IQueryResult
      Dim message As New BusinessMessages.DataAccess.QueryRequestExecutionRequest With {.QueryRequest = New SqlObjects.QueryRequest(request)}
      Dim result As SqlObjects.IQueryResult = CType(Messaging.Dispatching.DictionaryBasedMessageDispatchingStrategy.Instance.Dispatch(message), BusinessMessages.DataAccess.QueryRequestExecutionResponse).QueryResult
      If Not result.Success Then Throw New InvalidOperationException(result.UserFriendErrorMessage)
      Return result
    End Function
  End Class
End Namespace

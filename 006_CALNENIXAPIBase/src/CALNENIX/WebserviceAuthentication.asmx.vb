' Exposes two web methods that check a login against an organization and org unit. AuthorizeUser
' first looks up the user ID, then requires the user to be active, not locked and not past the
' account expiry date. Only then does it compare a hex hash of the supplied password with the
' stored hash. GetAccessPoints runs a stored procedure and succeeds when it returns at least one
' row. Both methods catch exceptions and return them as a message with Success False.
Imports CALNENIX.API.Base
Imports System.Web.Services
Imports CALNENIX.API
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace Global.CALNENIX
<Serializable()> _
Public Class WebserviceAuthentication

#Region "Authentication methods"
    <Serializable()> _
    Public Class Result_AuthorizeUser
        Public Property Success As Boolean
        Public Property ErrorMessage As String
    End Class
    ''' <summary>
    ''' The error message starts as the user ID check's message. When that check passes, the
    ''' password check's message is appended after a newline; when it fails, the password is never
    ''' checked.
    ''' </summary>
    <WebMethod()> _
    Public Function AuthorizeUser(ByVal LoginUserId As String, ByVal Password As String, OrgID As String, OrgUnitID As String) As Result_AuthorizeUser
        Dim AuthorizationCheck As Boolean = False
        Dim ReturnObject As New Result_AuthorizeUser
        Try
            Dim ResultUserId As Result_AuthorizeUser = ValidateUserId(OrgID, OrgUnitID, LoginUserId) ' Check if Userid exists.
            ReturnObject.ErrorMessage = ResultUserId.ErrorMessage
            If ResultUserId.Success Then ' User ID is successfully verified
                Dim ResultPassword As Result_AuthorizeUser = ValidatePassword(LoginUserId, Password)
                ' The string + treats Nothing as empty, so a passing user check followed by a
                ' failed password gives a newline followed by "Invalid Password".
                ReturnObject.ErrorMessage = ReturnObject.ErrorMessage + System.Environment.NewLine + ResultPassword.ErrorMessage
                AuthorizationCheck = ResultPassword.Success
            End If
            ReturnObject.Success = AuthorizationCheck
        Catch ex As Exception
            ReturnObject.Success = False
            ReturnObject.ErrorMessage = ex.Message
        End Try
        Return ReturnObject

    End Function

    ''' <summary>
    ''' Filters the org/org unit's persona security users by UserId and judges only the first match.
    ''' </summary>
    Private Function ValidateUserId(OrgId As String, OrgUnitId As String, UserId As String) As Result_AuthorizeUser
        Dim ReturnObject As New Result_AuthorizeUser
        Dim usersByUserID As IPersonaSecurityUsers = CType([Global].GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers"), IPersonaSecurityUsers)
        usersByUserID.Filter.Add("UserId", UserId)
        usersByUserID.Fill()

        ' Zero matching users gives "Invalid User ID".
        If usersByUserID IsNot Nothing And usersByUserID.Count > 0 Then  'Check if User Id Exists and is Alive
            'User Exist
            Dim personaSecurityUser As IPersonaSecurityUser = CType(usersByUserID.Item(0), IPersonaSecurityUser)
            If personaSecurityUser.ActiveFlag Then
                If Not personaSecurityUser.IsUserLocked Then
                    ' IsAccountExpired returns True when the account is still valid, so True here
                    ' means success. An expired account gives Success False with ErrorMessage left
                    ' Nothing.
                    ReturnObject.Success = IsAccountExpired(personaSecurityUser.AccountExpirationDate)
                Else
                    ReturnObject.Success = False
                    ReturnObject.ErrorMessage = "User Account is Locked"
                End If
            Else
                ReturnObject.Success = False
                ReturnObject.ErrorMessage = "User is Inactive"
            End If
            personaSecurityUser = Nothing
        Else
            ReturnObject.Success = False
            ReturnObject.ErrorMessage = "Invalid User ID"
        End If

        Return ReturnObject
    End Function

    ''' <summary>
    ''' Returns True for Date.MinValue (no expiry set) or a date later than now. Otherwise the
    ''' default False is returned; for example, yesterday's date gives False.
    ''' </summary>
    Private Shared Function IsAccountExpired(ByVal AccountExpirationDate As Date) As Boolean
        Dim Result As Boolean
        If AccountExpirationDate = Date.MinValue Then
            Result = True
        ElseIf AccountExpirationDate > DateTime.Now Then
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Both sides are upper-case hex from GetHexString, so the case-sensitive Equals compares like
    ''' with like. With no stored row the stored value is empty and never matches.
    ''' </summary>
    Private Shared Function ValidatePassword(UserId As String, Password As String) As Result_AuthorizeUser
        Dim ReturnObject As New Result_AuthorizeUser
        Dim PasswordHashSum As String = HashPassword(UserId, Password)
        Dim DBPasswordHashSum As String = GetPasswordFromDB(UserId)

        If DBPasswordHashSum.Equals(PasswordHashSum) Then
            ReturnObject.Success = True
        Else
            ReturnObject.Success = False
            ReturnObject.ErrorMessage = "Invalid Password"
        End If

        Return ReturnObject
    End Function

    Private Shared Function HashPassword(UserId As String, Password As String) As String
        Return GetHexString(Security.PasswordHashsumCalculationHelper.CalculatePasswordDatabaseHashsum(Nothing, UserId, Password))
    End Function

    ''' <summary>
    ''' Reads exactly the first 20 bytes, each as two upper-case hex digits, which gives 40
    ''' characters; for example, byte 10 becomes "0A". An array shorter than 20 bytes throws.
    ''' </summary>
    Private Shared Function GetHexString(bytes As Byte()) As String
        Dim Builder As New System.Text.StringBuilder()
        For index As Integer = 0 To 19
            Builder.Append(bytes(index).ToString("X2", System.Globalization.CultureInfo.CurrentCulture))
        Next
        Return Builder.ToString()
    End Function


    ''' <summary>
    ''' Selects PASSWORD from psm_user_password for the user. If several rows match, the last one
    ''' wins; if none match, the result is String.Empty.
    ''' </summary>
    Private Shared Function GetPasswordFromDB(USerId As String) As String
        Dim TextParameters As Hashtable = New Hashtable()
        Dim passwordHex As String = String.Empty
        TextParameters.Add("USER_ID", USerId)
        Dim req As ISelectRequest = New SelectRequest("GetUserPassword")
        Dim tableStep As SelectTable = New SelectTable("psm_user_password", "PSMPSWD")
        tableStep.ResultColumns.Add("PASSWORD")
        req.Tables.Add(tableStep)
        ' Binds the USER_ID column of the PSMPSWD alias to the USER_ID entry of TextParameters.
        req.Parameters.Add("PSMPSWD", "USER_ID", "USER_ID")
        Dim resultsPSMOptions As IQueryResult = App.Execute(req, TextParameters)
        For Each row As DataRow In resultsPSMOptions.DataSet.Tables(0).Rows
            passwordHex = GetHexString(CType(row("PASSWORD"), Byte()))
        Next
        Return passwordHex
    End Function
#End Region

#Region "GetAccessPoints"
    <Serializable()> _
    Public Class Result_GetAccessPoints
        Public Property Success As Boolean
        Public Property ErrorMessage As String
    End Class

    ''' <summary>
    ''' Success is True only when the stored procedure runs and its first table has at least one row
    ''' for this user, org and org unit.
    ''' </summary>
    <WebMethod()> _
    Public Function GetAccessPoints(LoginUserId As String, Password As String, OrgId As String, OrgUnitId As String) As Result_GetAccessPoints
        Dim ReturnObj As New Result_GetAccessPoints
        ReturnObj.Success = False
        Try

            Dim myStoredProcRequest As IStoredProcedureRequest = New StoredProcedureRequest("WebServiceGetUserAccessPoints_sp")
            myStoredProcRequest.InvocationParameters.Add(New StoredProcedureParameterItem("USER_ID", LoginUserId, ParameterDirection.Input))
            myStoredProcRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ORGID", OrgId, ParameterDirection.Input))
            myStoredProcRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ORG_UNIT_ID", OrgUnitId, ParameterDirection.Input))

            Dim queryReq As IQueryRequest = New QueryRequest(myStoredProcRequest, Nothing)
            Dim qryResult As IQueryResult = Execute(queryReq)
            ' A failed query leaves Success False and ErrorMessage Nothing.
            If qryResult.Success Then
                If qryResult.DataSet.Tables.Count > 0 AndAlso qryResult.DataSet.Tables(0).Rows.Count > 0 Then
                    ReturnObj.Success = True
                Else
                    ReturnObj.ErrorMessage = "You do not have permissions to access this Webservice"
                End If
            End If
        Catch ex As Exception
            ReturnObj.Success = False
            ReturnObj.ErrorMessage = ex.Message
        End Try
        Return ReturnObj
    End Function

#End Region

End Class
End Namespace

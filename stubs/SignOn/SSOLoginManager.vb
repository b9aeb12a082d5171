' Stand-in for the client of the single sign-on (SSO) web service, which can't be had. There is no
' sign-on service behind it: it signs no one in, knows no SSO user and changes nothing there, so
' callers keep the customer's own web login and skip every SSO update.
Namespace CALNENIX.API
  ''' <summary>
  ''' Talks to the SSO web service at the given address as the vendor.
  ''' </summary>
  Public Class SSOLoginManager
    ''' <summary>
    ''' Whether an SSO e-mail matches the customer's vendor id.
    ''' </summary>
    Public Enum SyncEmailEnum
      None
    End Enum

    Private ReadOnly _Enabled As Boolean

    Public Sub New(userName As String, password As String, webServiceUrl As String, enabled As Boolean)
      _Enabled = enabled
    End Sub

    Public Sub New(userName As String, password As String, webServiceUrl As String, vendorIdentifier As String, enabled As Boolean)
      _Enabled = enabled
    End Sub

    ''' <summary>
    ''' Whether SSO is switched on in the interface parameters.
    ''' </summary>
    Public Function IsSSOEnable() As Boolean
      Return _Enabled
    End Function

    ''' <summary>
    ''' The SSO record of a customer: none exists.
    ''' </summary>
    Public Function GetSSOCustomerRecordByVendorCustomerId(masterCustomerId As String, subCustomerId As Integer) As SSOWebService.SSOCustomerGetResult
      Return New SSOWebService.SSOCustomerGetResult
    End Function

    Public Function UpdateSSOUserEmailByCalnenixCustomerId(oldEmail As String, newEmail As String, masterCustomerId As String, subCustomerId As Integer) As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Whether a user name is taken in SSO (0 = it is not, as the SSOUserNameExistsResponse values).
    ''' </summary>
    Public Function DoesSSOUserNameExists(userName As String, customerKey As String, ByRef errorMessage As String, currentUserName As String) As Integer
      Return 0
    End Function

    Public Function MatchSSOEmailAndVendorCustomerId(email As String, masterCustomerId As String, subCustomerId As Integer) As SyncEmailEnum
      Return SyncEmailEnum.None
    End Function

    ''' <summary>
    ''' The SSO login of a customer key ("master|sub"): none.
    ''' </summary>
    Public Function GetSSOLoginInformation(customerKey As String) As String()
      Return Nothing
    End Function

    Public Function VendorSSOCustomerIdentifierSet(customerToken As String, customerKey As String) As Boolean
      Return False
    End Function

    Public Function CreateSSOLoginInfo(customerKey As String, userName As String, password As String, email As String, ByRef errorMessage As String, tokenNeeded As Boolean, newCustomerChoosesPassword As Boolean) As Boolean
      errorMessage = "The single sign-on service is not available."
      Return False
    End Function

    Public Function DeleteDuplicateCustomerFromSSO(customersXml As String) As SSOWebService.SSODeleteDuplicateCustomerResult
      Return New SSOWebService.SSODeleteDuplicateCustomerResult
    End Function

    Public Function DeleteAnonymizedCustomerFromSSO(masterCustomerId As String, subCustomerId As Integer) As SSOWebService.SSODeleteAnonymizedCustomerResult
      Return New SSOWebService.SSODeleteAnonymizedCustomerResult
    End Function
  End Class
End Namespace

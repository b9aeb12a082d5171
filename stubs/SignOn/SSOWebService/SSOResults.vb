' Stand-in for the data types of the single sign-on web service's client, which can't be had.
Namespace CALNENIX.SSOWebService
  ''' <summary>
  ''' A customer's SSO record; UserExists is False when SSO holds none.
  ''' </summary>
  <Serializable()>
  Public Class SSOCustomerGetResult
    Public Property UserExists As Boolean
    Public Property UserName As String
    Public Property Email As String
  End Class

  <Serializable()>
  Public Class SSODeleteDuplicateCustomerResult
    Public Property Result As Boolean
  End Class

  <Serializable()>
  Public Class SSODeleteAnonymizedCustomerResult
    Public Property Result As Boolean
  End Class
End Namespace

' Stand-in for a data type of the IMS sign-on web service's client, which can't be had.
Namespace CALNENIX.IMSWebService
  ''' <summary>
  ''' One role the vendor defines.
  ''' </summary>
  <Serializable()>
  Public Class VendorRole
    Public Property RoleId As String
    Public Property RoleDescription As String
    Public Property IsActive As Boolean
  End Class
End Namespace

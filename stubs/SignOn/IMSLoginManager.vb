' Stand-in for the client of the IMS sign-on web service (roles of the vendor and of its
' customers), which can't be had. There is no sign-on service behind it: it signs no one in and
' answers every call with no result, so callers find no roles and grant nothing.
Namespace CALNENIX.API
  ''' <summary>
  ''' Signs in to the IMS web service at the given address as the vendor and reads roles.
  ''' </summary>
  Public Class IMSLoginManager
    ''' <summary>
    ''' The vendor's sign-on user and password, and the address of the IMS web service.
    ''' </summary>
    Public Sub New(userName As String, password As String, webServiceUrl As String)
    End Sub

    ''' <summary>
    ''' The roles the vendor defines; Nothing, as no sign-on service answers.
    ''' </summary>
    Public Function GetVendorRoles() As IMSWebService.IMSVendorRolesGetResult
      Return Nothing
    End Function

    ''' <summary>
    ''' The roles a customer holds; Nothing, as no sign-on service answers.
    ''' </summary>
    Public Function GetCustomerRoles(masterCustomerId As String, subCustomerId As Integer) As IMSWebService.IMSCustomerRoleGetResult
      Return Nothing
    End Function
  End Class
End Namespace

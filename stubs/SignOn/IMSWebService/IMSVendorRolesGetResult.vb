' Stand-in for a data type of the IMS sign-on web service's client, which can't be had.
Namespace CALNENIX.IMSWebService
  ''' <summary>
  ''' The vendor's roles, as the IMS web service returns them.
  ''' </summary>
  <Serializable()>
  Public Class IMSVendorRolesGetResult
    Public Property VendorRoles As VendorRole()
  End Class
End Namespace

' Stand-in for a data type of the IMS sign-on web service's client, which can't be had.
Namespace CALNENIX.IMSWebService
  ''' <summary>
  ''' The roles of one customer, as the IMS web service returns them.
  ''' </summary>
  <Serializable()>
  Public Class IMSCustomerRoleGetResult
    Public Property CustomerRoles As Role()
  End Class
End Namespace

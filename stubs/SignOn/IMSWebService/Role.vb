' Stand-in for a data type of the IMS sign-on web service's client, which can't be had.
Namespace CALNENIX.IMSWebService
  ''' <summary>
  ''' One role a customer holds; Value is the role's id.
  ''' </summary>
  <Serializable()>
  Public Class Role
    Public Property Value As String
  End Class
End Namespace

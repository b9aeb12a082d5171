' Stand-in for PayPal.Payments.DataObjects.UserInfo of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>The merchant's credentials.</summary>
  Public Class UserInfo
    Public Sub New(user As String, vendor As String, partner As String, password As String)
      Me.User = user
      Me.Vendor = vendor
      Me.Partner = partner
      Me.Password = password
    End Sub

    Public ReadOnly Property User As String
    Public ReadOnly Property Vendor As String
    Public ReadOnly Property Partner As String
    Public ReadOnly Property Password As String
  End Class
End Namespace

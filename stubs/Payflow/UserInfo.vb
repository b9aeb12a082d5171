' Stand-in for PayPal.Payments.DataObjects.UserInfo of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>The merchant's credentials.</summary>
  Public Class UserInfo
    Public Sub New(user As String, vendor As String, partner As String, password As String)
      Me.User = user
    End Sub

    ''' <summary>The merchant logon; the stand-in gateway needs no other credential.</summary>
    Public ReadOnly Property User As String
  End Class
End Namespace

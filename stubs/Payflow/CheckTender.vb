' Stand-in for PayPal.Payments.DataObjects.CheckTender of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  Public Class CheckTender
    Inherits BaseTender

    Public Sub New(check As CheckPayment)
      MyBase.New("K", check)
    End Sub

    Public Property ChkNum As String
    Public Property ChkType As String
    Public Property DL As String
    Public Property SS As String
  End Class
End Namespace

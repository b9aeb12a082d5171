' Stand-in for PayPal.Payments.DataObjects.CheckPayment of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>A check: routing and account number (MICR) and the writer's name.</summary>
  Public Class CheckPayment
    Public Sub New(micr As String)
      Me.Micr = micr
    End Sub

    Public ReadOnly Property Micr As String
    Public Property Name As String
  End Class
End Namespace

' Stand-in for PayPal.Payments.DataObjects.PayflowConnectionData of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>Where and how to connect to the gateway; not used, as the stand-in gateway is in process.</summary>
  Public Class PayflowConnectionData
    Public Sub New(hostAddress As String, Optional hostPort As Integer = 443, Optional timeOut As Integer = 45, Optional proxyAddress As String = Nothing, Optional proxyPort As Integer = 0, Optional proxyLogon As String = Nothing, Optional proxyPassword As String = Nothing)
    End Sub
  End Class
End Namespace

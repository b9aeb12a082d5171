' Stand-in for PayPal.Payments.DataObjects.PayflowConnectionData of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>Where and how to connect to the gateway; the stand-in gateway is located by CALNENIX_PAYMENT_GATEWAY instead (see CALNENIX.Stubs.StandInGateway).</summary>
  Public Class PayflowConnectionData
    ''' <summary>The proxy settings are accepted and not used: the stand-in gateway is local.</summary>
    Public Sub New(hostAddress As String, Optional hostPort As Integer = 443, Optional timeOut As Integer = 45, Optional proxyAddress As String = Nothing, Optional proxyPort As Integer = 0, Optional proxyLogon As String = Nothing, Optional proxyPassword As String = Nothing)
      Me.HostAddress = hostAddress
      Me.HostPort = hostPort
      Me.TimeOut = timeOut
    End Sub

    Public ReadOnly Property HostAddress As String
    Public ReadOnly Property HostPort As Integer
    Public ReadOnly Property TimeOut As Integer
  End Class
End Namespace

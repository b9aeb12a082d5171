' Stand-in gateway (not a vendor API): one transaction as the SDK stand-ins hand it to the local
' stand-in gateway.
Namespace CALNENIX.Stubs
  ''' <summary>
  ''' A transaction for the stand-in gateway. Operation is AUTHORIZE, CAPTURE, SALE, CREDIT, VOID,
  ''' INQUIRY, PROFILE, RECURRING or ECHECK; Amount is in major units (12.34).
  ''' </summary>
  Public Class GatewayRequest
    Public Property Operation As String
    Public Property Merchant As String
    Public Property CardNumber As String
    Public Property ExpiryMonth As String
    Public Property ExpiryYear As String
    Public Property Amount As Decimal
    ''' <summary>An earlier transaction, token or profile this one refers to.</summary>
    Public Property Reference As String
    Public Property BankAccount As String
  End Class
End Namespace

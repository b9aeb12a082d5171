' Stand-in gateway (not a vendor API): the local stand-in gateway's answer to one transaction.
Namespace CALNENIX.Stubs
  ''' <summary>
  ''' The stand-in gateway's answer. Reason is APPROVED, MERCHANT, AMOUNT, OPERATION, PAYMENT,
  ''' REFERENCE, CARD-NUMBER, EXPIRY, ACCOUNT or LIMIT; AuthCode is set on approval.
  ''' </summary>
  Public Class GatewayReply
    Public Property Outcome As GatewayOutcome
    Public Property Reason As String
    Public Property Message As String
    Public Property Reference As String
    Public Property AuthCode As String
  End Class
End Namespace

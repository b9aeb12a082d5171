' Stand-in for CyberSource.Clients.SoapWebReference.ReplyMessage of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>The answer to a request: decision (ACCEPT, REJECT, ERROR), reason code and the reply of the service run.</summary>
  Public Class ReplyMessage
    Public Property decision As String
    Public Property reasonCode As String
    Public Property requestID As String
    Public Property requestToken As String
    Public Property missingField As String()
    Public Property invalidField As String()
    Public Property ccAuthReply As CCAuthReply
    Public Property ccAuthReversalReply As CCAuthReversalReply
    Public Property ccCaptureReply As CCCaptureReply
    Public Property ccCreditReply As CCCreditReply
    Public Property voidReply As VoidReply
    Public Property davReply As DAVReply
  End Class
End Namespace

' Stand-in gateway (not a vendor API): the local stand-in gateway's answer to one transaction.
Namespace CALNENIX.Stubs
  ''' <summary>
  ''' The stand-in gateway's answer. Reason is APPROVED, MERCHANT, AMOUNT, OPERATION, PAYMENT,
  ''' REFERENCE, CARD-NUMBER, EXPIRY or LIMIT. AvsResult is Y (street and postal code given), Z
  ''' (postal code only), A (street only) or U (neither); CvvResult is M (3-4 digits given), N
  ''' (something else given) or empty (none given).
  ''' </summary>
  Public Class GatewayReply
    Public Property Outcome As GatewayOutcome
    Public Property Reason As String
    Public Property Message As String
    Public Property Reference As String
    Public Property AuthCode As String
    Public Property AvsResult As String
    Public Property CvvResult As String
    Public Property Time As Date
  End Class
End Namespace

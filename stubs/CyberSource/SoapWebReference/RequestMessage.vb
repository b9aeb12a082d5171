' Stand-in for CyberSource.Clients.SoapWebReference.RequestMessage of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>One transaction request: the services to run and the data they need.</summary>
  Public Class RequestMessage
    Public Property merchantID As String
    Public Property merchantReferenceCode As String
    Public Property billTo As BillTo
    Public Property card As Card
    Public Property purchaseTotals As PurchaseTotals
    Public Property businessRules As BusinessRules
    Public Property ccAuthService As CCAuthService
    Public Property afsService As AFSService
    Public Property ccCaptureService As CCCaptureService
    Public Property ccCreditService As CCCreditService
    Public Property ccAuthReversalService As CCAuthReversalService
    Public Property paySubscriptionCreateService As PaySubscriptionCreateService
    Public Property paySubscriptionUpdateService As PaySubscriptionUpdateService
    Public Property recurringSubscriptionInfo As RecurringSubscriptionInfo
    Public Property subscription As Subscription
  End Class
End Namespace

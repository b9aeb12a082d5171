' Stand-in for CyberSource.Clients.SoapClient of the CyberSource client, with only the call the
' CyberSource handler makes; written from that handler. It sends each request to the local
' stand-in gateway (CALNENIX.Stubs.StandInGateway) and answers in the client's terms.
Imports System.Globalization
Imports System.Xml
Imports CALNENIX.Stubs
Imports CyberSource.Clients.SoapWebReference

Namespace CyberSource.Clients
  ''' <summary>
  ''' Runs the one service the request asks for. Reason codes: 100 accepted; 102 rejected for a
  ''' field not valid (card number, expiry or reference; listed in invalidField); 204 rejected for
  ''' an amount over the limit. Gateway errors come as a SoapBodyException with fault code
  ''' Client.
  ''' </summary>
  Public NotInheritable Class SoapClient
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This stub reads only MerchantID from config and ignores KeysDirectory, SendToProduction and
    ''' Timeout. It never signs the request, so it never throws SignException, unlike the
    ''' CyberSource client, which signs each request with the merchant's key and sends it to the
    ''' test or production server.
    ''' </summary>
    Public Shared Function RunTransaction(config As Configuration, request As RequestMessage) As ReplyMessage
      Dim transaction As New GatewayRequest With {.Merchant = If(String.IsNullOrEmpty(request.merchantID), config.MerchantID, request.merchantID)}
      Dim amount As Decimal
      If request.purchaseTotals IsNot Nothing AndAlso Decimal.TryParse(request.purchaseTotals.grandTotalAmount, NumberStyles.Number, CultureInfo.CurrentCulture, amount) Then transaction.Amount = amount
      If request.card IsNot Nothing Then
        transaction.CardNumber = request.card.accountNumber
        transaction.ExpiryMonth = request.card.expirationMonth
        transaction.ExpiryYear = request.card.expirationYear
      End If

      Dim profile As String = request.recurringSubscriptionInfo?.subscriptionID
      ' Only the first service set to run, in this order, is sent, whereas CyberSource can run
      ' several services, such as authorization and capture, in one request.
      If request.ccAuthService?.run = "true" Then
        transaction.Operation = "AUTHORIZE"
        transaction.Reference = profile
      ElseIf request.ccCaptureService?.run = "true" Then
        transaction.Operation = "CAPTURE"
        transaction.Reference = request.ccCaptureService.authRequestID
      ElseIf request.ccCreditService?.run = "true" Then
        transaction.Operation = "CREDIT"
        transaction.Reference = If(String.IsNullOrEmpty(profile), request.ccCreditService.captureRequestID, profile)
      ElseIf request.ccAuthReversalService?.run = "true" Then
        transaction.Operation = "VOID"
        transaction.Reference = request.ccAuthReversalService.authRequestID
      ElseIf request.paySubscriptionCreateService?.run = "true" Then
        transaction.Operation = "PROFILE"
        transaction.Reference = request.paySubscriptionCreateService.paymentRequestID
      ElseIf request.paySubscriptionUpdateService?.run = "true" Then
        transaction.Operation = "PROFILE"
        transaction.Reference = profile
      End If

      Dim answer As GatewayReply = StandInGateway.Send(transaction)
      If answer.Outcome = GatewayOutcome.Error Then Throw New SoapBodyException(New XmlQualifiedName("Client"), answer.Message, answer.Reference)

      Dim reply As New ReplyMessage With {.requestID = answer.Reference, .requestToken = Convert.ToBase64String(Guid.NewGuid().ToByteArray())}
      Select Case answer.Reason
        Case "APPROVED"
          reply.decision = "ACCEPT"
          reply.reasonCode = "100"
        Case "LIMIT"
          reply.decision = "REJECT"
          reply.reasonCode = "204"
        Case Else
          reply.decision = "REJECT"
          reply.reasonCode = "102"
          If answer.Reason = "CARD-NUMBER" Then
            reply.invalidField = {"card.accountNumber"}
          ElseIf answer.Reason = "EXPIRY" Then
            reply.invalidField = {"card.expirationMonth", "card.expirationYear"}
          Else
            reply.invalidField = {"reference " & transaction.Reference}
          End If
      End Select

      Dim time As String = Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
      Dim total As String = transaction.Amount.ToString("0.00", CultureInfo.InvariantCulture)
      Select Case transaction.Operation
        Case "AUTHORIZE"
          reply.ccAuthReply = New CCAuthReply With {.reasonCode = reply.reasonCode, .authorizationCode = answer.AuthCode,
            .authorizedDateTime = time, .reconciliationID = answer.Reference, .processorResponse = answer.Reason, .amount = total}
        Case "CAPTURE"
          reply.ccCaptureReply = New CCCaptureReply With {.reasonCode = reply.reasonCode, .requestDateTime = time, .reconciliationID = answer.Reference, .amount = total}
        Case "CREDIT"
          reply.ccCreditReply = New CCCreditReply With {.reasonCode = reply.reasonCode, .requestDateTime = time, .reconciliationID = answer.Reference, .amount = total}
        Case "VOID"
          reply.ccAuthReversalReply = New CCAuthReversalReply With {.reasonCode = reply.reasonCode, .authorizationCode = answer.AuthCode, .requestDateTime = time, .processorResponse = answer.Reason, .amount = total}
      End Select
      Return reply
    End Function
  End Class
End Namespace

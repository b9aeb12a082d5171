' Stand-in for Litle.Sdk.LitleOnline, the online client of the Vantiv (Litle) SDK, with only the
' calls the Vantiv handler makes; written from that handler. It sends each transaction to the
' local stand-in gateway (CALNENIX.Stubs.StandInGateway) and answers in the SDK's terms.
Imports System.Text.RegularExpressions
Imports CALNENIX.Stubs

Namespace Litle.Sdk
  ''' <summary>
  ''' Response codes: 000 approved; D01 card number not valid, D02 card expired, D03 over the amount
  ''' limit, D04 unknown reference or token, D05 routing number not valid (declines); E01 no
  ''' merchant, E02 amount not positive, E03 unknown transaction, E04 no payment method (errors).
  ''' VantivResponse.xml beside the program describes each code.
  ''' </summary>
  Public Class LitleOnline
    Private Shared ReadOnly Codes As New Dictionary(Of String, String) From {
      {"APPROVED", "000"}, {"CARD-NUMBER", "D01"}, {"EXPIRY", "D02"}, {"LIMIT", "D03"}, {"REFERENCE", "D04"}, {"ACCOUNT", "D05"},
      {"MERCHANT", "E01"}, {"AMOUNT", "E02"}, {"OPERATION", "E03"}, {"PAYMENT", "E04"}}

    Private ReadOnly _config As IDictionary

    ''' <summary>config holds the connection settings; merchantId names the merchant.</summary>
    Public Sub New(config As IDictionary)
      _config = config
    End Sub

    Public Function Authorize(auth As authorization) As authorizationResponse
      Dim request As GatewayRequest = NewRequest("AUTHORIZE", auth)
      If auth.token IsNot Nothing Then request.Reference = auth.token.litleToken
      Dim reply As GatewayReply = StandInGateway.Send(request)
      Return Answer(reply, New authorizationResponse With {.authCode = reply.AuthCode})
    End Function

    Public Function Credit(cred As credit) As creditResponse
      Return Answer(StandInGateway.Send(NewRequest("CREDIT", cred)), New creditResponse())
    End Function

    Public Function EcheckSale(sale As echeckSale) As echeckSalesResponse
      Dim request As GatewayRequest = NewRequest("ECHECK", sale)
      If sale.echeck IsNot Nothing AndAlso Not String.IsNullOrEmpty(sale.echeck.routingNum) AndAlso Not String.IsNullOrEmpty(sale.echeck.accNum) Then
        request.BankAccount = sale.echeck.routingNum & "/" & sale.echeck.accNum
      End If
      Return Answer(StandInGateway.Send(request), New echeckSalesResponse())
    End Function

    Public Function AuthReversal(reversal As authReversal) As authReversalResponse
      Dim request As New GatewayRequest With {.Operation = "VOID", .Merchant = MerchantId(), .Reference = CStr(reversal.litleTxnId)}
      Return Answer(StandInGateway.Send(request), New authReversalResponse())
    End Function

    Private Function MerchantId() As String
      Return CStr(_config("merchantId"))
    End Function

    ''' <summary>
    ''' The gateway request for a card or eCheck transaction. Amounts arrive in hundredths. A
    ''' card given by track data (track 1 "%B number^name^YYMM...", track 2 ";number=YYMM...")
    ''' gives its number and expiry from the track.
    ''' </summary>
    Private Function NewRequest(operation As String, transaction As transactionRequest) As GatewayRequest
      Dim request As New GatewayRequest With {.Operation = operation, .Merchant = MerchantId(), .Amount = transaction.amount / 100D}
      Dim card As cardType = transaction.card
      If card IsNot Nothing Then
        Dim track As Match = Regex.Match(If(card.track, ""), "(\d{12,19})(?:=|\^[^^]*\^)(\d\d)(\d\d)")
        If track.Success Then
          request.CardNumber = track.Groups(1).Value
          request.ExpiryYear = track.Groups(2).Value
          request.ExpiryMonth = track.Groups(3).Value
        Else
          request.CardNumber = card.number
          If card.expDate IsNot Nothing AndAlso card.expDate.Length = 4 Then
            request.ExpiryMonth = card.expDate.Substring(0, 2)
            request.ExpiryYear = card.expDate.Substring(2, 2)
          End If
        End If
      End If
      Return request
    End Function

    ''' <summary>
    ''' Fills the response from the gateway's answer. An approved transaction also returns a token
    ''' (the transaction id) that later transactions can charge.
    ''' </summary>
    Private Function Answer(Of T As transactionResponse)(reply As GatewayReply, response As T) As T
      response.response = Codes(reply.Reason)
      response.message = reply.Message
      response.litleTxnId = CLng(reply.Reference)
      If reply.Outcome = GatewayOutcome.Approved Then
        response.tokenResponse = New tokenResponseType With {.litleToken = reply.Reference}
      End If
      Return response
    End Function
  End Class
End Namespace

' Stand-in for PayPal.Payments.Transactions.BaseTransaction of the Payflow SDK, with only the
' members the VeriSign handler uses; written from that handler. SubmitTransaction sends the
' transaction to the local stand-in gateway (CALNENIX.Stubs.StandInGateway) and answers in the
' SDK's terms.
Imports CALNENIX.Stubs
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>
  ''' A transaction to submit. Results: 0 approved; 101 card number not valid, 102 card expired or
  ''' expiry not valid, 103 over the amount limit, 104 unknown reference, 105 routing number not
  ''' valid (declines); 201 no merchant, 202 amount not positive, 203 unknown transaction, 204 no
  ''' payment method (errors). VeriSignError.xml beside the program describes each result.
  ''' </summary>
  Public Class BaseTransaction
    Private Shared ReadOnly Results As New Dictionary(Of String, Integer) From {
      {"APPROVED", 0}, {"CARD-NUMBER", 101}, {"EXPIRY", 102}, {"LIMIT", 103}, {"REFERENCE", 104}, {"ACCOUNT", 105},
      {"MERCHANT", 201}, {"AMOUNT", 202}, {"OPERATION", 203}, {"PAYMENT", 204}}

    Private ReadOnly _operation As String
    Private ReadOnly _reference As String
    Private ReadOnly _user As UserInfo
    Private ReadOnly _invoice As Invoice
    Private ReadOnly _tender As BaseTender

    ''' <summary>operation is one the stand-in gateway knows (AUTHORIZE, CAPTURE, CREDIT, ...); reference names an earlier transaction.</summary>
    Protected Sub New(operation As String, reference As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      _operation = operation
      _reference = reference
      _user = user
      _invoice = invoice
      _tender = tender
    End Sub

    ''' <summary>How much detail the response carries; the stand-in always answers in full.</summary>
    Public Property Verbosity As String

    ''' <summary>Extra request data; the stand-in gateway reads none, so it is not sent.</summary>
    Public Sub AddToExtendData(data As ExtendData)
    End Sub

    Public Function SubmitTransaction() As Response
      Dim request As New GatewayRequest With {.Operation = _operation, .Merchant = _user?.User, .Reference = _reference}
      If _invoice?.Amt IsNot Nothing Then request.Amount = _invoice.Amt.Value
      Dim card As CreditCard = TryCast(_tender?.Payment, CreditCard)
      Dim check As CheckPayment = TryCast(_tender?.Payment, CheckPayment)
      If card IsNot Nothing Then
        request.CardNumber = card.Acct
        If card.ExpDate IsNot Nothing AndAlso card.ExpDate.Length = 4 Then
          request.ExpiryMonth = card.ExpDate.Substring(0, 2)
          request.ExpiryYear = card.ExpDate.Substring(2, 2)
        End If
      ElseIf check IsNot Nothing Then
        If request.Operation = "AUTHORIZE" Then request.Operation = "ECHECK"
        request.BankAccount = check.Micr
      End If

      Dim answer As GatewayReply = StandInGateway.Send(request)
      Dim response As New Response()
      Dim approved As Boolean = answer.Outcome = GatewayOutcome.Approved
      response.TransactionResponse = New TransactionResponse With {.Result = Results(answer.Reason), .Pnref = answer.Reference,
        .RespMsg = answer.Message, .AuthCode = answer.AuthCode, .HostCode = answer.Reason}
      response.ExtendDataList.Add(New ExtendData("HOSTRESP", answer.Message))
      If _operation = "RECURRING" Then
        response.RecurringResponse = New RecurringResponse With {.ProfileId = If(approved, "RP" & answer.Reference, Nothing), .RPRef = answer.Reference,
          .TrxResult = CStr(response.TransactionResponse.Result), .TrxRespMsg = response.TransactionResponse.RespMsg}
      End If
      Return response
    End Function
  End Class
End Namespace

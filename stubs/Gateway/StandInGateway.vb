' Stand-in for the payment gateways' servers (Vantiv/Litle, CyberSource, Payflow): a local,
' in-process gateway that the SDK stand-ins send every transaction to.
Namespace CALNENIX.Stubs
  ''' <summary>
  ''' The local stand-in gateway. It decides from the input, in this order:
  ''' error when no merchant is given, the amount is negative or zero where money moves (CAPTURE,
  ''' SALE, CREDIT, RECURRING, ECHECK), the operation is unknown, or neither card, reference nor
  ''' bank account is given; declined when the reference is unknown, the card number fails the
  ''' Luhn check, the expiry is missing, invalid or past, the bank account's routing number (its
  ''' first nine digits) fails the ABA check, or the amount is over AmountLimit (10,000.00);
  ''' approved otherwise.
  ''' Every answer carries a new reference, but an approved inquiry answers with the transaction
  ''' it names and that transaction's authorization code. The references of approved
  ''' transactions are kept (for this process) so that later captures, voids, credits, inquiries
  ''' and token or profile charges can name them.
  ''' </summary>
  Public NotInheritable Class StandInGateway
    Private Const AmountLimit As Decimal = 10000D

    Private Shared ReadOnly Operations As String() = {"AUTHORIZE", "CAPTURE", "SALE", "CREDIT", "VOID", "INQUIRY", "PROFILE", "RECURRING", "ECHECK"}
    Private Shared ReadOnly MoneyOperations As String() = {"CAPTURE", "SALE", "CREDIT", "RECURRING", "ECHECK"}
    Private Shared ReadOnly Approved As New HashSet(Of String)
    Private Shared _lastReference As Long = DateTime.UtcNow.Ticks Mod 100000000000L

    Private Sub New()
    End Sub

    Public Shared Function Send(request As GatewayRequest) As GatewayReply
      Dim reply As New GatewayReply
      SyncLock Approved
        _lastReference += 1
        reply.Reference = CStr(_lastReference)
        Decide(request, reply)
        If reply.Outcome = GatewayOutcome.Approved Then
          If request.Operation = "INQUIRY" Then reply.Reference = request.Reference
          reply.AuthCode = (CLng(reply.Reference) Mod 1000000).ToString("000000")
          Approved.Add(reply.Reference)
        End If
      End SyncLock
      Return reply
    End Function

    Private Shared Sub Decide(request As GatewayRequest, reply As GatewayReply)
      Dim known As Boolean = Not String.IsNullOrEmpty(request.Reference) AndAlso Approved.Contains(request.Reference)
      If String.IsNullOrEmpty(request.Merchant) Then
        Answer(reply, GatewayOutcome.Error, "MERCHANT", "No merchant is given.")
      ElseIf request.Amount < 0 OrElse (request.Amount = 0 AndAlso Array.IndexOf(MoneyOperations, request.Operation) >= 0) Then
        Answer(reply, GatewayOutcome.Error, "AMOUNT", "The amount must be positive.")
      ElseIf Array.IndexOf(Operations, request.Operation) < 0 Then
        Answer(reply, GatewayOutcome.Error, "OPERATION", "No known transaction is requested.")
      ElseIf Not String.IsNullOrEmpty(request.Reference) AndAlso Not known Then
        Answer(reply, GatewayOutcome.Declined, "REFERENCE", "Reference " & request.Reference & " is unknown.")
      ElseIf String.IsNullOrEmpty(request.CardNumber) AndAlso String.IsNullOrEmpty(request.BankAccount) AndAlso Not known Then
        Answer(reply, GatewayOutcome.Error, "PAYMENT", "Neither a card, a bank account nor a reference is given.")
      ElseIf Not String.IsNullOrEmpty(request.CardNumber) AndAlso Not PassesLuhn(request.CardNumber) Then
        Answer(reply, GatewayOutcome.Declined, "CARD-NUMBER", "The card number is not valid.")
      ElseIf Not String.IsNullOrEmpty(request.CardNumber) AndAlso Not IsCurrent(request.ExpiryMonth, request.ExpiryYear) Then
        Answer(reply, GatewayOutcome.Declined, "EXPIRY", "The card has expired or its expiry date is not valid.")
      ElseIf Not String.IsNullOrEmpty(request.BankAccount) AndAlso Not IsRoutingNumber(request.BankAccount) Then
        Answer(reply, GatewayOutcome.Declined, "ACCOUNT", "The bank routing number is not valid.")
      ElseIf request.Amount > AmountLimit Then
        Answer(reply, GatewayOutcome.Declined, "LIMIT", "The amount is over the limit of " & AmountLimit.ToString("N2") & ".")
      Else
        Answer(reply, GatewayOutcome.Approved, "APPROVED", "Approved")
      End If
    End Sub

    Private Shared Sub Answer(reply As GatewayReply, outcome As GatewayOutcome, reason As String, message As String)
      reply.Outcome = outcome
      reply.Reason = reason
      reply.Message = message
    End Sub

    ''' <summary>The Luhn check digit test: "4111111111111111" passes, "4111111111111112" fails.</summary>
    Private Shared Function PassesLuhn(number As String) As Boolean
      If number.Length < 12 OrElse Not number.All(AddressOf Char.IsDigit) Then Return False
      Dim sum As Integer = 0
      For i As Integer = 0 To number.Length - 1
        Dim digit As Integer = AscW(number(number.Length - 1 - i)) - AscW("0"c)
        If i Mod 2 = 1 Then digit = If(digit * 2 > 9, digit * 2 - 9, digit * 2)
        sum += digit
      Next
      Return sum Mod 10 = 0
    End Function

    ''' <summary>The ABA check of a routing number, the account's first nine digits: "011000015" passes, "011000016" fails.</summary>
    Private Shared Function IsRoutingNumber(account As String) As Boolean
      If account.Length < 9 OrElse Not account.Take(9).All(AddressOf Char.IsDigit) Then Return False
      Dim sum As Integer = 0
      For i As Integer = 0 To 8
        sum += (AscW(account(i)) - AscW("0"c)) * {3, 7, 1}(i Mod 3)
      Next
      Return sum Mod 10 = 0
    End Function

    ''' <summary>True when month (1-12) and year (two or four digits) name this month or a later one.</summary>
    Private Shared Function IsCurrent(month As String, year As String) As Boolean
      Dim m, y As Integer
      If Not Integer.TryParse(month, m) OrElse Not Integer.TryParse(year, y) OrElse m < 1 OrElse m > 12 Then Return False
      If year.Length <= 2 Then y += 2000
      Return New Date(y, m, 1) >= New Date(Today.Year, Today.Month, 1)
    End Function
  End Class
End Namespace

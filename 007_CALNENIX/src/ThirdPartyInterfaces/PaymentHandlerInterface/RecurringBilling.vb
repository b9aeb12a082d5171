' Collects recurring-billing details for a card payment through write-only properties that fill
' one request message, then sends that request synchronously through the application's current
' delivery strategy. Callers set properties and add any extended data, then call Process. Process
' checks the required fields, loads the payment handler and merchant configuration, copies the
' extended data onto the request and hands back the reply through its ByRef argument. The outcome
' comes back as a string: "SUCCESS", a list of validation messages, or text starting with "Error".
' The request and extended data live as long as the instance, so reusing an instance carries
' earlier values forward.
Imports System.Collections.Generic
Imports System.Linq
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages
Imports CALNENIX.Common

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
Public Class RecurringBilling
    ''' <summary>
    ''' Held per instance, so each instance reads and writes its own request. Values set through
    ''' it, or left from an earlier Process call on it, stay in place until overwritten.
    ''' </summary>
    Private oRequestMessage As RecurringBillingRequest = New RecurringBillingRequest
    ''' <summary>
    ''' Like the request message, extended data belongs to each instance and is copied onto the
    ''' request only when Process runs.
    ''' </summary>
    Private _ExtendedData As IDictionary(Of String, String) = Nothing
    ''' <summary>
    ''' Checks run in a fixed order, and the first failure returns at once without assigning
    ''' oResponseMessage. The request is sent only after both configuration lookups return at least
    ''' one entry. For example, a valid request whose merchant has no configured details gets the
    ''' APP014 merchant message, and nothing is sent.
    ''' </summary>
    Public Function Process(ByRef oResponseMessage As Server.UniversalPaymentHandler.Messages.Response) As String
        Dim ostatus As String = ""
        '' Validate the parameters 
        Try
            ' On failure the status holds every missing-field message, each ending in a newline,
            ' with no "Error" prefix.
            If ValidateParameterValues(ostatus) = False Then
                Return ostatus
            End If

            '' Validate the payment handler for the permissions
            If oRequestMessage.PaymentHandler.Length > 0 Then
                ' The lookup result is stored on the request, so the receiving handler gets this
                ' payment handler's configured parameters. It is checked for emptiness further
                ' down.
                oRequestMessage.htPaymentHandler = [Global].InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
            Else
                ostatus = "Error: Invalid payment handler"
                Return ostatus
            End If

            '' Validate the Merchant Id
            If oRequestMessage.MerchantID.Length > 0 Then
                ' Merchant details are looked up under the payment handler as well as the merchant
                ' id, so the same id can map to different settings per handler.
                oRequestMessage.htMerchant = [Global].InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
            Else
                ostatus = "Error: Receipt type used is not associated with any merchant logon"
                Return ostatus
            End If

            ' Both count checks come after both lookups. When neither is configured, the payment
            ' handler message is the one returned.
            If oRequestMessage.htPaymentHandler.Count < 1 Then
                ostatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                Return ostatus
            End If

            If oRequestMessage.htMerchant.Count < 1 Then
                ostatus = "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " + oRequestMessage.PaymentHandler + " in APP014"
                Return ostatus
            End If

            ' The copy happens here rather than in AddToExtendData, so every value added before
            ' Process runs is sent. If AddToExtendData was never called, the request gets Nothing.
            oRequestMessage.ExtendedData = _ExtendedData
            ' The current delivery strategy must implement ISynchronousMessageProcessor and the
            ' reply must be a Response. Otherwise DirectCast throws and the catch turns the
            ' exception into an error status.
            oResponseMessage = DirectCast(DirectCast(App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Server.UniversalPaymentHandler.Messages.Response)
            ostatus = "SUCCESS"
        Catch ex As Exception
            ' Any exception from the lookups, the casts or the send ends here. This prefix has a
            ' space before the colon, unlike the earlier messages, so callers matching on text
            ' need to test for "Error" alone.
            ostatus = "Error : " + ex.Message
        End Try
        Return ostatus
    End Function

    ''' <summary>
    ''' Collects every problem rather than stopping at the first, appending one newline-terminated
    ''' line to oStatus for each failed check. It returns True only when oStatus is still empty,
    ''' which is the case when Process passes in an empty string and nothing was appended.
    ''' </summary>
    Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean
        If String.IsNullOrEmpty(oRequestMessage.CreditCardNumber) Then
            oStatus += "Credit card number is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.CreditCardExpMonth) Then
            oStatus += "Credit card expiration month is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.CreditCardExpYear) Then
            oStatus += "Credit card expiration year is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.TransactionCurrency) Then
            oStatus += "Transaction currency code is missing." & Environment.NewLine
        End If
        ' Zero, which is the Decimal default when the amount was never set, counts as missing, and
        ' so does any negative value.
        If oRequestMessage.TransactionAmount <= 0 Then
            oStatus += "Transaction amount is missing or it has invalid amount." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.PaymentHandler) Then
            oStatus += "Payment Handler is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.MerchantID) Then
            oStatus += "Merchant Id is missing." & Environment.NewLine
        End If

        ' Start date and pay period are checked only for action "A". Any other non-empty action
        ' passes without schedule checks.
        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        ElseIf oRequestMessage.Action = "A" Then
            ' For a Date, Nothing is its default value, so a begin date that was never set counts
            ' as missing.
            If oRequestMessage.InstallmentBeginDate = Nothing Then
                oStatus += "Recurring Billing Start Date is missing." & Environment.NewLine
            ElseIf oRequestMessage.InstallmentBeginDate < App.ServerDateTime.Date Then
                oStatus += "Recurring Billing Start Date shall be a future date." & Environment.NewLine
            End If
            If String.IsNullOrEmpty(oRequestMessage.PayPeriod) Then
                oStatus += "Recurring Billing Pay Period is missing." & Environment.NewLine
            ElseIf Utilities.StringInArr(oRequestMessage.PayPeriod, New String() {"WEEK", "BIWK", "SMMO", "FRWK", "MONT", "QTER", "SMYR", "YEAR"}) = False Then
                oStatus += "Invalid Recurring Billing Pay Period." & Environment.NewLine
            End If

        End If
        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        End If

        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        End If
        If String.IsNullOrEmpty(oRequestMessage.Action) Then
            oStatus += "Recurring Billing Action is missing." & Environment.NewLine
        End If
        Return String.IsNullOrEmpty(oStatus)
    End Function
#Region "Paymentinformation"
    ''' <summary>
    ''' Each setter stores its value straight onto the request message without checks, and no value
    ''' can be read back through this class.
    ''' </summary>
    Public WriteOnly Property CustomerFirstName As String
        Set(value As String)
            oRequestMessage.CustomerFirstName = value
        End Set
    End Property
    Public WriteOnly Property CustomerLastName As String
        Set(value As String)
            oRequestMessage.CustomerLastName = value
        End Set
    End Property
    Public WriteOnly Property CustomerStreetAddressLine1() As String
        Set(value As String)
            oRequestMessage.CustomerStreetLine1 = value
        End Set
    End Property
    Public WriteOnly Property CustomerStreetAddressLine2() As String
        Set(value As String)
            oRequestMessage.CustomerStreetLine2 = value
        End Set
    End Property
    Public WriteOnly Property CustomerCity() As String
        Set(value As String)
            oRequestMessage.CustomerCity = value
        End Set
    End Property

    Public WriteOnly Property CustomerState() As String
        Set(value As String)
            oRequestMessage.CustomerState = value
        End Set
    End Property

    Public WriteOnly Property CustomerPostalCode() As String
        Set(value As String)
            oRequestMessage.CustomerPostalCode = value
        End Set
    End Property

    Public WriteOnly Property CustomerCountry As String
        Set(value As String)
            oRequestMessage.CustomerCountry = value
        End Set
    End Property

    Public WriteOnly Property CustomerEMail As String
        Set(value As String)
            oRequestMessage.CustomerEMail = value
        End Set
    End Property

    Public WriteOnly Property CustomerPhone As String
        Set(value As String)
            oRequestMessage.CustomerPhone = value
        End Set
    End Property

    Public WriteOnly Property CustomerIPAddress As String
        Set(value As String)
            oRequestMessage.CustomerIPAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Validation requires this value, and Process uses it as the key for both configuration
    ''' lookups.
    ''' </summary>
    Public WriteOnly Property PaymentHandler As String
        Set(value As String)
            oRequestMessage.PaymentHandler = value
        End Set
    End Property
    Public WriteOnly Property MerchantLogon As String
        Set(value As String)
            oRequestMessage.MerchantLogon = value
        End Set
    End Property
    ''' <summary>
    ''' Required by validation, and used together with PaymentHandler to look up the merchant
    ''' details.
    ''' </summary>
    Public WriteOnly Property MerchantID As String
        Set(value As String)
            oRequestMessage.MerchantID = value
        End Set
    End Property
    Public WriteOnly Property CreditCardNumber As String
        Set(value As String)
            oRequestMessage.CreditCardNumber = value
        End Set
    End Property

    Public WriteOnly Property CreditCardExpMonth As String
        Set(value As String)
            oRequestMessage.CreditCardExpMonth = value
        End Set
    End Property
    Public WriteOnly Property CreditCardExpYear As String
        Set(value As String)
            oRequestMessage.CreditCardExpYear = value
        End Set
    End Property

    Public WriteOnly Property CreditCardCVV As String
        Set(value As String)
            oRequestMessage.CreditCardCVV = value
        End Set
    End Property

    Public WriteOnly Property CardType As String
        Set(value As String)
            oRequestMessage.CardType = value
        End Set
    End Property
    Public WriteOnly Property CreditCardTransactionCurrency As String
        Set(value As String)
            oRequestMessage.TransactionCurrency = value
        End Set
    End Property
    ''' <summary>
    ''' Must be above zero by the time Process runs.
    ''' </summary>
    Public WriteOnly Property CreditCardTransactionAmount As Decimal
        Set(value As Decimal)
            oRequestMessage.TransactionAmount = value
        End Set
    End Property

    'a parameter to the tenderadded event sent back to calnenix . The third party interface can use this code to identify the receipt kept by calnenix .This parameter cannot be sent to the payment handlers as they have a limit of characters and a unique order code cannot be generated.
    Public WriteOnly Property CalnenixReferenceCode As String
        Set(value As String)
            oRequestMessage.CalnenixReferenceCode = value
        End Set
    End Property

    'a parameter to the tenderadded event sent back to calnenix . The third party interface can use this customer id to post the payment to calnenix if there is a calnenix generated order number in  case a customer id is selected
    Public WriteOnly Property CalnenixCustomerIDReference As String
        Set(value As String)
            oRequestMessage.CalnenixCustomerIDReference = value
        End Set
    End Property

    'a parameter to the tenderadded event sent back to calnenix. The third party interface can use this order number to post the payment to calnenix if there is a calnenix generated order number in case a customer id is selected
    Public WriteOnly Property CalnenixOrderNoReference As String
        Set(value As String)
            oRequestMessage.CalnenixOrderNoReference = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the user id from the application context each time it is read.
    ''' </summary>
    Private ReadOnly Property CalnenixUser As String
        Get
            Return App.Context.UserId
        End Get
    End Property
#End Region
#Region "RecurringBilling"
    ''' <summary>
    ''' Only "A" triggers the start-date and pay-period checks in Process.
    ''' </summary>
    Public WriteOnly Property Action As String
        Set(value As String)
            oRequestMessage.Action = value
        End Set
    End Property
    Public WriteOnly Property ProfileName As String
        Set(value As String)
            oRequestMessage.ProfileName = value
        End Set
    End Property
    ''' <summary>
    ''' Must be today or later when Action is "A".
    ''' </summary>
    Public WriteOnly Property InstallmentBeginDate As Date
        Set(value As Date)
            oRequestMessage.InstallmentBeginDate = value
        End Set
    End Property

    ''' <summary>
    ''' Must be one of the codes listed in ValidateParameterValues when Action is "A".
    ''' </summary>
    Public WriteOnly Property PayPeriod As String
        Set(value As String)
            oRequestMessage.PayPeriod = value
        End Set
    End Property
    Public WriteOnly Property Term As Integer
        Set(value As Integer)
            oRequestMessage.Term = value
        End Set
    End Property
    Public WriteOnly Property OptinalTransaction As String
        Set(value As String)
            oRequestMessage.OptinalTransaction = value
        End Set
    End Property
    Public WriteOnly Property OptinalTransactionAmount As Decimal
        Set(value As Decimal)
            oRequestMessage.OptinalTransactionAmount = value
        End Set
    End Property

    Public WriteOnly Property OriginalTransactionReference As String
        Set(value As String)
            oRequestMessage.OriginalTransactionReference = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Names that are Nothing or empty are ignored, and the dictionary is created on first use. A
    ''' repeated name replaces the earlier value: adding ("ref","1") and then ("ref","2") leaves ref
    ''' as "2". The values stay on this instance until Process copies them onto the request.
    ''' </summary>
    Public Sub AddToExtendData(ParamName As String, ParamValue As String)
        If String.IsNullOrEmpty(ParamName) = True Then Exit Sub

        If _ExtendedData Is Nothing Then
            _ExtendedData = New Dictionary(Of String, String)
        End If

        If _ExtendedData.ContainsKey(ParamName) = True Then
            _ExtendedData(ParamName) = ParamValue
        Else
            _ExtendedData.Add(ParamName, ParamValue)
        End If
    End Sub

End Class
End Namespace

' Defines the contract for card and e-check payment processing: authorization, stored customer
' card profiles, credits, voids, follow-up transactions and status inquiries, plus card-data
' checks and per-merchant setting lookups. Most calls take a PaymentHandler and MerchantId pair,
' and these same two values key every parameterised setting property. Results come back mainly
' through ByRef AuthCode, AuthReference and Message strings, so callers must pass variables to
' read them. The nested ICreditCard carries the card data that Credit and VoidCredit take as one
' object.
Namespace API.Core
    ''' <summary>
    ''' ICCProcessingInterface for Toolkit
    ''' </summary>
    Public Interface ICCProcessingInterface

        ''' <summary>
        ''' Returns nothing; the outcome is read from the three ByRef strings after the call, and
        ''' RequestType selects which kind of request is made against the receipt object.
        ''' </summary>
        Sub Authorize(ByVal RequestType As CALNENIX.Enumerations.CreditCardInfo.RequestType, ByVal FARReceipt As IBusinessObject, ByVal PreSettledFlag As Boolean, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String)

        ''' <summary>
        ''' Card and billing details are passed as separate values rather than an ICreditCard, and
        ''' the new profile id comes back in the ByRef Long, the same type
        ''' PerformSecondaryTransaction accepts as CustomerCreditCardProfileId.
        ''' </summary>
        Sub CustomerProfile(ByVal RequestType As CALNENIX.Enumerations.CreditCardInfo.RequestType, ByVal OrgID As String, ByVal OrgUnitID As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CCNumber As String, ByVal CCExpirationDate As Date, ByVal Cvv2Number As String, ByVal CreditCardType As String, ByVal CCName As String, ByVal AddressLine1 As String, ByVal City As String, ByVal State As String, ByVal Zip As String, ByVal Country As String, ByVal CCStartDate As Date, ByVal CCIssuerNumber As Integer, ByVal OriginalToken As String, ByVal Currency As String, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String, ByRef CustomerCreditCardProfileId As Long)

        ''' <summary>
        ''' OriginalReceiptNumber sits beside ReceiptNumber so the credit can be tied to an earlier
        ''' receipt; a Long is returned in addition to the ByRef outputs.
        ''' </summary>
        Function Credit(ByVal Voucher As IBusinessObject, ByVal CreditCardInfo As ICreditCard, ByVal Currency As String, ByVal ReceiptNumber As Long, ByVal OriginalReceiptNumber As Long, ByVal Batch As String, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String) As Long

        ''' <summary>
        ''' Unlike Credit, this takes a RequestType and no Application, and only Message is returned
        ''' by reference.
        ''' </summary>
        Function VoidCredit(ByVal RequestType As CALNENIX.Enumerations.CreditCardInfo.RequestType, ByVal Voucher As IBusinessObject, ByVal CreditCardInfo As ICreditCard, ByVal Currency As String, ByVal ReceiptNumber As Long, ByVal OriginalReceiptNumber As Long, ByVal Batch As String, ByVal PaymentHandler As String, ByVal MerchantId As String, ByRef Message As String) As Long

        ''' <summary>
        ''' Works from an earlier request answer id and a profile id instead of card data.
        ''' DeferredTaxAmount is required even though it follows the ByRef Message, because only
        ''' ApprovedFlag is optional and it must come last; callers omitting it send "Y".
        ''' </summary>
        Function PerformSecondaryTransaction(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal OriginalCreditCardReqAnswerId As Long, ByVal CustomerCreditCardProfileId As Long, ByVal SecondaryTransactionType As CALNENIX.Enumerations.CreditCardInfo.RequestType, ByVal ActualAmount As Decimal, ByVal BaseAmount As Decimal, ByVal Batch As String, ByVal ReceiptNumber As Long, ByVal OriginalReceiptNumber As Long, ByVal VoucherNumber As Long, ByVal Application As String, ByRef Message As String, ByVal DeferredTaxAmount As Decimal, Optional ByVal ApprovedFlag As String = "Y") As Long

        ''' <summary>
        ''' Looks a transaction up by its reference and returns only AuthCode and Message.
        ''' </summary>
        Sub Inquire(ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal TransactionReference As String, ByRef AuthCode As String, ByRef Message As String)

        ''' <summary>
        ''' Same outputs as Authorize, but with no RequestType and with a Long result.
        ''' </summary>
        Function AuthorizeECheck(ByVal FARReceipt As IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String) As Long

        ''' <summary>
        ''' A parameterised read-only property, so it is read like an indexer, for example
        ''' ExpirationYear(someDate).
        ''' </summary>
        ReadOnly Property ExpirationYear(ByVal ExpirationDate As Date) As String

        ReadOnly Property ExpirationDateFromMonthAndYear(ByVal month As String, ByVal year As String) As Date

        ''' <summary>
        ''' Length and start digits arrive as strings, and ValidateCheckDigit lets the caller turn
        ''' the check-digit test on or off.
        ''' </summary>
        Function IsCreditCardNumberValid(ByVal CreditCardNumber As String, ByVal CCLength As String, ByVal CCStartDigits As String, ByVal ValidateCheckDigit As Boolean) As Boolean

        Function IsExpirationDateValid(ByVal ExpirationDate As Date) As Boolean

        ''' <summary>
        ''' Each of these settings is looked up per PaymentHandler and MerchantId pair.
        ''' </summary>
        ReadOnly Property IsForcedRefundAllowed(ByVal PaymentHandler As String, ByVal MerchantId As String) As Boolean

        ReadOnly Property IsAccountVerificationEnabled(ByVal PaymentHandler As String, ByVal MerchantId As String) As Boolean

        ReadOnly Property IsCCProfileAlwaysCreate(ByVal PaymentHandler As String, ByVal MerchantId As String) As Boolean

        ''' <summary>
        ''' Returns the stored answer as a generic business object rather than a typed one.
        ''' </summary>
        Function GetCreditCardRequestAnswer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal creditCardReqAnswerId As Long, ByVal receiptNumber As Long, ByVal requestType As String, ByVal settlementNumber As String, ByVal approvedFlag As String, ByVal SessionID As String, ByVal CCBatch As String, ByVal maxCreditCardReqAnswerId As Long) As IBusinessObject

        ReadOnly Property MerchantLogon(ByVal PaymentHandler As String, ByVal MerchantId As String) As String

        Function IsRoutingNumberValid(ByVal RoutingNumber As String) As Boolean

        ReadOnly Property AuthorizationHoldPeriod(ByVal PaymentHandler As String, ByVal MerchantId As String) As Integer

        ''' <summary>
        ''' Nested in ICCProcessingInterface, so code outside refers to it as
        ''' ICCProcessingInterface.ICreditCard.
        ''' </summary>
        Interface ICreditCard
            Property CardNumber() As String
            Property ExpirationDate() As Date
            Property CVV2Number() As String
            Property NameOnCard() As String
            Property Address() As String
            Property City() As String
            Property State() As String
            Property Zip() As String
            Property CountryCode() As String
            Property IssuerNumber() As Integer
            Property StartDate() As Date
            ''' <summary>
            ''' The three Original fields describe a prior authorization that a credit or void
            ''' refers back to.
            ''' </summary>
            Property OriginalCCAuthReference() As String
            Property OriginalCCAuthToken() As String
            Property OriginalCCAuthRequestType() As String
        End Interface

    End Interface
End Namespace

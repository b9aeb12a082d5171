' Partial ARReceipt members that keep a receipt's amount, card, bank and payor fields consistent
' as each one is set, and that check card, CVV and routing data before authorization. Setters
' cascade into other properties. ActualAmount recomputes BaseAmount and UnappliedAmount.
' CCReferenceDecrypted cleans the number and may repair a presettled one, rewrites the masked
' reference, then calls ValidateCreditCard. Checks report through issue objects via Assert rather
' than return values. PreValidateCreditCardReceipt scans this receipt's ValidationIssues into one
' message, and PreValidateCreditAndAuthorize requires that message to be empty before it calls
' AuthorizeCreditCard.
#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports "

Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Text.RegularExpressions
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.BatchInfo
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Base.SalesCreditInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.BusinessLogic
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CreditCardGateway
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SalesCreditInfo
Imports CALNENIX.Common.CreditCard
Imports CALNENIX.Common.SqlHelpers
Imports TriException
Imports AddressTypeEnum = CALNENIX.API.Enumerations.AddressTypeEnum '*** CALNENIX.API.Enumerations vs CALNENIX.API.CreditCardGateway ***
Imports CALNENIX.API.OrderInfo.Validation
Imports CALNENIX.Common
Imports CALNENIX.Common.Constants
Imports CALNENIX.Enumerations

#End Region

Namespace AccountingInfo

Partial Public Class ARReceipt
    Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt


#Region " Private - Declarations "

#End Region

#Region " Private Properties "

#End Region

#Region " Public Properties "

    Public Overrides Property ActualAmount As Decimal
        Get
            Return MyBase.ActualAmount
        End Get
        Set(value As Decimal)
            MyBase.ActualAmount = value
            '*********************************************************************
            '* The next line fires OnPropertyChanged. Therefore, one cannot change
            '* the order of these first three lines, nor can one call ActualAmount
            '* unless one computes BaseAmount first. 
            '*********************************************************************
            BaseAmount = Currency.Round(ActualAmount / Xrate, BaseCurrency)
            ' Assigning through the UnappliedAmount setter also clears
            ' _boolPopulateUnappliedAmount, so from here on the getter returns this stored value
            ' instead of recomputing it. Example: ActualAmount 100 with ActualDepositAmount 120
            ' gives -20, which the next line floors to 0.
            UnappliedAmount = Currency.Round(ActualAmount - ActualDepositAmount, CurrencyCode)
            If UnappliedAmount < 0 Then UnappliedAmount = 0

        End Set
    End Property

    ''' <summary>
    ''' Sums BalanceAmount over the receipt details and multiplies by Xrate, the reverse of the
    ''' division used for BaseAmount, then rounds in CurrencyCode. Example: balances 40 and 60 at
    ''' Xrate 1.5 give 150. With no bill-to customer or a Nothing detail list, neither branch runs
    ''' and the last cached _OrderBalanceAmount is returned unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property OrderBalanceAmount As Decimal
        Get
            If BillToCustomer IsNot Nothing AndAlso ReceiptDetails IsNot Nothing AndAlso ReceiptDetails.Count > 0 Then
                _OrderBalanceAmount = (From oOrderItem In ReceiptDetails
                                      Select CType(oOrderItem, IReceiptDetail)).Sum(Function(x) x.BalanceAmount)
                _OrderBalanceAmount = Currency.Round(_OrderBalanceAmount * Xrate, CurrencyCode)
            ElseIf BillToCustomer IsNot Nothing AndAlso ReceiptDetails IsNot Nothing AndAlso ReceiptDetails.Count = 0 Then
                _OrderBalanceAmount = 0
            End If
            Return _OrderBalanceAmount
        End Get
    End Property

    ''' <summary>
    ''' Lazy value: while _boolPopulateUnappliedAmount is set, every read recomputes through
    ''' SetUnappliedAmount. The first explicit assignment turns that off for good, and the assigned
    ''' value then sticks.
    ''' </summary>
    Public Overrides Property UnappliedAmount As Decimal
        Get
            If _boolPopulateUnappliedAmount Then
                SetUnappliedAmount()
            End If
            Return _UnappliedAmount
        End Get
        Set(value As Decimal)
            _boolPopulateUnappliedAmount = False
            _UnappliedAmount = value
        End Set
    End Property

    Public Overrides Property PaymentAmount As Decimal
        Get
            Return _PaymentAmount
        End Get
        Set(value As Decimal)
            _PaymentAmount = value
            ' Only when the global "PaymentApplication" placeholder, upper-cased, equals the name
            ' of PaymentAppTypeEnum.FAR010 does the payment also become ActualAmount. That
            ' assignment then cascades into BaseAmount and UnappliedAmount.
            If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper = PaymentAppTypeEnum.FAR010.ToString Then ActualAmount = value
        End Set
    End Property

    ''' <summary>
    ''' True only when a receipt type is attached and its CreditCardReceiptFlag is set. The eCheck
    ''' and PayPal checks below follow the same pattern with their own flags.
    ''' </summary>
    Public Overrides ReadOnly Property IsCreditCardReceipt As Boolean
        Get

            If ReceiptTypeInfo Is Nothing OrElse Not ReceiptTypeInfo.CreditCardReceiptFlag Then Return False
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsEcheckReceipt As Boolean
        Get
            If ReceiptTypeInfo Is Nothing OrElse Not ReceiptTypeInfo.eCheckReceiptFlag Then Return False
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsPayPalReceipt As Boolean
        Get
            If ReceiptTypeInfo Is Nothing OrElse Not ReceiptTypeInfo.PayPalReceiptFlag Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reading this property has side effects: each branch that fails asserts its issue on the
    ''' receipt before returning False. The checks run in order: not posted, then already reversed
    ''' or nothing left to reverse, then refunds.
    ''' </summary>
    Public Overrides ReadOnly Property IsReversible As Boolean
        Get
            Dim validateReversalAmount As Boolean = False

            ' With no reversals the receipt still has its full amount to reverse. With reversals,
            ' at least one must show a positive ThisReceiptAmount, otherwise it counts as already
            ' reversed.
            If Me.ReceiptReversals.Count > 0 Then
                For Each objReceiptReversal As ReceiptReversal In Me.ReceiptReversals
                    If objReceiptReversal.ThisReceiptAmount > 0 Then
                        validateReversalAmount = True
                        Exit For
                    End If
                Next
            Else
                validateReversalAmount = True
            End If

            If PostedFlag = False Then
                ReceiptIsNotPosted.Assert(True, Me)
                Return False

            ElseIf ReceiptStatusCodeString = ReceiptStatusCodeEnum.C.ToString() OrElse Not validateReversalAmount Then
                ReceiptAlreadyReversed.Assert(True, Me)
                Return False

            ElseIf Me.IsRefundProcessed Then
                ' When refunds exist, the reversal may go ahead only once the user has answered
                ' the refund issue with something other than Cancel. An unanswered issue blocks
                ' it, and an issue that is absent from ValidationIssues lets it through.
                Dim refundKey As String = RefundsExistsAgainstTheReceipt.GetKey(Me)
                RefundsExistsAgainstTheReceipt.Assert(True, Me)

                If Me.ValidationIssues(refundKey) IsNot Nothing Then
                    If Me.ValidationIssues(refundKey).Responded Then
                        If Me.ValidationIssues(refundKey).Responses.SelectedResponse.StandardResponseValue = StandardResponseEnum.Cancel Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
                Return True
            Else
                Return True
            End If


        End Get
    End Property

    ''' <summary>
    ''' A chargeback needs a card or PayPal receipt whose batch is presettled or whose card
    ''' transaction is settled by IsCreditCardTransactionSettled.
    ''' </summary>
    Public Overrides ReadOnly Property IsChargeBack As Boolean
        Get
            If (Not Me.IsCreditCardReceipt AndAlso Not IsPayPalReceipt) Then Return False
            If (Not Me.IsPreSettled AndAlso Not IsCreditCardTransactionSettled()) Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' This function return False only if credit card is authorized and not settled, otherwise returns True.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsCreditCardTransactionSettled() As Boolean
        Dim isPreauthSale As Boolean = False
        Dim isSale As Boolean = False
        Dim settlementNumber As Long = 0
        Dim preAuth As Long = 0
        Dim IsSettled As Boolean = True
        ' Each approved answer overwrites the remembered settlement number, so the last approved
        ' sale-type or pre-auth answer wins. An unapproved answer tied to a receipt, while
        ' AuthorizationRecyclingEndDate is set, ends the scan at once.
        For Each oCreditCardReqAnswer As ICreditCardReqAnswer In Me.CreditCardReqAnswers
            With oCreditCardReqAnswer
                If .ApprovedFlag Then
                    If .ReqTypeCode = "PRE-SALE" _
                            OrElse .ReqTypeCode = "SALE" _
                            OrElse .ReqTypeCode = "MANUAL-AUTH" Then
                        isSale = True
                        settlementNumber = .SettlementNumber
                    ElseIf .ReqTypeCode = "PRE-AUTH" Then
                        isPreauthSale = True
                        preAuth = .SettlementNumber
                    End If
                Else
                    If .ReceiptNumber > 0 AndAlso Me.AuthorizationRecyclingEndDate <> DateTime.MinValue Then
                        '' Receipt adjustment, return FALSE regardless of settlement status, 
                        ' so that receipt can be reversed
                        Return False
                    End If
                End If
            End With
        Next
        ' A sale-type answer outranks a pre-auth. Example: an approved PRE-AUTH with settlement 7
        ' plus an approved SALE with settlement 0 gives False. With no approved answers the
        ' default True is kept.
        If isSale Then
            ''# If settlement is available, receipt is settled
            IsSettled = settlementNumber > 0
        ElseIf isPreauthSale Then
            IsSettled = preAuth > 0
        End If
        Return IsSettled
    End Function
    Public Overrides ReadOnly Property IsPreSettled As Boolean
        Get
            ''#### If batch info is NULL, must be a final settlement sequence
            If BatchInfo Is Nothing Then Return True
            ''#### Else base result on Batch Info
            Return BatchInfo.CCSettledFlag
        End Get
    End Property

    Public Overrides ReadOnly Property IsRefundProcessed As Boolean
       Get
            ' Queries ARTransactions afresh on every read, filtered by this ReceiptNumber and
            ' TransactionTypeCode "2". Any matching row counts as a refund, and IsReversible calls
            ' this property on each of its reads.
            Dim trans As IARTransactions = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)

            With trans
                .Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
                .Filter.Add("TransactionTypeCode", "2")
                .Fill()
            End With
            'This is to check that This receipt has any transactions
            If trans.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides Property XferOrderNumberFrom As String
        Get
            Return _OrderNumberFrom
        End Get
        Set(value As String)
            _OrderNumberFrom = value
        End Set
    End Property

    Public Overrides Property XferOrderLineNumberFrom As Integer
        Get
            Return _OrderLineNumberFrom
        End Get
        Set(value As Integer)
            _OrderLineNumberFrom = value
        End Set
    End Property

    Public Overrides Property XferOrderNumberTo As String
        Get
            Return _OrderNumberTo
        End Get
        Set(value As String)
            ' Switching to a different target order clears the chosen target line and line list,
            ' so a line picked for the old order is not carried over. The first assignment, made
            ' while the field is still blank, keeps them.
            If Not String.IsNullOrWhiteSpace(_OrderNumberTo) AndAlso _OrderNumberTo <> value Then
                XferOrderLineNumberTo = 0
                XferOrderLineNumberToList = Nothing
            End If
            _OrderNumberTo = value
        End Set
    End Property

    Public Overrides Property XferOrderLineNumberTo As Integer
        Get
            Return _OrderLineNumberTo
        End Get
        Set(value As Integer)
            _OrderLineNumberTo = value
        End Set
    End Property

    Public Overrides Property XferPopulateFromOrder As Boolean
        Get
            Return _PopulateFromOrder
        End Get
        Set(value As Boolean)
            _PopulateFromOrder = value

            ' Setting True copies the source order's details in immediately. Setting False only
            ' stores the flag.
            If value Then XferPopulateOrderFromInfo()
        End Set
    End Property

    Public Overrides Property XferPopulateToOrder As Boolean
        Get
            Return _PopulateToOrder
        End Get
        Set(value As Boolean)
            _PopulateToOrder = value
            If value Then XferPopulateOrderToInfo()
        End Set
    End Property

    Public Overrides Property CCReferenceDecrypted As String
        Get
            ' New receipts expose the decrypted number. Saved receipts expose only the stored
            ' masked CCReference.
            If IsNewObjectFlag Then
                Return MyBase.CCReferenceDecrypted
            Else
                Return MyBase.CCReference
            End If
        End Get
        Set(value As String)
            ' When the field is not writable, the assignment is silently ignored and none of the
            ' dependent fields change.
            If Me.CanWrite("CCReferenceDecrypted") Then
                value = GetCardNumberFromTrackData(value)

                If Not String.IsNullOrEmpty(value) Then
                    ' Strips hyphens, spaces and underscores, so "4111-1111 1111_1111" becomes
                    ' "4111111111111111".
                    value = Regex.Replace(value, "[- _]", String.Empty)
                End If

                ' For presettled card receipts, the result is kept in _IsPresettledCCNoValid so
                ' that ValidateCreditCard can use it later. Only a number that passes is reshaped
                ' by CorrectCCDigitsEntered.
                If IsCreditCardReceipt AndAlso IsPreSettled Then
                    _IsPresettledCCNoValid = ValidatePresettledCCNo(value)
                    If _IsPresettledCCNoValid Then
                        value = CorrectCCDigitsEntered(value)
                    End If
                End If
                MyBase.CCReferenceDecrypted = value

                ' CCReference and PartialCCAccountNumber are read-only in the schema. Their flag
                ' is lifted for insert or update, whichever applies, around the assignments below
                ' and is restored right after them.
                If IsNewObjectFlag Then
                    Schema.Item("CCReference").IsReadOnly.OnInsert = False
                    Schema.Item("PartialCCAccountNumber").IsReadOnly.OnInsert = False
                Else
                    Schema.Item("CCReference").IsReadOnly.OnUpdate = False
                    Schema.Item("PartialCCAccountNumber").IsReadOnly.OnUpdate = False
                End If

                If value Is Nothing OrElse value.Length = 0 Then 'allow empty string
                    CCReference = String.Empty
                    PartialCCAccountNumber = String.Empty
                Else
                    ' The masked reference is rewritten only when it actually changes. Re-entering
                    ' the same card therefore keeps CustomerCreditCardProfileId, while a different
                    ' card resets it.
                    If Not Utilities.StringsEqual(MyBase.CCReference, Functions.GetMaskedCreditCardNo(value)) Then
                        CCReference = Functions.GetMaskedCreditCardNo(value)
                        PartialCCAccountNumber = Functions.GetPartialCreditCardNo(value)
                        'Reset the CustomerCreditCardProfileId if the CCReference changed since this may be different from the source profile id.
                        CustomerCreditCardProfileId = 0
                    End If
                End If

                If IsNewObjectFlag Then
                    Schema.Item("CCReference").IsReadOnly.OnInsert = True
                    Schema.Item("PartialCCAccountNumber").IsReadOnly.OnInsert = True
                Else
                    Schema.Item("CCReference").IsReadOnly.OnUpdate = True
                    Schema.Item("PartialCCAccountNumber").IsReadOnly.OnUpdate = True
                End If

                ' Runs after CCReference is updated because the check compares CCReference with
                ' CCReferenceDecrypted.
                ValidateCreditCard()
                ' The manual authorization code is editable only when a full number was typed,
                ' that is a non-empty value that differs from the masked reference.
                Me.ReadOnly("CCManualAuthorizationCode") = String.IsNullOrEmpty(value) OrElse Not Utilities.StringsEqual(CCReference, value)
                ' The expiration date is locked when the value is non-numeric, such as a masked
                ' number containing '*', unless the receipt is presettled.
                Me.ReadOnly("CCExpirationDate") = value.Length > 0 AndAlso Not IsNumeric(value) AndAlso Not IsPreSettled
                Me.SetAutoRenewToCCFlagReadOnly()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Brings a presettled number to a configured length. A number whose length is already allowed
    ''' is returned as is. A number with exactly one inner '*' keeps the part before the star and
    ''' left-pads the rest with '*' up to the longest allowed length.
    ''' </summary>
    Private Function CorrectCCDigitsEntered(CCNumber As String) As String
        Dim intMaxCCLength As Integer
        Dim strCorrectCCNumber As String = String.Empty
        If String.IsNullOrEmpty(Me.ReceiptTypeInfo.CCLength) Then
            strCorrectCCNumber = CCNumber
        End If
        For Each i As Integer In _arrCCLength
            If intMaxCCLength < i Then
                intMaxCCLength = i
            End If
        Next

        If _arrCCLength.Contains(CCNumber.Length) Then
            strCorrectCCNumber = CCNumber
        ElseIf _arrCCLength.Count > 0 AndAlso CCNumber.Contains("*") AndAlso CCNumber.IndexOf("*") = CCNumber.LastIndexOf("*") Then
            If CCNumber.IndexOf("*") = 0 OrElse CCNumber.IndexOf("*") = CCNumber.Length - 1 Then
                'Encrypted data
            Else
                ' Example: allowed {16} and input "4111*1111". The prefix "4111" is 4 long and the
                ' remainder "1111" is padded to 12, giving "4111********1111", which is 16
                ' characters.
                strCorrectCCNumber = CCNumber.Substring(0, CCNumber.IndexOf("*")) & CCNumber.Substring(CCNumber.IndexOf("*") + 1, CCNumber.Length - CCNumber.Substring(0, CCNumber.IndexOf("*")).Length - 1).PadLeft(intMaxCCLength - CCNumber.Substring(0, CCNumber.IndexOf("*")).Length, CChar("*"))
            End If
        ElseIf _arrCCLength.Count > 0 AndAlso CCNumber.Contains("*") = False Then
        ElseIf CCNumber.Contains("*") AndAlso CCNumber.IndexOf("*") <> CCNumber.LastIndexOf("*") Then
            'Handling encrypted data
        Else
            ' Reached only when no lengths are configured, so the longest length is 0 and PadLeft
            ' returns the input unchanged. The empty branches above return String.Empty unless the
            ' receipt type's CCLength is empty, in which case the input was already copied.
            strCorrectCCNumber = CCNumber.PadLeft(intMaxCCLength, CChar("*"))
        End If
        Return strCorrectCCNumber
    End Function
    Public Overrides Property BankAccountNumber As String
        Get
            Return MyBase.BankAccountNumber
        End Get
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' The account number, like the routing number below, loses hyphens, spaces and
                ' underscores before it is stored.
                value = Regex.Replace(value, "[- _]", String.Empty)
            End If
            MyBase.BankAccountNumber = value
        End Set
    End Property

    Public Overrides Property BankRoutingNumber As String

        Get
            Return MyBase.BankRoutingNumber
        End Get
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then
                value = Regex.Replace(value, "[- _]", String.Empty)
            End If
            MyBase.BankRoutingNumber = value
            ' The routing number is re-checked on every assignment, so the issue follows the
            ' latest value.
            ValidateBankRoutingNumber()
        End Set
    End Property

    Public Overrides Property DriversLicenseNumber As String

        Get
            Return MyBase.DriversLicenseNumber
        End Get
        Set(value As String)
            ' A license number takes its state from the card's CCState, and clearing the number
            ' also clears the state. The change is announced explicitly because the state changes
            ' as a side effect.
            MyBase.DriversLicenseNumber = value
            If String.IsNullOrEmpty(value) Then
                DriversLicenseStateCode = String.Empty
            Else
                DriversLicenseStateCode = CCState
            End If
            NotifyPropertyChanged("DriversLicenseStateCode")
        End Set
    End Property

    Private Sub ValidateCreditCard()
        ' The number of a card receipt is checked unless the receipt is a saved one whose number is
        ' its stored (masked) reference or presettled. Other receipts carry no card number.
        Dim isInvalidCCInfo As Boolean = IsCreditCardReceipt AndAlso Not (Not IsNewObjectFlag _
                AndAlso Not String.IsNullOrEmpty(CCReferenceDecrypted) _
                AndAlso (IsPreSettled OrElse CCReference = CCReferenceDecrypted))
        ' Set only for presettled card receipts that have a length list. It is True when lengths
        ' are configured and the number either has a disallowed length or is not numeric. Example:
        ' allowed {15,16} and "4111********1111" is 16 long but not numeric, so the flag is True.
        Dim isInvalidCCNumber As Boolean
        If IsCreditCardReceipt AndAlso IsPreSettled AndAlso _arrCCLength IsNot Nothing Then
            isInvalidCCNumber = Not (_arrCCLength.Count = 0 OrElse _
                                (_arrCCLength.Contains(CCReferenceDecrypted.Length) AndAlso IsNumeric(CCReferenceDecrypted)))
        End If


        ' Ordinary numbers are checked against the receipt type's lengths, start digits and
        ' check-digit flag. Presettled numbers that fail the plain length-and-digits test fall
        ' back to the verdict the setter stored in _IsPresettledCCNoValid.
        If isInvalidCCInfo AndAlso ReceiptTypeInfo IsNot Nothing Then
            'earlier this was being used to vaidate credit card number, but we dont have supporting data(ccstartdigit,etc) for presettled transactions
            If isInvalidCCNumber = False Then
                isInvalidCCInfo = Not CreditCardInterface.IsCreditCardNumberValid(CCReferenceDecrypted, ReceiptTypeInfo.CCLength, ReceiptTypeInfo.CCStartDigits, ReceiptTypeInfo.ValidateCheckDigitFlag)
            Else
                isInvalidCCInfo = Not _IsPresettledCCNoValid
            End If

        End If

        ' Assert is called on every run with the current result, not only when the number is
        ' invalid.
        InvalidCreditCardNumberIssue.Assert(isInvalidCCInfo, Me)
    End Sub


    Private Sub ValidateCVV()
        ' A CVV, when given on a card receipt, is numeric and at most 4 characters.
        Dim isInvalidCVVInfo As Boolean = False
        If IsCreditCardReceipt AndAlso Not String.IsNullOrEmpty(Cvv2Number) Then
            isInvalidCVVInfo = Not (IsNumeric(Cvv2Number) AndAlso Cvv2Number.Length < 5)
        End If
        InvalidCVVIssue.Assert(isInvalidCVVInfo, Me)
    End Sub


    Private Function ValidatePresettledCCNo(strCCNo As String) As Boolean
        Dim isValid As Boolean
        Dim intMaxCCLength As Integer
        For Each i As Integer In _arrCCLength
            If i > intMaxCCLength Then
                intMaxCCLength = i
            End If
        Next
        ' The count of non-star characters is what the inner-star rule below tests.
        Dim strTemp As String = strCCNo.Replace("*", String.Empty)
        isValid = Not (_arrCCLength.Contains(strCCNo.Length) AndAlso _
                        (_arrCCLength.Contains(strCCNo.Length) AndAlso Not IsNumeric(strCCNo)))

        ' The number is invalid when it is longer than the longest configured length, or when it
        ' has at most one '*' and too few characters. With an inner star, fewer than 4 non-star
        ' characters is too few. Without a star, or with one at either end, fewer than 4
        ' characters is too few. Example with allowed {16}: "4111*1111" passes, "12*4" fails with
        ' 3 digits, and a 19-digit number fails.
        isValid = Not (intMaxCCLength < strCCNo.Length AndAlso _arrCCLength.Count <> 0 OrElse _
        strCCNo.LastIndexOf("*") = strCCNo.IndexOf("*") AndAlso strCCNo.IndexOf("*") <> 0 AndAlso strCCNo.IndexOf("*") <> strCCNo.Length - 1 AndAlso strTemp.Length < 4 OrElse ((strCCNo.LastIndexOf("*") = strCCNo.IndexOf("*") AndAlso strCCNo.IndexOf("*") = 0 OrElse strCCNo.IndexOf("*") = strCCNo.Length - 1) AndAlso strCCNo.Length < 4) OrElse _
         (strCCNo.LastIndexOf("*") = strCCNo.IndexOf("*") AndAlso strCCNo.Length < 4))
        Return isValid
    End Function

    ''' <summary>
    ''' Expands the receipt type's comma-separated CCLength into a list of allowed lengths, with
    ''' ranges taken inclusively. Example: "13,15-16" gives 13, 15, 16. Returns Nothing when no
    ''' receipt type is attached, and CInt throws on any entry that is not a number.
    ''' </summary>
    Private Function GetCCLength() As ArrayList
        'getting CCLength parameter
        Dim arrCurrCCLength() As String
        Dim intLoop As Integer
        Dim strValue As String
        Dim intIndex As Integer
        Dim intFirst As Integer
        Dim intInnerLoop As Integer
        Dim intLast As Integer
        Dim arrCCLengthList As ArrayList = Nothing

        If ReceiptTypeInfo IsNot Nothing Then
            arrCCLengthList = New ArrayList
            arrCurrCCLength = ReceiptTypeInfo.CCLength.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
            For intLoop = 0 To arrCurrCCLength.Length - 1
                strValue = arrCurrCCLength(intLoop)
                intIndex = strValue.IndexOf("-")
                If intIndex = -1 Then
                    arrCCLengthList.Add(CInt(arrCurrCCLength(intLoop)))
                Else
                    intLast = CType(strValue.Substring(intIndex + 1, strValue.Length - intIndex - 1), Integer)
                    intFirst = CType(strValue.Substring(0, intIndex), Integer)
                    For intInnerLoop = intFirst To intLast
                        arrCCLengthList.Add(intInnerLoop)
                    Next
                End If
            Next
        End If
        Return arrCCLengthList
    End Function

    Private Sub ValidateBankRoutingNumber()
        ' Starts as invalid, so an empty routing number raises the issue as well.
        Dim isInvalidRoutingNumber As Boolean = True
        If Not String.IsNullOrEmpty(BankRoutingNumber) Then
            isInvalidRoutingNumber = Not CreditCardInterface.IsRoutingNumberValid(BankRoutingNumber)
        End If
        InvalidRoutingNumberIssue.Assert(isInvalidRoutingNumber, Me)
    End Sub

    ''' <summary>
    ''' Requires a number and a cardholder name. Billing address parts are checked only when the
    ''' batch's payment handler has BILLING_ADDRESS_REQUIRED set to "Y", and then only the parts
    ''' IsAddressPartRequired asks for. A valid expiration date is also required.
    ''' </summary>
    Private Function HasAllRequiredCreditCardInfo() As Boolean
        Dim hasAllRequiredInfo As Boolean = Not (String.IsNullOrEmpty(CCReferenceDecrypted) OrElse String.IsNullOrEmpty(CCName))
        If BatchDetailInfo IsNot Nothing _
                AndAlso [Global].InterfaceParameters.GetParamValue(BatchDetailInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y" Then
            hasAllRequiredInfo = hasAllRequiredInfo AndAlso Not ((String.IsNullOrEmpty(CCAddress1) AndAlso IsAddressPartRequired("CCAddress1")) _
                    OrElse (String.IsNullOrEmpty(CCCity) AndAlso IsAddressPartRequired("CCCity")) _
                    OrElse (String.IsNullOrEmpty(CCState) AndAlso IsAddressPartRequired("CCState")) _
                    OrElse (String.IsNullOrEmpty(CCPostalCode) AndAlso IsAddressPartRequired("CCPostalCode")) _
                    OrElse (String.IsNullOrEmpty(CCCountryCode) AndAlso IsAddressPartRequired("CCCountryCode")))

        End If

        hasAllRequiredInfo = hasAllRequiredInfo AndAlso (CreditCardInterface.IsExpirationDateValid(CCExpirationDate))

        ' The number check runs last and only if everything else passed, and its result replaces
        ' the running value.
        If hasAllRequiredInfo AndAlso ReceiptTypeInfo IsNot Nothing Then
            hasAllRequiredInfo = CreditCardInterface.IsCreditCardNumberValid(CCReferenceDecrypted, ReceiptTypeInfo.CCLength, ReceiptTypeInfo.CCStartDigits, ReceiptTypeInfo.ValidateCheckDigitFlag)
        End If

        Return hasAllRequiredInfo
    End Function
    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(value As String)
            MyBase.MasterCustomerId = value
            ' Payor details are refreshed on each id change, so setting both MasterCustomerId and
            ' SubCustomerId refreshes them twice.
            SetPayorInformation()
        End Set
    End Property

    Public Overrides Property SubCustomerId() As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(value As Integer)
            MyBase.SubCustomerId = value
            SetPayorInformation()
        End Set
    End Property

    Public Overrides Function PreValidateCreditAndAuthorize() As Boolean
        PreValidateCreditAndAuthorize = False
        ' The flag starts False, so IsValidReceipt is skipped during pre-validation unless
        ' authorization is already under way. _ReceiptPreValidated is held True only for the
        ' duration of the AuthorizeCreditCard call.
        _IsReceiptValidationRequired = False

        'Call the validation routine to identify those issues that may need to be responded to.
        If PreValidateCreditCardReceipt.Length = 0 Then
            _ReceiptPreValidated = True
            PreValidateCreditAndAuthorize = AuthorizeCreditCard(False)
            _ReceiptPreValidated = False
            _IsReceiptValidationRequired = True
        End If
    End Function

    Public Overrides Function PreValidateCreditCardReceipt() As String
        PreValidateCreditCardReceipt = String.Empty
        ' Returns an empty string when the receipt is ready to authorize, otherwise one message.
        ' The gate uses CreditCardFlag rather than IsCreditCardReceipt.
        If Not CreditCardFlag AndAlso Not Me.IsEcheckReceipt AndAlso Not Me.IsPayPalReceipt Then
            PreValidateCreditCardReceipt = "Not a Credit Card Receipt"
        Else
            'Every receipt has the unapplied amount validation message at first. 
            'So here, it is not considered as a pre-validate issue for CC receipt.
            If _IsAuthorising Then
                CreateUnappliedReceiptTransactionIssue.Assert(False, Me, False)
                ''contains amount not applied message AuthorizeCreditCard hence it has been set as True to show amount not applied message
                _IsReceiptValidationRequired = True
            End If
            ' The flag brackets Validate, so anything that reads it during validation sees it set
            ' and afterwards sees it cleared.
            _BeforeAuthorizingCreditCard = True
            Validate()
            _BeforeAuthorizingCreditCard = False

            ' Only this receipt's own issues count. A missing-property issue or the first other
            ' Error stops the scan. An unapplied-amount issue sets a message but lets the scan
            ' continue, so a later Error can replace it, and it is ignored once answered with
            ' anything other than Cancel.
            For Each objIssue As IssueBase In ValidationIssues
                If objIssue.ParentGuid = Me.Guid Then
                    If TypeOf (objIssue) Is BusinessObjectPropertyMissingIssue Then
                        PreValidateCreditCardReceipt = "Missing required information"
                        Exit For
                    ElseIf TypeOf (objIssue) Is CreateUnappliedReceiptTransactionIssue Then
                        If objIssue.Responded AndAlso objIssue.Responses.SelectedResponse.StandardResponseValue <> StandardResponseEnum.Cancel Then
                            Continue For
                        End If
                        PreValidateCreditCardReceipt = "Amount has not been fully applied"
                    ElseIf TypeOf (objIssue) Is CannotSavePendingCreditCardReceipt Then
                        Continue For
                    ElseIf objIssue.Severity = IssueSeverityEnum.Error Then
                        PreValidateCreditCardReceipt = objIssue.Message
                        Exit For
                    End If
                End If
            Next

            ' The receipt-level and merchant checks run only if no issue produced a message, and
            ' the merchant check comes last.
            If PreValidateCreditCardReceipt.Length = 0 AndAlso _IsReceiptValidationRequired AndAlso Not IsValidReceipt() Then
                PreValidateCreditCardReceipt = "Invalid Receipt"
            End If
            If PreValidateCreditCardReceipt.Length = 0 AndAlso Not IsValidMerchant() Then
                PreValidateCreditCardReceipt = "Receipt type does not have Merchant information"
            End If
        End If
    End Function

    Public Overrides Property PayorHasCreditCardOfRecord As Boolean

        Get
            'Code is changed since if GetSavedCreditCards returns nothing, code is not returning false.
            If GetSavedCreditCards() Is Nothing OrElse _SavedCards Is Nothing OrElse _SavedCards.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Overrides Function GetSavedCreditCards() As ICustomerOrderBatchDetailCreditCardViewList
        ' The collection is created once and reused. It is filtered and filled only when not yet
        ' marked filled and both a batch and a payor exist, otherwise it is returned empty and
        ' unfilled.
        If _SavedCards Is Nothing Then
            _SavedCardsFilled = False
            _SavedCards = CType(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerOrderBatchDetailCreditCardViewList"), ICustomerOrderBatchDetailCreditCardViewList)
        End If
        If Not _SavedCardsFilled AndAlso Not BatchInfo Is Nothing AndAlso PayorCustomer IsNot Nothing Then
            _SavedCards.Filter.Add("MasterCustomerId", PayorCustomer.MasterCustomerId)
            _SavedCards.Filter.Add("SubCustomerId", CStr(PayorCustomer.SubCustomerId))
            _SavedCards.Filter.Add("Batch", Batch)
            _SavedCards.Filter.Add("ValidFlag", "Y")
            _SavedCards.Fill()
        End If
        Return _SavedCards
    End Function

    Public Overrides Property PayorCanMakeThisCreditCardOfRecord As Boolean
        Get
            Dim makeCardOfRecord As Boolean
            ' A card can become the card of record in two cases. One is a new presettled receipt
            ' with complete card information. The other is a saved receipt that is not presettled
            ' and already holds an authorization code.
            If IsCreditCardReceipt() Then
                '####### If the transaction is presettled and all the CC information is available, then we can set this flag to true
                makeCardOfRecord = (IsNewObjectFlag AndAlso IsPreSettled AndAlso HasAllRequiredCreditCardInfo()) _
                    OrElse (Not IsNewObjectFlag AndAlso Not IsPreSettled AndAlso Not String.IsNullOrEmpty(CCAuthorization))

            End If

            ' Reading the property also locks or unlocks it for editing. The setter discards its
            ' value.
            Me.ReadOnly("PayorCanMakeThisCreditCardOfRecord") = Not makeCardOfRecord
            Return makeCardOfRecord
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Overrides Property PersonalIdentifier() As String
        Get
            Return MyBase.PersonalIdentifier
        End Get
        Set(value As String)
            ' Without batch detail info the identifier is not stored, and the dependent fields are
            ' left untouched.
            If BatchDetailInfo IsNot Nothing Then
                MyBase.PersonalIdentifier = value
                SetPersonalIdentifierRequiredFields(value)
            End If
        End Set
    End Property

    Private Sub SetPersonalIdentifierRequiredFields(Identifier As String)
        '# Only usages for verisign processing of ecks
        If IsEcheckReceipt AndAlso BatchDetailInfo IsNot Nothing AndAlso BatchDetailInfo.PaymentHandlerString = "VERISIGN" Then
            ''############ Only change the required flags if more than one choice exists
            'Here TIN is applicable when customer account card type is commercial or nothing is selected in type
            'Use / or metion around Personal Identifier Code for this.
            Me.Required("FederalTaxId") = (IsEcheckReceipt AndAlso (StringsEqual(CheckTypeCodeString, "C") OrElse StringsEqual(Identifier, "SSN")))

            Me.Required("DriversLicenseNumber") = (IsEcheckReceipt AndAlso StringsEqual(Identifier, "DL"))
            Me.Required("DriversLicenseStateCode") = (IsEcheckReceipt AndAlso StringsEqual(Identifier, "DL"))

            ' Choosing SSN clears the license fields, and choosing DL clears the tax id and birth
            ' date, so only the selected identity's data remains.
            If StringsEqual(Identifier, "SSN") Then
                DriversLicenseNumber = String.Empty
                DriversLicenseStateCode = String.Empty
            ElseIf StringsEqual(Identifier, "DL") Then
                FederalTaxId = String.Empty
                BirthDate = Nothing
            End If

            Me.ReadOnly("DriversLicenseNumber") = String.IsNullOrEmpty(Identifier) OrElse Not StringsEqual(Identifier, "DL")
            Me.ReadOnly("DriversLicenseStateCode") = String.IsNullOrEmpty(Identifier) OrElse Not StringsEqual(Identifier, "DL")
            ' FederalTaxId is editable for SSN, TIN or no choice. BirthDate is editable only for
            ' SSN, and the license fields only for DL.
            Me.ReadOnly("FederalTaxId") = Not (StringsEqual(Identifier, "SSN") OrElse String.IsNullOrEmpty(Identifier) Or StringsEqual(Identifier, "TIN"))
            Me.ReadOnly("BirthDate") = Not StringsEqual(Identifier, "SSN")
        Else
            Me.Required("FederalTaxId") = False
            Me.Required("DriversLicenseNumber") = False
            Me.Required("DriversLicenseStateCode") = False
        End If
    End Sub

    Public Overrides ReadOnly Property PersonalIdentifierList As ICodeList
        Get
            ' Built on first read and cached, offering the two codes DL and SSN.
            If _PersonalIdentifierList Is Nothing Then
                _PersonalIdentifierList = New CodeList
                _PersonalIdentifierList.Add("DL", "Driver's License")
                _PersonalIdentifierList.Add("SSN", "Social Security Number")
            End If
            Return _PersonalIdentifierList
        End Get
    End Property

#End Region

#Region " Public Methods & Functions "


#End Region

#Region " Private Subs & Functions "


#End Region

End Class
End Namespace

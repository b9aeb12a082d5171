' Extends the generated AR receipt class with credit-card receipt logic: it picks the receipt type
' and currency from the batch details, keeps the exchange rate and transactions in step when the
' currency changes, splits receipt amounts into deposit and deferred parts, and finds, creates or
' updates the payor's stored card profile. Setting Batch chooses a receipt type, and the
' ReceiptTypeCode setter then sets CurrencyCode, status, the credit-card flag and read-only
' states, so these setters cascade in a fixed order. Profile lookups filter PayorCustomer's
' profile collection by customer IDs, payment handler and vendor, and add the profile ID only when
' multiple card profiles are allowed.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.Base.CommonInfo
Imports CALNENIX.API.Base.Info
Imports CALNENIX.DataAccess.DatabaseObjectMapping
Imports CALNENIX.API.Core.Factory
Imports CALNENIX.Interfaces
Imports CALNENIX.Shared
Imports System.Collections.Specialized
Imports CALNENIX.Common.Data
Imports System.Data.OleDb
Imports System.Configuration
Imports CALNENIX.Configuration
Imports System.Data.SqlClient
Imports CALNENIX.API.CommonInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Info
Imports CALNENIX.Enumerations.CreditCardInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.API.Core.SerializationSupport
Imports System.Text

Imports Milerel.DataServices.Common
Imports System.Web.Security.AntiXss
Imports CALNENIX.Enumerations

Namespace AccountingInfo
Partial Public Class ARReceipt
    Inherits Generated.AccountingInfo.ARReceipt

#Region "Member Variables"



#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Reads one order line's fulfillment status straight from ORDER_DETAIL. It returns an empty
    ''' string unless the result has exactly one table with exactly one row, so callers must treat
    ''' empty the same as any status other than S or P.
    ''' </summary>
    Private Function GetFulfillStatusCode(OrderNumber As String, OrderLineNumber As Integer) As String

        Dim strStatusCode As String = String.Empty
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine((" select FULFILL_STATUS_CODE from ORDER_DETAIL where ORDER_NO = "))
        ' The order number goes through Functions.QuoteString before it is joined into the SQL
        ' text, while the integer line number is appended as plain text.
        SQL.Append(Functions.QuoteString(OrderNumber))
        SQL.Append(" and ORDER_LINE_NO = ")
        SQL.AppendLine(OrderLineNumber.ToString())
        Dim oResults As IResultSet = Global.App.GetData(New CALNENIX.DataAccess.SimpleRequest("FULFILL_STATUS_CODE", SQL.ToString(), Nothing))
        Dim ds As DataSet = oResults.Unpack

        If Not ds Is Nothing AndAlso ds.Tables.Count = 1 _
                  AndAlso ds.Tables(0).Rows.Count = 1 Then
            strStatusCode = ds.Tables(0).Rows(0)("FULFILL_STATUS_CODE")
        End If

        Return strStatusCode

    End Function

    ''' <summary>
    ''' Recomputes the deposit/deferred split from zero, but only for credit-card receipts that are
    ''' neither pre-settled nor manually authorized. Each transaction adds either to the deferred
    ''' amounts and deferred tax, and is retyped to 9, or only to the deposit tax.
    ''' </summary>
    Private Sub ResetDeferredAmountAndTransctionTypes()

        If CreditCardFlag AndAlso Not IsPreSettled AndAlso Not CCManualAuthFlag Then

            Dim strFulfillStatusCode As String = String.Empty

            BaseDeferredAmount = 0
            ActualDeferredAmount = 0

            TotalDepositTax = 0
            TotalDeferredTax = 0

            ' The fulfillment status is looked up only for INV lines of type 1 with a nonzero
            ' amount. All other transactions keep an empty status, so they go through the
            ' inventoried/digital pre-order test below.
            For Each tran As CALNENIX.API.AccountingInfo.IARTransaction In Transactions

                'Updated to get deferred amount for digital pre-order items.
                If Math.Abs(tran.ActualAmount) > 0 AndAlso StringsEqual(tran.Subsystem, "INV") _
                         AndAlso StringsEqual(tran.TransactionTypeCodeString, "1") Then
                    ' A status already cached on the transaction avoids a database round trip per
                    ' line.
                    If String.IsNullOrEmpty(tran.OrderLineFulfillStatusCode) Then
                        strFulfillStatusCode = GetFulfillStatusCode(tran.OrderNumber, tran.OrderLineNumber)
                    Else
                        strFulfillStatusCode = tran.OrderLineFulfillStatusCode
                    End If
                End If

                ' Lines with status S or P never count as deferred; their tax always goes to the
                ' deposit total.
                If Not StringsEqual(strFulfillStatusCode, "S") _
                AndAlso Not StringsEqual(strFulfillStatusCode, "P") Then
                    If InventoriedDetailExists(tran.ProductId) OrElse ProductIsDigitalPreOrder(tran) Then
                        BaseDeferredAmount += Math.Abs(tran.BaseAmount)
                        ActualDeferredAmount += Math.Abs(tran.PaymentAmount)

                        ' Tax counts only when something is still due. If the due amount covers
                        ' the whole line, tax is on the full payment. Otherwise the due amount is
                        ' converted from the transaction rate to the payment rate. For example,
                        ' due 50, actual 100, Xrate 1.25, PaymentXrate 1 and TaxRatio 0.1 give
                        ' 50/1.25*1*0.1 = 4.
                        If tran.DueAmount > 0 Then
                            If tran.DueAmount >= Math.Abs(tran.ActualAmount) Then
                                TotalDeferredTax += Math.Abs(tran.PaymentAmount) * tran.TaxRatio
                            Else
                                TotalDeferredTax += ((tran.DueAmount / tran.Xrate) * tran.PaymentXrate) * tran.TaxRatio
                            End If
                        End If

                        ' Once a line is retyped to 9, it no longer matches the type-1 status
                        ' lookup on a later run, so it is judged with an empty status.
                        tran.TransactionTypeCode = tran.TransactionTypeCode.List("9").ToCodeObject
                    Else
                        If tran.DueAmount > 0 Then
                            If tran.DueAmount >= Math.Abs(tran.ActualAmount) Then
                                TotalDepositTax += Math.Abs(tran.PaymentAmount) * tran.TaxRatio
                            Else
                                TotalDepositTax += ((tran.DueAmount / tran.Xrate) * tran.PaymentXrate) * tran.TaxRatio
                            End If
                        End If
                    End If
                Else
                    If tran.DueAmount > 0 Then
                        If tran.DueAmount >= Math.Abs(tran.ActualAmount) Then
                            TotalDepositTax += Math.Abs(tran.PaymentAmount) * tran.TaxRatio
                        Else
                            TotalDepositTax += ((tran.DueAmount / tran.Xrate) * tran.PaymentXrate) * tran.TaxRatio
                        End If
                    End If
                End If

                'Resets the stauts
                strFulfillStatusCode = String.Empty

            Next

            ' Deposit amounts are written only when there are no validation errors. For example, a
            ' BaseAmount of 200 with a BaseDeferredAmount of 80 gives a BaseDepositAmount of 120,
            ' rounded in the organization currency, while actual amounts and taxes are rounded in
            ' the receipt currency.
            If ValidationIssues.ErrorCount = 0 Then
                Me.BaseDepositAmount = (Me.BaseAmount - Me.BaseDeferredAmount).Round(Me.BaseCurrency)
                Me.ActualDepositAmount = (Me.ActualAmount - Me.ActualDeferredAmount).Round(Me.CurrencyCode)

                Me.TotalDepositTax = Me.TotalDepositTax.Round(Me.CurrencyCode)
                Me.TotalDeferredTax = Me.TotalDeferredTax.Round(Me.CurrencyCode)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores the gateway auth code and marks the receipt status A, but only when the message
    ''' matches "Approved". Any other message leaves the auth code, status and date unchanged.
    ''' </summary>
    Private Sub SetCreditCardAuthCode(ByVal authcode As String, ByVal message As String)
        ' This setting of Auth code should only ever be done if the auth was approved!
        If Utilities.StringsEqual(message, "Approved") Then
            If CanWrite("CCAuthorization") Then
                Me.CCAuthorization = authcode

            Else
                ' The read-only flag is lifted just for this write and then restored, so the field
                ' stays locked for users afterwards.
                MyBase.ReadOnly("CCAuthorization") = False
                Me.CCAuthorization = authcode
                MyBase.ReadOnly("CCAuthorization") = True
            End If
            Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("A").ToCodeObject
            ' The ReceiptStatusCode setter has just stamped only the date, so this line replaces
            ' it with the full server date and time.
            Me.ReceiptStatusDate = Global.App.ServerDateTime

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the change-to-card-of-record validation issue exists, has been
    ''' answered, and the selected response equals the AddNewText standard response. Every other
    ''' case returns False.
    ''' </summary>
    Private Function CanChangeReceiptTypeToCreditCardOfRecord() As Boolean
        CanChangeReceiptTypeToCreditCardOfRecord = False

        Dim IssueKey As String = ChangeReceiptTypeToCreditCardOfRecordIssue.GetKey(Me)
        If ValidationIssues.Contains(IssueKey) AndAlso ValidationIssues(IssueKey).Responded Then
            CanChangeReceiptTypeToCreditCardOfRecord = _
                (ValidationIssues(IssueKey).Responses.SelectedResponse.Value = _
                ValidationIssues(IssueKey).Responses(StandardResponseEnum.AddNewText).Value)
        End If
    End Function

    Private Function GetOrderBalance(ByVal PropertyName As String) As Decimal

        Dim decOrderBalance As Decimal

        Return decOrderBalance

    End Function

    ''' <summary>
    ''' The organization's currency, taken from the cached organization data for the current
    ''' business context; it serves as the base for rates and currency preferences.
    ''' </summary>
    Private ReadOnly Property BaseCurrency() As String
        Get
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
        End Get
    End Property

    ''' <summary>
    ''' The rate date is the batch date of the financial batch open for this org and org unit, or
    ''' else today's server date. The rate is looked up from the base currency to the given
    ''' currency.
    ''' </summary>
    Private Function GetExchangeRate(ByVal Currency As String) As IApplicationExchangeRate
        Dim dtRateDate As DateTime

        If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
            dtRateDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
        Else
            dtRateDate = Global.App.ServerDateTime.Date
        End If

        Return CachedApplicationData.ApplicationDataCache.ExchangeRate(BaseCurrency, Currency, dtRateDate)
    End Function

    ''' <summary>
    ''' Turns any Nothing argument into an empty string in place through ByRef, so callers can
    ''' compare or measure the values without null checks.
    ''' </summary>
    Private Sub ResetAuthorizationValues(ByRef message As String, ByRef authCode As String, ByRef authReference As String)
        If message Is Nothing Then
            message = String.Empty
        End If
        If authCode Is Nothing Then
            authCode = String.Empty
        End If
        If authReference Is Nothing Then
            authReference = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Works only for the CYBERSOURCE handler with a payor set. With no matching stored profile, it
    ''' asks the gateway to create one, seeding the auth reference with PNReference. With a matching
    ''' profile that IsCreditCardProfileChanged reports as changed, it sends an update with the
    ''' current card fields. An empty card type aborts before any gateway call.
    ''' </summary>
    Private Sub CreateCustomerProfile(ByVal PNReference As String)
        Dim strCurrencyCode As String
        Dim strCCType As String
        Dim oProfile As ICustomerCreditCardProfile = GetCustomerCreditCardProfile()

        strCCType = String.Empty
        Dim strProfileMessage As String = String.Empty
        strCurrencyCode = String.Empty

        ' strCurrencyCode is cleared just above, so the organization's currency is always used
        ' here.
        If String.IsNullOrEmpty(strCurrencyCode) Then
            strCurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrganizationId).CurrencyCodeString
        End If

        If BatchDetailInfo.PaymentHandlerString = "CYBERSOURCE" AndAlso PayorCustomer IsNot Nothing Then
            If oProfile Is Nothing Then
                strCCType = AccountingCommon.GetCreditCardType(CCReferenceDecrypted, "CYBERSOURCE", ReceiptTypeInfo.CreditCardTypeCodeString)
                If String.IsNullOrWhiteSpace(strCCType) Then
                    Return
                End If

                ' _AuthReference and _AuthCode are class fields, so the gateway's ByRef results
                ' overwrite whatever earlier authorization left there.
                _AuthReference = PNReference
                _AuthCode = String.Empty
                CreditCardInterface.Authorize(RequestType.CreateProfile, Me, False, BatchDetailInfo.PaymentHandlerString, BatchDetailInfo.MerchantId, Application, _AuthCode, _AuthReference, strCCType)

                If StringsEqual(strCCType, "Approved") AndAlso String.IsNullOrEmpty(_AuthReference) Then
                    Return
                End If
            ElseIf oProfile IsNot Nothing AndAlso IsCreditCardProfileChanged() Then
                strCCType = AccountingCommon.GetCreditCardType(CCReferenceDecrypted, "CYBERSOURCE", ReceiptTypeInfo.CreditCardTypeCodeString)
                If String.IsNullOrWhiteSpace(strCCType) Then
                    Return
                End If

                CreditCardInterface.CustomerProfile(RequestType.UpdateProfile, OrganizationId, OrganizationUnitId, PayorCustomer.MasterCustomerId, PayorCustomer.SubCustomerId, _
                    CCReference, CCExpirationDate, Cvv2Number, strCCType, CCName, CCAddress1, CCCity, CCState, CCPostalCode, CCCountryCode, CCStartDate, CCIssuerNumber, _
                    oProfile.ProfileReference, strCurrencyCode, oProfile.PaymentHandlerString, oProfile.MerchantId, Application, _AuthCode, _AuthReference, strProfileMessage, _
                    oProfile.CustomerCreditCardProfileId)

                ' An Approved update with a reference ends here. A non-Approved message falls back
                ' to creating a new profile. No message at all only sets a local message string.
                If Not String.IsNullOrEmpty(strProfileMessage) AndAlso strProfileMessage = "Approved" AndAlso Not String.IsNullOrEmpty(_AuthReference) Then
                    strProfileMessage = String.Empty
                ElseIf Not String.IsNullOrEmpty(strProfileMessage) AndAlso strProfileMessage <> "Approved" Then
                    CreditCardInterface.Authorize(RequestType.CreateProfile, Me, False, BatchDetailInfo.PaymentHandlerString, BatchDetailInfo.MerchantId, Application, _AuthCode, _AuthReference, strCCType)
                Else
                    strProfileMessage = "Could not update Credit Card Profile"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no payor profile matches the current handler, vendor, card reference and
    ''' expiration date (plus profile ID when multiple profiles are allowed). It also returns True
    ''' when there is no payor or the payor has no profiles. The expiration date is the only filter
    ''' not used by GetCustomerCreditCardProfile, so a stored profile with a different expiry counts
    ''' as changed.
    ''' </summary>
    Private Function IsCreditCardProfileChanged() As Boolean
        Dim oProfile As ICustomerCreditCardProfile = Nothing

        If PayorCustomer IsNot Nothing AndAlso PayorCustomer.CustomerCreditCardProfiles.Count > 0 Then
            Dim Params As New ListDictionary
            With Params
                .Add("MasterCustomerId", PayorCustomer.MasterCustomerId)
                .Add("SubCustomerId", PayorCustomer.SubCustomerId)
                .Add("PaymentHandler", BatchDetailInfo.PaymentHandlerString)
                .Add("MerchantId", BatchDetailInfo.Vendor)
                .Add("CCReference", CCReference)
                .Add("CCExpirationDate", CCExpirationDate)
                If Global.App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles Then
                    .Add("CustomerCreditCardProfileId", CustomerCreditCardProfileId)
                End If
            End With
            oProfile = CType(PayorCustomer.CustomerCreditCardProfiles.FindObject(Params), ICustomerCreditCardProfile)
        End If

        Return oProfile Is Nothing
    End Function

    ''' <summary>
    ''' Looks up a payor profile by customer IDs and profile ID alone, ignoring handler, vendor and
    ''' card number. It returns Nothing when there is no payor or no profiles.
    ''' </summary>
    Private Function GetCustomerCreditCardProfile(ByVal CustomerCreditCardProfileId As Long) As ICustomerCreditCardProfile
        Dim oProfile As ICustomerCreditCardProfile = Nothing

        If PayorCustomer IsNot Nothing AndAlso PayorCustomer.CustomerCreditCardProfiles.Count > 0 Then
            Dim Params As New ListDictionary
            With Params
                .Add("MasterCustomerId", PayorCustomer.MasterCustomerId)
                .Add("SubCustomerId", PayorCustomer.SubCustomerId)
                .Add("CustomerCreditCardProfileId", CustomerCreditCardProfileId)
            End With
            oProfile = CType(PayorCustomer.CustomerCreditCardProfiles.FindObject(Params), ICustomerCreditCardProfile)
        End If

        Return oProfile
    End Function

    ''' <summary>
    ''' Finds the payor's profile for this batch's handler and vendor and the current card
    ''' reference. It is used by CreateCustomerProfile to choose between create and update.
    ''' </summary>
    Private Function GetCustomerCreditCardProfile() As ICustomerCreditCardProfile
        Dim oProfile As ICustomerCreditCardProfile = Nothing

        If PayorCustomer IsNot Nothing AndAlso PayorCustomer.CustomerCreditCardProfiles.Count > 0 Then
            Dim Params As New ListDictionary
            With Params
                .Add("MasterCustomerId", PayorCustomer.MasterCustomerId)
                .Add("SubCustomerId", PayorCustomer.SubCustomerId)
                .Add("PaymentHandler", BatchDetailInfo.PaymentHandlerString)
                .Add("MerchantId", BatchDetailInfo.Vendor)
                .Add("CCReference", CCReference)
                If Global.App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles Then
                    .Add("CustomerCreditCardProfileId", CustomerCreditCardProfileId)
                End If
            End With
            oProfile = CType(PayorCustomer.CustomerCreditCardProfiles.FindObject(Params), ICustomerCreditCardProfile)
        End If

        Return oProfile
    End Function

    ''' <summary>
    ''' First looks for a card whose receipt type equals a batch detail's receipt type, then falls
    ''' back to matching only the credit-card type. The result is empty when there is no payor or no
    ''' card qualifies.
    ''' </summary>
    Private Function GetPayorCreditCardOfRecordReceiptType() As String
        Dim strReceiptType As String = String.Empty

        If PayorCustomer IsNot Nothing Then
            strReceiptType = GetReceiptTypeOfRecord(False)
            If String.IsNullOrEmpty(strReceiptType) Then
                strReceiptType = GetReceiptTypeOfRecord(True)
            End If
        End If

        Return strReceiptType
    End Function

    ''' <summary>
    ''' Walks the payor's cards for the current org and unit, each card's profiles (only the card's
    ''' own profile when multiple profiles are allowed), and the batch details with the same handler
    ''' and vendor. Each Exit For leaves only the batch-detail loop, so later profiles and cards are
    ''' still checked and a later match overwrites the result.
    ''' </summary>
    Private Function GetReceiptTypeOfRecord(ByVal MatchCreditCardType As Boolean) As String
        Dim strValidPeriod As String
        Dim strReceiptType As String = String.Empty

        For Each oCard As ICustomerCreditCard In PayorCustomer.CreditCards
            Dim iValidDays As Integer
            If oCard.OrganizationId = Me.BusinessContext.OrgId AndAlso oCard.OrganizationUnitId = Me.BusinessContext.OrgUnitId Then
                For Each oProfile As ICustomerCreditCardProfile In oCard.CustomerCreditCardProfiles
                    If Not Global.App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles OrElse oProfile.CustomerCreditCardProfileId = oCard.CustomerCreditCardProfileId Then
                        For Each oDetail As API.AccountingInfo.IARBatchDetail In BatchInfo.Details
                            If StringsEqual(oProfile.PaymentHandlerString, oDetail.PaymentHandlerString) AndAlso StringsEqual(oProfile.MerchantId, oDetail.Vendor) Then
                                If (Not MatchCreditCardType AndAlso StringsEqual(oCard.ReceiptTypeCodeString, oDetail.ReceiptTypeCodeString)) _
                                    OrElse (MatchCreditCardType AndAlso StringsEqual(oCard.ReceiptTypeInfo.CreditCardTypeCodeString, oDetail.ReceiptTypeInfo.CreditCardTypeCodeString)) Then

                                    ' "ALWAYS" skips both age and expiry checks. A non-numeric
                                    ' value means one day. For example, with "30", a profile
                                    ' created 31 days ago fails the age test and is passed over.
                                    strValidPeriod = [Global].InterfaceParameters.GetParamValue(oProfile.PaymentHandlerString, "CREDIT_CARD_PROFILE_VALID_PERIOD")
                                    If strValidPeriod <> "ALWAYS" Then
                                        If Not Integer.TryParse(strValidPeriod, iValidDays) Then
                                            iValidDays = 1
                                        End If
                                        If oProfile.ProfileDate.AddDays(iValidDays) < Global.App.ServerDateTime Then
                                            Exit For
                                        End If
                                        If oProfile.IsCardExpired Then
                                            Exit For
                                        End If
                                    End If

                                    strReceiptType = oDetail.ReceiptTypeCodeString
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next

        Return strReceiptType
    End Function

    ''' <summary>
    ''' CCStartDate and CCIssuerNumber are editable only when the receipt type is flagged as a
    ''' Switch or Solo card. They are locked when there is no receipt type info.
    ''' </summary>
    Private Sub SetSwitchSoloProperties()
        Dim blnEnable As Boolean = Me.ReceiptTypeInfo IsNot Nothing AndAlso Me.ReceiptTypeInfo.SwitchOrSoloCardFlag

        MyBase.ReadOnly("CCStartDate") = Not blnEnable
        MyBase.ReadOnly("CCIssuerNumber") = Not blnEnable
    End Sub

    ''' <summary>
    ''' Returns True as soon as any FND transaction's product is a fund-raising product that allows
    ''' recurring gifts.
    ''' </summary>
    Private Function IsPaymentTowardsRecurringGift() As Boolean
        For Each tran As IARTransaction In Transactions
            With tran
                If .Subsystem = "FND" AndAlso .ProductInfo IsNot Nothing _
                    AndAlso .ProductInfo.FundRaisingProduct IsNot Nothing _
                    AndAlso .ProductInfo.FundRaisingProduct.AllowRecurringGiftFlag Then
                    Return True
                End If
            End With
        Next

        Return False
    End Function

    ''' <summary>
    ''' Signed payments are summed first and only the total is made absolute. For example,
    ''' ActualAmount 100 with payments 60 and 50 gives 110 and returns True, while payments 80 and
    ''' -30 give 50 and return False.
    ''' </summary>
    Private Function IsNegativeReceiptAmountExists() As Boolean
        Dim blnNegative As Boolean
        Dim decTotalPayment As Decimal
        Dim tran As IARTransaction

        For Each tran In Transactions
            decTotalPayment += tran.PaymentAmount
        Next

        blnNegative = ActualAmount < Math.Abs(decTotalPayment)
        Return blnNegative
    End Function

    ''' <summary>
    ''' Verification is requested only when the batch detail has a handler and merchant and "PRE
    ''' VALIDATE CREDIT CARD" is exactly "Y". It then returns True if either IGNORE_CVV or
    ''' IGNORE_AVS is exactly "N", so a missing value or any other value counts as ignoring that
    ''' check.
    ''' </summary>
    Private Function PerformCardVerificationBeforeAuthorize() As Boolean
        If BatchDetailInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(BatchDetailInfo.PaymentHandlerString) _
            AndAlso Not String.IsNullOrEmpty(BatchDetailInfo.MerchantId) Then

            Dim strPreValidate As String = [Global].InterfaceParameters.GetParamDetailValue(BatchDetailInfo.PaymentHandlerString, BatchDetailInfo.MerchantId, "PRE VALIDATE CREDIT CARD")
            If Not String.IsNullOrEmpty(strPreValidate) AndAlso strPreValidate = "Y" Then
                Dim strIgnoreAvs As String
                Dim strIgnoreCvv As String = [Global].InterfaceParameters.GetParamDetailValue(BatchDetailInfo.PaymentHandlerString, BatchDetailInfo.MerchantId, "IGNORE_CVV")
                If Not String.IsNullOrEmpty(strIgnoreCvv) AndAlso strIgnoreCvv = "N" Then
                    Return True
                End If

                strIgnoreAvs = [Global].InterfaceParameters.GetParamDetailValue(BatchDetailInfo.PaymentHandlerString, BatchDetailInfo.MerchantId, "IGNORE_AVS")
                If Not String.IsNullOrEmpty(strIgnoreAvs) AndAlso strIgnoreAvs = "N" Then
                    Return True
                End If
                Return False
            End If
        End If

        Return False
    End Function

#End Region

#Region "Property Overrides"

    ''' <summary>
    ''' The setter acts only on the first assignment, from empty to non-empty; later assignments are
    ''' silently dropped. It picks the first receipt type in the code list that the batch offers in
    ''' the base currency, and otherwise uses the first batch detail's type. Either way, the
    ''' ReceiptTypeCode setter cascade then runs.
    ''' </summary>
    Public Overrides Property Batch() As String
        Get
            Return MyBase.Batch
        End Get
        Set(ByVal Value As String)
            Dim blnSetReceiptTypeFlag As Boolean = False
            If Batch.Length = 0 AndAlso Value.Length > 0 Then
                MyBase.Batch = Value
                If Not Me.BatchInfo Is Nothing Then
                    If Not Me.ReceiptTypeCodeList Is Nothing AndAlso Me.ReceiptTypeCodeList.Count > 0 Then
                        For Each code As Core.ICodeEntry In Me.ReceiptTypeCodeList
                            If IsReceiptTypeFoundForBaseCurrency(code.Code) Then
                                Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(code.Code).ToCodeObject
                                blnSetReceiptTypeFlag = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not blnSetReceiptTypeFlag Then
                        ' Item(0) assumes the batch has at least one detail.
                        Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(Me.BatchInfo.Details.Item(0).ReceiptTypeCodeString).ToCodeObject
                    End If
                End If

            End If

        End Set
    End Property


    ''' <summary>
    ''' Returns True when some batch detail pairs the given receipt type with the organization's
    ''' base currency.
    ''' </summary>
    Private Function IsReceiptTypeFoundForBaseCurrency(ByVal StrReceiptTypeCode As String) As Boolean
        IsReceiptTypeFoundForBaseCurrency = False
        If Not Me.BatchInfo Is Nothing AndAlso Me.BatchInfo.Details.Count > 0 Then
            Dim Params As New ListDictionary
            Params.Add("ReceiptTypeCode", StrReceiptTypeCode)
            Params.Add("CurrencyCode", Me.BaseCurrency)
            IsReceiptTypeFoundForBaseCurrency = Not Me.BatchInfo.Details.FindObject(Params) Is Nothing
        End If
    End Function

    ''' <summary>
    ''' Every status assignment also stamps today's date and re-locks the credit-card properties,
    ''' including assignments made inside other setters.
    ''' </summary>
    Public Overrides Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ReceiptStatusCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            MyBase.ReceiptStatusCode = Value
            Me.ReceiptStatusDate = App.ServerDateTime.Date

            SetCreditCardPropertiesReadOnly(True)
        End Set
    End Property

    ''' <summary>
    ''' The expiry month is not zero-padded, so March appears as 3.
    ''' </summary>
    Public Overrides ReadOnly Property ReceiptTypeDescription() As String
        Get

            If Me.CreditCardFlag Then
                Return String.Format("{0} (Exp: {1}/{2})", Me.ReceiptTypeCodeString, Me.CCExpirationDate.Month, Me.CCExpirationDate.Year)
            Else
                Return Me.ReceiptTypeCodeString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Changing the type clears the currency and its cached list. The currency then comes from the
    ''' batch details for this type, preferring the base currency and otherwise using the last
    ''' matching detail. For example, with details EUR then GBP and a USD base, GBP is chosen. Card
    ''' types get status A for settled batches and P otherwise, non-card types get A, and any manual
    ''' authorization is cleared.
    ''' </summary>
    Public Overrides Property ReceiptTypeCode() As Core.ICode
        Get
            Return MyBase.ReceiptTypeCode
        End Get
        Set(ByVal Value As Core.ICode)

            If MyBase.ReceiptTypeCodeString <> Value.Code Then
                ' The empty value goes through the overridden CurrencyCode setter, which records
                ' the previous currency and stops without touching rates.
                Me.CurrencyCode = ""
                Me.oCurrencyCodeList = Nothing
            End If

            MyBase.ReceiptTypeCode = Value

            If Value.Code.Length > 0 Then
                Dim sCode As String = String.Empty

                For Each objBatchDetail As API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                    If objBatchDetail.ReceiptTypeCodeString = Me.ReceiptTypeCodeString Then
                        sCode = objBatchDetail.CurrencyCodeString
                        If sCode = Me.BaseCurrency Then
                            Me.CurrencyCode = sCode
                            Exit For
                        End If
                    End If
                Next

                ' When the type did not change, the currency was not cleared, so an existing
                ' non-base currency is kept rather than replaced by sCode.
                If Me.CurrencyCode.Length = 0 Then
                    Me.CurrencyCode = sCode
                End If

                ' The condition passed is true when no batch detail uses this receipt type; the
                ' card and status handling below is then skipped.
                ReceiptTypeDoesNotBelongToBatchIssue.Assert(sCode.Length = 0, Me, Value.Code)

                If sCode.Length > 0 Then

                    If Not Me.ReceiptTypeInfo Is Nothing Then
                        If Me.ReceiptTypeInfo.CreditCardReceiptFlag Then
                            Me.CreditCardFlag = True

                            If Me.Batch.Length > 0 AndAlso Me.BatchInfo Is Nothing Then
                                'NEED THIS IF SO THAT WHEN RECEIPT AND BACH ARE DEFAULTED '
                                'CC STATUS IS UPDATED '
                                If Me.BatchInfo.CCSettledFlag Then
                                    Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("A").ToCodeObject
                                Else
                                    Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("P").ToCodeObject
                                End If
                            Else
                                If Not Me.BatchInfo Is Nothing Then
                                    If Me.BatchInfo.CCSettledFlag Then
                                        Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("A").ToCodeObject
                                    Else
                                        Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("P").ToCodeObject
                                    End If
                                End If

                            End If

                            ' The card-number length data is refreshed for card types and cleared
                            ' for others.
                            _arrCCLength = GetCCLength()

                        Else
                            Me.CreditCardFlag = False
                            Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("A").ToCodeObject
                            _arrCCLength = Nothing
                        End If
                    End If

                    ' Any manual authorization belongs to the previous type, so both the flag and
                    ' the code are reset.
                    If Me.CCManualAuthFlag Then
                        Me.CCManualAuthFlag = False
                    End If

                    If Me.CCManualAuthorizationCode.Length > 0 Then
                        Me.CCManualAuthorizationCode = String.Empty
                    End If

                End If
            End If

            'Set Receipt type to description field
            Comments = GetReceiptComments() & " - " & Me.ReceiptTypeCodeString

            ' These run after status is set, so validation, read-only state, payor data and the
            ' Switch/Solo fields reflect the new type.
            ValidateCreditCard()
            SetCreditCardPropertiesReadOnly(True)
            SetPayorInformation()
            SetSwitchSoloProperties()
            SetAutoRenewToCCFlagReadOnly()

        End Set
    End Property

    ''' <summary>
    ''' Records the previous non-empty currency before storing the new one; an empty value stops
    ''' there. With a batch, it takes Xrate from the detail matching the receipt type and currency,
    ''' and a zero Xrate raises the invalid-currency issue. On a real change with receipt details
    ''' loaded, it rebuilds details and transactions and recomputes amounts.
    ''' </summary>
    Public Overrides Property CurrencyCode() As String
        Get
            Return MyBase.CurrencyCode
        End Get
        Set(ByVal Value As String)
            Dim Curr As String = MyBase.CurrencyCode

            'Set PreviousCurrencyCode only when CurrencyCode is not default empty
            If CurrencyCode.Length > 0 Then _PreviousCurrencyCode = MyBase.CurrencyCode

            MyBase.CurrencyCode = Value
            If Value.Length > 0 Then
                ' Without a batch, the code is stored but Xrate and transactions are left as they
                ' were.
                If Me.BatchInfo Is Nothing Then Return

                Me.Xrate = 0
                For Each b As API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                    If b.ReceiptTypeCodeString = Me.ReceiptTypeCodeString AndAlso b.CurrencyCodeString = Value Then
                        Me.Xrate = b.Xrate
                        Me.XrateDate = b.XrateDate
                        Exit For
                    End If
                Next

                CurrencyNotValidForReceiptType.Assert(Me.Xrate = 0, Me)

                'need to update Transactions with new Xrate also
                If Me.Transactions.Count > 0 Then
                    ' Only type-1 transactions of this receipt on a modified receipt receive the
                    ' new payment rate and currency.
                    For Each txn As IARTransaction In Me.Transactions
                        If Me.ObjectState = Enumerations.BusinessObjectState.Modified _
                        AndAlso txn.ReceiptNumber = Me.ReceiptNumber _
                        AndAlso txn.TransactionTypeCodeString = "1" Then

                            txn.PaymentXrate = Me.Xrate
                            txn.PaymentCurrencyCode = Me.CurrencyCode

                        End If

                    Next
                End If

                ' Curr holds the value from before the assignment, so rebuilding happens only on a
                ' real change and only after receipt details were first initialized.
                If Curr <> Value AndAlso Not _IReceiptDetails Is Nothing Then
                    'Reinitialize ReceiptDetails object when the currencies are different only.
                    InitializeReceiptDetails()

                    'Set exchange rate for Transactions in Transactions SS
                    InitializeFarTxns()
                    Me.ActualDepositAmount = 0D

                    'condition added below as part of 108502 fix
                    'Some times, when user changes the Receipt type (say Purchase to Sending), When the batch/misc batch is created, The following code is expecting the same currency code to be changed to base currency.  But the previous currency code is not empty, So it is not entering into the else part.
                    'Adding the currency code condition make sure currency code is changed to old currency , if there are any amount existing for that receipt type, It is inline with the above code (condition: checks if the _strPreviousCurrencycode is not empty
                    If Me.ReceiptDetails IsNot Nothing AndAlso (_PreviousCurrencyCode.Length > 0 AndAlso Not StringsEqual(_PreviousCurrencyCode, CurrencyCode)) Then
                        ' ActualAmount is recomputed from the billed total only when a different
                        ' previous currency was recorded; otherwise the whole actual amount
                        ' becomes unapplied.
                        Me.ActualAmount = _IReceiptDetails.TotalBilledAmount.Round(CurrencyCode)
                    Else
                        'set unapplied amount 
                        Me.UnappliedAmount = Me.ActualAmount
                    End If
                    _OrderBalanceAmount = -9999
                End If

            End If

        End Set
    End Property

#End Region

End Class
End Namespace

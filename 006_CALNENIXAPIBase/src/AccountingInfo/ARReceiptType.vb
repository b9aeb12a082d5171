' Business object for an AR receipt type. It keeps the credit card, eCheck and PayPal flags
' mutually exclusive and sets the read-only and required states of the card properties to match.
' It also pushes currency, merchant and default-flag rules down into the type's GL cash accounts.
' Deletion is blocked while batch details use the type, and validation allows at most one default
' cash account and one web default. Property setters call private helpers that assign other
' overridden properties, so the setters re-enter each other. PayPal state is derived from the
' payment handler rather than stored on its own.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Generated.AccountingInfo
Imports CALNENIX.Common

Namespace AccountingInfo
    <Serializable()>
    Public Class ARReceiptType
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceiptType

#Region "New"

        ''' <summary>
        ''' Serialization constructor; the rest simply pass their arguments to the generated base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Overrides "

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Reapplies the card-related read-only and required states after the base builds the
            ' row, using the current flag values.
            EnableDisableCreditCardProperties(CreditCardReceiptFlag, eCheckReceiptFlag, PayPalReceiptFlag)
        End Sub

        ''' <summary>
        ''' Checks if the object can be deleted. While batch details use this receipt type, it prevents the
        ''' user from deleting it.
        ''' </summary>
        ''' <value> the evaluation</value>
        ''' <returns>TRUE / FALSE depending upon evaluation</returns>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim returnValue = True
                ' New objects can always be deleted; saved ones are checked against batch details.
                If Not IsNewObjectFlag Then
                    Dim batchDetails As IARBatchDetails = Nothing
                    batchDetails = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARBatchDetails"), IARBatchDetails)
                    With batchDetails
                        .Filter.Add("OrganizationId", OrganizationId)
                        .Filter.Add("OrganizationUnitId", OrganizationUnitId)
                        .Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
                        ' Only primary keys are loaded, since only the count of batch details
                        ' matters.
                        .FillMode = CALNENIX.Enumerations.CollectionFillModeEnum.WithOnlyPrimaryKeyOfMainObject
                        .Fill(True)
                        If .Count > 0 Then
                            returnValue = False
                            ' The issue is raised whenever a batch detail uses this code. If the
                            ' user has already responded to it, it is withdrawn again, yet
                            ' CanDelete still returns False.
                            CannotDeleteReceiptTypeIssue.Assert(True, Me)
                            If Me.ValidationIssues.IndexOf(CannotDeleteReceiptTypeIssue.GetKey(Me)) > -1 AndAlso
                            Me.ValidationIssues(CannotDeleteReceiptTypeIssue.GetKey(Me)).Responded Then
                                CannotDeleteReceiptTypeIssue.Assert(False, Me)
                            End If
                        End If
                    End With
                End If
                Return returnValue
            End Get
        End Property

        ''' <summary>
        ''' Override OnFillComplete(), so that the credit card properties get their read-only and required
        ''' states once the object is filled.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            ' Muted before the base fill completes, so the state changes made during the fill and
            ' by EnableDisableCreditCardProperties raise no notifications.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            EnableDisableCreditCardProperties(CreditCardReceiptFlag, eCheckReceiptFlag, PayPalReceiptFlag)
            DisableNotifyPropertyChange = False
        End Sub

        ''' <summary>
        ''' Validates the object
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            ValidateDefaultFlags()

            ' When adding new RR, by default populate the web description with the regular description.
            If WebDescription.Length = 0 Then
                WebDescription = Description
            End If
        End Sub

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Checks whether a credit card number has the correct length, as well as the correct start digits
        ''' </summary>
        ''' <param name="CreditCardNumber">A VISA/Mastercard number</param>
        ''' <returns>Boolean indicating whether the credit card number meets the card type requirements</returns>
        Public Overrides Function IsCreditCardNumberValidForReceiptType(ByVal CreditCardNumber As String) As Boolean
            ' Returns False for a type that is not credit card, and for an empty or non-numeric
            ' number. Dashes, spaces and underscores are removed before the numeric, length,
            ' start-digit and check-digit test.
            If Not CreditCardReceiptFlag OrElse String.IsNullOrEmpty(CreditCardNumber) OrElse Not Functions.IsNumeric(Regex.Replace(CreditCardNumber, "[- _]", String.Empty)) OrElse Not CType(Me.Container, IARReceiptTypes).CCProcessingInterface.IsCreditCardNumberValid(Regex.Replace(CreditCardNumber, "[- _]", String.Empty), CCLength, CCStartDigits, ValidateCheckDigitFlag) Then
                Return False
            End If
            ' Reached only when the container's card processing interface has accepted the
            ' stripped number against CCLength, CCStartDigits and ValidateCheckDigitFlag. The
            ' object must belong to an IARReceiptTypes container for that cast to succeed.
            Return True
        End Function

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Set the default properties of CC flags
        ''' </summary>
        Public Overrides Property CreditCardReceiptFlag As Boolean
            Get
                Return MyBase.CreditCardReceiptFlag
            End Get
            Set(ByVal Value As Boolean)
                If Not Value Then
                    ' Turning card off wipes length, start digits, handler, check-digit flag and
                    ' card type before the base value changes. The handler and card type
                    ' assignments run through their own overridden setters.
                    ClearCreditCardProperties()
                End If
                EnableDisableCreditCardProperties(Value, eCheckReceiptFlag, PayPalReceiptFlag)

                ' Cash accounts get the card-style currency and merchant settings whenever any of
                ' the three payment flags is on.
                EnableDisableCreditCardPropertiesOfCashAccounts(If((Value OrElse eCheckReceiptFlag OrElse PayPalReceiptFlag), True, False))

                MyBase.CreditCardReceiptFlag = Value

                ' Turning card on switches the other two flags off through their setters, which
                ' re-enter the helpers above.
                If Value AndAlso (eCheckReceiptFlag OrElse PayPalReceiptFlag) Then
                    eCheckReceiptFlag = False
                    PayPalReceiptFlag = False
                End If
            End Set
        End Property

        Public Overrides Property eCheckReceiptFlag As Boolean
            Get
                Return MyBase.eCheckReceiptFlag
            End Get
            Set(value As Boolean)
                If Not value Then
                    ' Turning eCheck off clears the payment handler.
                    PaymentHandler = New Code()
                End If
                MyBase.eCheckReceiptFlag = value
                EnableDisableCreditCardProperties(CreditCardReceiptFlag, value, PayPalReceiptFlag)

                EnableDisableCreditCardPropertiesOfCashAccounts(If((CreditCardReceiptFlag OrElse value OrElse PayPalReceiptFlag), True, False))

                If value AndAlso (CreditCardReceiptFlag OrElse PayPalReceiptFlag) Then
                    CreditCardReceiptFlag = False
                    PayPalReceiptFlag = False
                ElseIf value AndAlso GLCashAccounts IsNot Nothing Then
                    ' When eCheck is turned on by itself, every cash account's currency is forced
                    ' to the USD entry of its own currency list.
                    For Each glCashAcct As IGLCashAccount In GLCashAccounts
                        glCashAcct.CurrencyCode = glCashAcct.CurrencyCode.List.Item("USD").ToCodeObject
                    Next
                End If
            End Set
        End Property

        Public Overrides Property PayPalReceiptFlag As Boolean
            Get
                ' Not stored separately: the flag reads True exactly when the payment handler is
                ' the PayPal processor code.
                Return PaymentHandlerString = CreditProcessorCodeStrings.PayPal
            End Get
            Set(value As Boolean)
                If value Then
                    If CreditCardReceiptFlag Then
                        CreditCardReceiptFlag = False
                    End If
                    If Not eCheckReceiptFlag Then
                        ' Do nothing
                    Else
                        eCheckReceiptFlag = False
                    End If
                Else
                    ' When PayPal is turned off, the handler is unlocked and then cleared. Because
                    ' the getter reads the handler, this is what makes the flag read False
                    ' afterward.
                    [ReadOnly](PropertyName.PaymentHandler) = False
                    PaymentHandler = New Code()
                End If
                MyBase.PayPalReceiptFlag = value
                EnableDisableCreditCardProperties(CreditCardReceiptFlag, eCheckReceiptFlag, value)

                EnableDisableCreditCardPropertiesOfCashAccounts(If((CreditCardReceiptFlag OrElse eCheckReceiptFlag OrElse value), True, False))

                ' Repeats the exclusivity step after the base value and the property states have
                ' been set.
                If value AndAlso (CreditCardReceiptFlag OrElse eCheckReceiptFlag) Then
                    CreditCardReceiptFlag = False
                    eCheckReceiptFlag = False
                End If
            End Set
        End Property

        Public Overrides Property Availability As ICode
            Get
                Return MyBase.Availability
            End Get
            Set(ByVal value As ICode)
                Dim availabilityCode As String = String.Empty
                If value IsNot Nothing AndAlso value.Code IsNot Nothing Then
                    availabilityCode = value.Code
                End If
                ' Nothing, or a code object without a code, passes an empty string. The cash
                ' account default flags are adjusted before the base availability changes.
                EnableDisableDefualtFlagsOfCashAccounts(availabilityCode)
                MyBase.Availability = value
            End Set
        End Property

        Public Overrides Property Description As String
            Get
                Return MyBase.Description
            End Get
            Set(ByVal value As String)
                MyBase.Description = value ' just set the property as nothing changes in web description

                'If not populated before by any means, copy value in description automatically on web description
                If WebDescription.Length = 0 Then
                    ' Only an empty web description is filled, so the first description is copied
                    ' over, and later edits leave a web description that already has content
                    ' alone.
                    WebDescription = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property SwitchOrSoloCardFlag As Boolean
            Get
                ' Both descriptions are uppercased before the substring test, so the Switch or
                ' Solo code can appear anywhere in either text.
                If Description.ToUpper.Contains(CreditCardTypeCodeStrings.Switch) OrElse _
                   WebDescription.ToUpper.Contains(CreditCardTypeCodeStrings.Switch) OrElse _
                   Description.ToUpper.Contains(CreditCardTypeCodeStrings.Solo) OrElse _
                   WebDescription.ToUpper.Contains(CreditCardTypeCodeStrings.Solo) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Set the default properties based on the selected credit card type
        ''' </summary>
        Public Overrides Property CreditCardTypeCode As ICode
            Get
                Return MyBase.CreditCardTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CreditCardTypeCode = value
                ' Any change of card type reloads the length, start-digit and check-digit
                ' defaults.
                SetCreditCardTypeDefaults()
            End Set
        End Property

        ''' <summary>
        ''' Set the merchant if present
        ''' </summary>
        Public Overrides Property PaymentHandler As ICode
            Get
                Return MyBase.PaymentHandler
            End Get
            Set(ByVal value As ICode)
                ' Captured before the base assignment, because the PayPal getter reads the
                ' handler. Only a switch into PayPal sets the flag, which then turns off the card
                ' and eCheck flags.
                Dim bWasPayPal = PayPalReceiptFlag
                MyBase.PaymentHandler = value
                If PaymentHandlerString = CreditProcessorCodeStrings.PayPal AndAlso Not bWasPayPal Then
                    PayPalReceiptFlag = True
                End If

                ' Every change of handler re-derives the cash accounts' merchant id.
                SetMerchant()
            End Set
        End Property

        ''' <summary>
        ''' Active flag can be set to false only if default for new batch is also false
        ''' </summary>
        Public Overrides Property ActiveFlag As Boolean
            Get
                Return MyBase.ActiveFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.ActiveFlag = value
                If value = False Then
                    ' Deactivating also clears DefaultForNewBatchFlag on the base, bypassing any
                    ' override of that property.
                    MyBase.DefaultForNewBatchFlag = value
                End If
            End Set
        End Property

#End Region

#Region "Private functions and subroutines"

        ''' <summary>
        ''' Length, start digits, check digit and card type can be edited only for card types. The
        ''' handler can be edited for card or eCheck types, and is required for any of the three.
        ''' For example, PayPal alone leaves the handler read-only but required.
        ''' </summary>
        Private Sub EnableDisableCreditCardProperties(ByVal IsCreditCardReceipt As Boolean, ByVal IsECheckReceipt As Boolean, ByVal IsPayPalReceipt As Boolean)
            [ReadOnly](PropertyName.CCLength) = Not IsCreditCardReceipt
            [ReadOnly](PropertyName.CCStartDigits) = Not IsCreditCardReceipt
            [ReadOnly](PropertyName.PaymentHandler) = Not (IsCreditCardReceipt OrElse IsECheckReceipt)
            [ReadOnly](PropertyName.ValidateCheckDigitFlag) = Not IsCreditCardReceipt
            [ReadOnly](PropertyName.CreditCardTypeCode) = Not IsCreditCardReceipt

            Required(PropertyName.CCStartDigits) = IsCreditCardReceipt
            Required(PropertyName.PaymentHandler) = IsCreditCardReceipt OrElse IsECheckReceipt OrElse IsPayPalReceipt
            Required(PropertyName.CreditCardTypeCode) = IsCreditCardReceipt

            ' Defaults are applied only to dirty objects, so a freshly filled object keeps its
            ' stored handler.
            If IsDirty Then
                ' A card type with no handler takes the only handler in the list when the list has
                ' exactly one entry.
                If IsCreditCardReceipt AndAlso
                PaymentHandlerString.Length = 0 AndAlso
               PaymentHandler.List.Count = 1 Then
                    PaymentHandler = PaymentHandler.List.Item(0).ToCodeObject
                End If
                'Setting default and readonly for PayPal payment handler
                If IsDirty AndAlso Not PaymentHandlerString = CreditProcessorCodeStrings.PayPal Then
                    ' The handler is unlocked, set to PayPal and locked again. Its setter then
                    ' sees PayPal, sets the PayPal flag and re-enters this method, where this
                    ' block is skipped because the handler is already PayPal.
                    If IsPayPalReceipt AndAlso PaymentHandler.List.Contains(CreditProcessorCodeStrings.PayPal) Then
                        [ReadOnly](PropertyName.PaymentHandler) = False
                        PaymentHandler = PaymentHandler.List.Item(CreditProcessorCodeStrings.PayPal).ToCodeObject
                        [ReadOnly](PropertyName.PaymentHandler) = True
                    End If
                End If
            End If
        End Sub

        Private Sub EnableDisableCreditCardPropertiesOfCashAccounts(ByVal IsCreditCardOReCheckReceipt As Boolean)
            Dim MerchantId As String = String.Empty
            ' The merchant id comes from the sole merchant's InterfaceExt only when a payment flag
            ' is on, a handler is set and exactly one merchant exists. Otherwise it stays empty.
            If IsCreditCardOReCheckReceipt AndAlso PaymentHandlerString.Length > 0 AndAlso Merchants.Count = 1 Then
                MerchantId = Merchants.Item(0).InterfaceExt
            End If
            For Each glCashAcct As IGLCashAccount In GLCashAccounts
                If IsCreditCardOReCheckReceipt Then
                    glCashAcct.ReadOnly(PropertyName.MerchantId) = False
                    ' With a payment flag on, each account gets the organization's currency from
                    ' the cached application data. With all flags off, the currency is cleared and
                    ' the merchant id is locked.
                    glCashAcct.CurrencyCode = glCashAcct.CurrencyCode.List(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString).ToCodeObject
                    glCashAcct.MerchantId = MerchantId
                Else
                    glCashAcct.CurrencyCode = New Code()
                    glCashAcct.MerchantId = MerchantId
                    glCashAcct.ReadOnly(PropertyName.MerchantId) = True
                End If
                ' The currency is locked only for eCheck types, which are held to USD by the
                ' eCheck setter. Currency and merchant are required whenever any payment flag is
                ' on.
                glCashAcct.ReadOnly(PropertyName.CurrencyCode) = eCheckReceiptFlag
                glCashAcct.Required(PropertyName.CurrencyCode) = IsCreditCardOReCheckReceipt
                glCashAcct.Required(PropertyName.MerchantId) = IsCreditCardOReCheckReceipt
            Next
        End Sub

        Private Sub EnableDisableDefualtFlagsOfCashAccounts(ByVal AvailabilityCode As String)
            For Each glCashAcct As IGLCashAccount In GLCashAccounts
                ' Availability NONE or WEB clears and locks the regular default flag. NONE or
                ' CALNENIX clears and locks the web default flag. So WEB leaves only the web
                ' default editable, and NONE locks both.
                If StringsEqual(AvailabilityCode, AvailabilityCodeStrings.NONE) OrElse _
                    StringsEqual(AvailabilityCode, AvailabilityCodeStrings.WEB) Then
                    If glCashAcct.DefaultFlag Then
                        glCashAcct.DefaultFlag = False
                    End If
                    glCashAcct.ReadOnly(PropertyName.DefaultFlag) = True
                Else
                    glCashAcct.ReadOnly(PropertyName.DefaultFlag) = False
                End If

                If StringsEqual(AvailabilityCode, AvailabilityCodeStrings.NONE) OrElse _
                    StringsEqual(AvailabilityCode, AvailabilityCodeStrings.CALNENIX) Then
                    If glCashAcct.DefaultForWebFlag Then
                        glCashAcct.DefaultForWebFlag = False
                    End If
                    glCashAcct.ReadOnly(PropertyName.DefaultForWebFlag) = True
                Else
                    glCashAcct.ReadOnly(PropertyName.DefaultForWebFlag) = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' The handler and card type assignments go through their overridden setters, which
        ''' re-derive the merchant and the card type defaults.
        ''' </summary>
        Private Sub ClearCreditCardProperties()

            CCLength = String.Empty
            CCStartDigits = String.Empty
            PaymentHandler = New Code()
            ValidateCheckDigitFlag = False
            CreditCardTypeCode = New Code()
        End Sub

        Private Sub SetCreditCardTypeDefaults()

            If CreditCardTypeCodeString.Length > 0 Then
                ' The card type's application code holds the defaults: Option2 is the start
                ' digits, Option3 the length, and an Option4 of "Y" turns on the check-digit flag.
                Dim cc As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(LookupNameStrings.CCP, LookupNameStrings.CreditCardType, CreditCardTypeCodeString)

                ' The three fields are written only if at least one differs, so re-selecting the
                ' same type assigns nothing.
                If cc IsNot Nothing AndAlso (Not StringsEqual(CCStartDigits, cc.Option2) OrElse _
                    Not StringsEqual(CCLength, cc.Option3) OrElse _
                    ValidateCheckDigitFlag <> (cc.Option4 = "Y")) Then

                    CCStartDigits = cc.Option2
                    CCLength = cc.Option3
                    ValidateCheckDigitFlag = cc.Option4 = "Y"
                End If
            End If
        End Sub

        ''' <summary>
        ''' Uses the same merchant id rule as the cash account helper, without checking any payment
        ''' flag.
        ''' </summary>
        Private Sub SetMerchant()
            Dim MerchantId As String = String.Empty
            If PaymentHandlerString.Length > 0 AndAlso Merchants.Count = 1 Then
                MerchantId = Merchants.Item(0).InterfaceExt
            End If
            For Each glCashAcct As IGLCashAccount In GLCashAccounts
                ' Only set merchantID if it changed - this prevents the IsDirty flag from getting set for new records.
                If Not glCashAcct.MerchantId = MerchantId Then
                    glCashAcct.MerchantId = MerchantId
                End If
            Next
        End Sub

        Private Sub ValidateDefaultFlags()
            Dim defaultCount As Integer = 0
            Dim defaultForWebCount As Integer = 0

            ' Only counted once the type has a code, since the code is passed to the issues.
            If ReceiptTypeCode.Length > 0 Then
                For Each glCashAcct As IGLCashAccount In GLCashAccounts
                    If glCashAcct.DefaultFlag Then
                        defaultCount += 1
                    End If
                    If glCashAcct.DefaultForWebFlag Then
                        defaultForWebCount += 1
                    End If
                Next
                ' For example, two accounts marked default give a count of 2 and raise the issue.
                ' A count of at most one passes False, the same form CanDelete uses to withdraw
                ' its issue.
                DefaultFlagAlreadyExistIssue.Assert(defaultCount > 1, Me, ReceiptTypeCode)
                DefaultForWebFlagAlreadyExistIssue.Assert(defaultForWebCount > 1, Me, ReceiptTypeCode)
            End If
        End Sub

#End Region
    End Class
End Namespace

' Extends the generated customer credit card record with card and billing address handling. It
' defaults and validates card and billing address fields, decides which fields are required or
' read-only, and creates or updates the stored card profile through the card processing interface.
' BuildRow, OnFillComplete and FillCompleted set defaults and editability when a record is built
' or loaded. Most overridden setters keep the owning customer marked as changed, and some also
' copy the value to the order detail view. Validate runs the field checks and, only when no errors
' remain, creates a profile for a new record or updates profiles for a loaded one. The profile
' collection and the receipt type list are loaded lazily and cached in fields; setting
' _CustomerCreditCardProfiles to Nothing forces a reload.
Imports CALNENIX.Common

Namespace CustomerInfo
    '**************************************************************************************************'
    '                              CUSTOMER CREDIT CARD CLASS              '
    ' This class provides support CRUD for Customer Credit Card Information.'
    '                                                                       '
    '**************************************************************************************************'
    <Serializable()> Public Class CustomerCreditCard : Inherits Generated.CustomerInfo.CustomerCreditCard

        ''' <summary>
        ''' Created on first use by CreditCardInterface and reused afterwards. It is typed as the
        ''' interface, but the property casts it back to the concrete class.
        ''' </summary>
        Private _CreditCardInterface As Core.ICCProcessingInterface
        ''' <summary>
        ''' Cache behind the CustomerCreditCardProfiles property. The create paths set it to Nothing
        ''' so the next read queries the profiles again and picks up a profile the processor has
        ''' just added.
        ''' </summary>
        Private _CustomerCreditCardProfiles As API.CustomerInfo.ICustomerCreditCardProfiles
        ''' <summary>
        ''' Written by CustomerProfileExists whenever a matching profile is found, whether or not
        ''' that profile is still usable. CreateCustomerProfileForMerchant passes it to the create
        ''' call and then resets it to 0.
        ''' </summary>
        Private _ExpiredProfileID As Int64 'Id of profile which is expired
        ''' <summary>
        ''' Starts at the Date default and is replaced by the profile's expiration date in
        ''' SetDataFromCustomerProfile. Validate compares against it, so an unchanged expiration
        ''' date on a loaded record is not checked against today again.
        ''' </summary>
        Private _OriginalExpirationDate As Date = #12:00:00 AM#
        ''' <summary>
        ''' Cache for ReceiptTypeCodeList. Once built it is never refreshed, even if the query
        ''' returned no rows.
        ''' </summary>
        Private _ReceiptTypeCodeList As Core.ICodeList

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region ' Constructors

#Region " Private Functions/Subs "
        ''' <summary>
        ''' Method to retrieve Updated Commands which are to be persisted.
        ''' </summary>
        ''' <returns>IRequestSet</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetCommands() As Interfaces.IRequestSet
            ' Collects the base record's own commands first, so the optional profile row update
            ' runs after them in the same request set.
            Dim reqset As New DataAccess.RequestSet
            Dim baseReqSet As Interfaces.IRequestSet
            baseReqSet = MyBase.GetCommands
            reqset.Add(baseReqSet)

            ' At most one profile update is added. Exit For stops after the first profile that has
            ' the matched payment handler, a Dirty customer and billing details that differ.
            For Each creditCardProfile As API.CustomerInfo.ICustomerCreditCardProfile In Me.CustomerCreditCardProfiles
                If creditCardProfile IsNot Nothing AndAlso Utilities.StringsEqual(creditCardProfile.PaymentHandlerString, "JETPAY", True) Then
                    ' The MakeObjectDirty calls in the setters exist so that this Dirty check can
                    ' see an edit made only to card fields.
                    If Me.Customer IsNot Nothing AndAlso Me.Customer.ObjectState = Enumerations.BusinessObjectState.Dirty Then
                        If Me.IsCCAddressModified(creditCardProfile) Then
                            ' The command targets this record's CustomerCreditCardProfileId, not
                            ' the id of the profile that triggered it in the loop.
                            reqset.Add(GetUpdateCommandForCusCreditCardProfile())
                            Exit For
                        End If
                    End If
                End If
            Next
            Return reqset
        End Function
        ''' <summary>
        ''' Builds an UPDATE of the stored profile row that copies the six billing fields from this
        ''' record. It also stamps the modifying operator alias and the server time in invariant
        ''' date format. Each value is wrapped by QuoteString before it is added as a column.
        ''' </summary>
        Private Function GetUpdateCommandForCusCreditCardProfile() As Interfaces.IRequest
            Dim req As New DataAccess.UpdateRequest
            With req
                .TableName = "CUS_CREDIT_CARD_PROFILE"
                .AddColumn("CC_NAME", Functions.QuoteString(Me.CCName))
                .AddColumn("CC_ADDRESS_1", Functions.QuoteString(Me.CCAddress1))
                .AddColumn("CC_POSTAL_CODE", Functions.QuoteString(Me.CCPostalCode))
                .AddColumn("CC_COUNTRY_CODE", Functions.QuoteString(Me.CCCountryCode))
                .AddColumn("CC_STATE", Functions.QuoteString(Me.CCState))
                .AddColumn("CC_CITY", Functions.QuoteString(Me.CCCity))
                .AddColumn("modoper", Functions.QuoteString(Me.AddModOperatorAlias))
                .AddColumn("moddate", Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime)))
                ' The row is selected by this record's profile id. If that id is 0, the condition
                ' matches no profile row.
                .AddCondition("CUS_CREDIT_CARD_PROFILE_ID=" & Functions.QuoteString(Me.CustomerCreditCardProfileId))
            End With
            Return req
        End Function

        ''' <summary>
        ''' Update commands for profile if New Data does not match original data.
        ''' </summary>
        ''' <param name="CCProfile">Credit Card Profile Input Object</param>
        ''' <returns></returns>
        Private Function IsCCAddressModified(ByVal CCProfile As API.CustomerInfo.ICustomerCreditCardProfile) As Boolean
            ' Compares name, address line, postal code, state, city and country, using plain
            ' string inequality. The expiration date is not part of this check, so an
            ' expiration-only change does not make GetCommands add the row update.
            Dim IsUpdateCommandRequired As Boolean = False
            With CCProfile
                If .CCAddress1 <> Me.CCAddress1 OrElse
                   .CCName <> Me.CCName OrElse
                       .CCPostalCode <> Me.CCPostalCode OrElse
                   .CCState <> Me.CCState OrElse
                   .CCCity <> Me.CCCity OrElse
                   .CCCountryCodeString <> Me.CCCountryCode Then
                    IsUpdateCommandRequired = True
                End If

            End With
            Return IsUpdateCommandRequired
        End Function

        ''' <summary>
        ''' Returns the first valid Customer Credit Card Profile tied to this customer's Credit Card.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private ReadOnly Property CustomerCreditCardProfile() As API.CustomerInfo.ICustomerCreditCardProfile
            Get
                ' Yields Nothing when the collection is missing or empty. Callers such as
                ' CCReference, PartialCCAccountNumber and CanUpdateProfile then fall back to empty
                ' or base values.
                If Not Me.CustomerCreditCardProfiles Is Nothing AndAlso Me.CustomerCreditCardProfiles.Count > 0 Then
                    ' If card is not expired return CCPROFILE OBJECT
                    If Not Me.CustomerCreditCardProfiles(0).IsCardExpired OrElse Not Me.IsNewObjectFlag Then
                        ' The first profile is returned unless it is expired on a new record. On a
                        ' loaded record an expired card's profile is still returned, so its data
                        ' can be shown.
                        Return Me.CustomerCreditCardProfiles.Item(0)
                    End If

                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' AIS Web Card processing interface.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private ReadOnly Property CreditCardInterface() As Core.CCProcessingInterface
            Get
                ' Lazy creation keeps the processing interface from being built until a validation
                ' or profile call needs it.
                If _CreditCardInterface Is Nothing Then
                    _CreditCardInterface = New Core.CCProcessingInterface
                End If

                Return CType(_CreditCardInterface, Core.CCProcessingInterface)
            End Get
        End Property

        ''' <summary>
        ''' Defaults Customer information if Customer is setup before assigning Credit Card.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DefaultCustomerInformation()

            ' With no customer attached, the card name and address are left empty for the user to
            ' fill in.
            If Not Me.Customer Is Nothing Then

                ' Combine the First And Last Name 
                If String.IsNullOrEmpty(Me.Customer.FirstName) Then
                    ' With no first name the name is just the last name. For example, first name
                    ' "Ann" and last name "Lee" give "Ann Lee", while an empty first name gives
                    ' "Lee".
                    Me.CCName = Me.Customer.LastName
                Else
                    Me.CCName = Me.Customer.FirstName & " " & Me.Customer.LastName
                End If

                'Populate the Address Details from Primary Billing Address
                If Not Me.Customer.PrimaryAddress Is Nothing Then
                    ' These assignments go through the overridden setters, so each one also runs
                    ' MakeObjectDirty. The country is set after city and state, and the country
                    ' setter clears city, state and postal code only when it replaces a different
                    ' non-empty country. Postal code is assigned after the country, so it is never
                    ' cleared here.
                    With Me.Customer.PrimaryAddress.Address
                        Me.CCAddress1 = .Address1
                            Me.CCCity = .City
                        Me.CCState = .State
                        Me.CCCountryCode = .CountryCodeString
                        Me.CCPostalCode = .PostalCode
                    End With
                End If
            End If

        End Sub

        ''' <summary>
        ''' Set Required Properties depending on settings.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetRequiredProperties()

            ' Sets required properties if to collect Credit Card Billing Address.
            Me.Required("CCReferenceDecrypted") = True
            ' Expiration date, card name and card number are always required. The address parts
            ' below depend on the payment handler setting and the country.
            Me.Required("CCExpirationDate") = True
            Me.Required("CCName") = True
            ' The billing address is required only when the receipt type's payment handler has
            ' BILLING_ADDRESS_REQUIRED set to "Y". With no receipt type selected, no address part
            ' is required.
            Dim addRequired = (Not Me.ReceiptTypeInfo Is Nothing AndAlso InterfaceParameters.GetParamValue(Me.ReceiptTypeInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y")
            Me.Required("CCAddress1") = (addRequired AndAlso (API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired("CCAddress1", Me.CCCountryCode)))
            Me.Required("CCCity") = (addRequired AndAlso (API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCity", Me.CCCountryCode)))
            Me.Required("CCCountryCode") = (addRequired AndAlso (API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCountryCode", Me.CCCountryCode)))
            ' Postal code and state are additionally limited to the "USA" country code here.
            ' Validate checks them for both "USA" and "CAN".
            Me.Required("CCPostalCode") = (addRequired AndAlso Utilities.StringsEqual(Me.CCCountryCode, "USA") AndAlso (API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired("CCPostalCode", Me.CCCountryCode)))
            Me.Required("CCState") = (addRequired AndAlso Utilities.StringsEqual(Me.CCCountryCode, "USA") AndAlso (API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired("CCState", Me.CCCountryCode)))

        End Sub

        ''' <summary>
        ''' Set Switch Solo Properties.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetSwitchSoloProperties()
            ' Without a receipt type, switchSolo is False, so start date and issuer number become
            ' read-only.
            Dim switchSolo As Boolean = (Not Me.ReceiptTypeInfo Is Nothing AndAlso Me.ReceiptTypeInfo.SwitchOrSoloCardFlag)
            Me.ReadOnly("CCStartDate") = Not switchSolo
            Me.ReadOnly("CCIssuerNumber") = Not switchSolo

        End Sub

        ''' <summary>
        ''' Validates the credit card checkdigit and length when it is entered.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateCreditCard()
            Dim isInvalidNumber As Boolean = False

            ' Validation runs only when a receipt type and an entered number exist. For a loaded
            ' record, CCReferenceDecrypted and CCReference both return the profile's stored
            ' reference, so they compare equal and the check is skipped. For a new record,
            ' CCReference is the masked form of the number, so the entered number is checked.
            If Not Me.ReceiptTypeInfo Is Nothing AndAlso Not String.IsNullOrEmpty(Me.CCReferenceDecrypted) Then
                If Not Utilities.StringsEqual(Me.CCReference, Me.CCReferenceDecrypted) Then
                    With Me.ReceiptTypeInfo
                        ' Uses the receipt type's expected card length, starting digits and
                        ' check-digit flag. The result is negated because the issue is raised on
                        ' an invalid number.
                        isInvalidNumber = Not Me.CreditCardInterface.IsCreditCardNumberValid(Me.CCReferenceDecrypted, .CCLength, .CCStartDigits, .ValidateCheckDigitFlag)
                    End With
                End If
            End If

            ' Asserting with False removes an earlier invalid-number issue, so correcting the
            ' number clears the error.
            API.Base.CreditCardInfo.InvalidCreditCardNumberIssue.Assert(isInvalidNumber, Me)

        End Sub

        ''' <summary>
        ''' This method will Update the customer profile for the current credit card .
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub UpdateCustomerProfile(ByVal Vendor As String)
            ' An empty Vendor updates every loaded profile, which is how Validate calls it. A
            ' vendor value limits the update to profiles whose MerchantId equals it.
            Dim errorMessage As String
            For Each cCProfile As API.CustomerInfo.ICustomerCreditCardProfile In Me.CustomerCreditCardProfiles
                If String.IsNullOrEmpty(Vendor) OrElse cCProfile.MerchantId = Vendor Then
                    errorMessage = UpdateCustomerProfile(cCProfile)
                    ' Asserting with an empty message clears the issue, so a successful profile
                    ' removes an error raised by an earlier attempt.
                    ErrorUpdatingCreditCardInformationIssue.Assert(Me, Not String.IsNullOrEmpty(errorMessage), errorMessage)
                    'If any customer Profile generates error then exit update customer profile
                    If Not String.IsNullOrEmpty(errorMessage) Then
                        Exit For
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' This method will Update the customer profile for the current credit card .
        ''' </summary>
        ''' <remarks></remarks>
        Private Function UpdateCustomerProfile(ByVal CCProfile As API.CustomerInfo.ICustomerCreditCardProfile) As String

            ' Returns an empty string when nothing needed updating or the processor approved the
            ' update; otherwise it returns the error text. The local copies of address line and
            ' postal code are used only for the change comparison. The processor call still
            ' receives the record's own CCAddress1 and CCPostalCode.
            Dim AuthorizationCode As String = String.Empty
            Dim TransactionNumber As String = String.Empty
            Dim ProfileId As Int64
            Dim Message As String = String.Empty
            Dim Currency As String = String.Empty

            Dim strCCAddressLine As String = Me.CCAddress1
            ' truncate the address line(30 digit max) to avoid error on update
            If Not String.IsNullOrEmpty(strCCAddressLine) AndAlso strCCAddressLine.Length > 30 Then
                ' A stored profile line is at most 30 characters. A 35-character address therefore
                ' compares equal when its first 30 characters match, and does not force an update.
                strCCAddressLine = strCCAddressLine.Substring(0, 30)
            End If

            Dim strCCPostalCode As String = Me.CCPostalCode
            ' to avoid error with USA zipcode lik 12345-6789

            If Not String.IsNullOrEmpty(strCCPostalCode) Then
                ' Removes every hyphen before comparing, so the same ZIP+4 value entered with a
                ' dash still matches the stored profile.
                strCCPostalCode = Me.CCPostalCode.Replace("-", String.Empty)
            End If

            With CCProfile
                Dim CardType As String

                ' A record with no profile id adopts the id of the profile being updated, so later
                ' commands and reloads point at it.
                If Me.CustomerCreditCardProfileId = 0 Then
                    Me.CustomerCreditCardProfileId = .CustomerCreditCardProfileId
                End If
                ' Update profile only if something is changed
                If .CCExpirationDate = Me.CCExpirationDate AndAlso
                        .CCName = Me.CCName AndAlso
                        .CCAddress1 = strCCAddressLine AndAlso
                        .CCCity = Me.CCCity AndAlso
                        .CCState = Me.CCState AndAlso
                        .CCPostalCode = strCCPostalCode AndAlso
                        .CCCountryCodeString = Me.CCCountryCode AndAlso
                        .CCIssuerNumber = Me.CCIssuerNumber AndAlso
                        .CCStartDate = Me.CCStartDate AndAlso
                        ((.PaymentHandlerString = "VERISIGN" AndAlso .ProfileDate.AddMonths(3) >= App.ServerDateTime) OrElse .PaymentHandlerString <> "VERISIGN") _
                        Then
                    Return Message
                Else

                    Dim Merchant As String = .MerchantId
                    ' Currency and merchant come from the first GL cash account whose Vendor
                    ' equals the profile's MerchantId. If none matches, the merchant stays the
                    ' profile's MerchantId.
                    For Each GLCash As API.GeneralLedgerInfo.IGLCashAccount In ReceiptTypeInfo.GLCashAccounts
                        If GLCash.Vendor = .MerchantId Then
                            Currency = GLCash.CurrencyCodeString
                            Merchant = GLCash.MerchantId
                            Exit For
                        End If
                    Next

                    ' With no matching GL cash account, Currency is still empty here, so the
                    ' organization's currency is used instead.
                    If String.IsNullOrEmpty(Currency) Then
                        'CALNENIX-3114: Fetch the Currency from Org if GL are not present in Receipt Type
                        Currency = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.OrganizationId).CurrencyCodeString
                    End If

                    ' Find Card Type to be passed to JetPay.
                    CardType = API.Base.AccountingInfo.AccountingCommon.GetCreditCardType(Me.CCReferenceDecrypted, .PaymentHandlerString, ReceiptTypeInfo.CreditCardTypeCodeString)
                    ' Seeds the call with the existing profile id. The update sends the profile's
                    ' stored CCReference and ProfileReference rather than the decrypted number.
                    ProfileId = .CustomerCreditCardProfileId
                    'The IAS interface does not accept DataSet parameters.  You need to pass values instead.
                    Me.CreditCardInterface.CustomerProfile(Enumerations.CreditCardInfo.RequestType.Update _
                                            , Me.OrganizationId _
                                            , Me.OrganizationUnitId _
                                            , Me.MasterCustomerId _
                                            , Me.SubCustomerId _
                                            , .CCReference _
                                            , Me.CCExpirationDate _
                                            , Me.Cvv2Number _
                                            , CardType _
                                            , Me.CCName _
                                            , Me.CCAddress1 _
                                            , Me.CCCity _
                                            , Me.CCState _
                                            , Me.CCPostalCode _
                                            , Me.CCCountryCode _
                                            , Me.CCStartDate _
                                            , Me.CCIssuerNumber _
                                            , .ProfileReference _
                                            , Currency _
                                            , .PaymentHandlerString _
                                            , Merchant _
                                            , "CUSCENTRAL" _
                                            , AuthorizationCode _
                                            , TransactionNumber _
                                            , Message _
                                            , ProfileId)
                    ' set the return message value to the wrapper 
                    If Not String.IsNullOrEmpty(Message) AndAlso Message = "Approved" AndAlso Not String.IsNullOrEmpty(TransactionNumber) Then
                        Message = String.Empty
                    ElseIf Not String.IsNullOrEmpty(Message) AndAlso Not Message = "Approved" Then
                        Return Message

                    Else
                        Message = "Could not update Credit Card Profile"
                    End If

                End If
            End With

            Return Message

        End Function

        ''' <summary>
        ''' Create Customer Profile for the selected Receipt Type
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CreateCustomerProfile()

            ' vendorList, merchantList and currencyList are parallel comma-joined lists with one
            ' entry per merchant. vendorList gathers MerchantId values, merchantList gathers
            ' Vendor values, and currencyList gathers currency codes.
            Dim Message As String = String.Empty
            Dim vendorList As String = String.Empty
            Dim merchantList As String = String.Empty
            Dim currencyList As String = String.Empty
            Dim arBatchDetail As API.AccountingInfo.IARBatchDetail
            Dim glCash As API.GeneralLedgerInfo.IGLCashAccount
            Dim arBatchDetails As API.AccountingInfo.IARBatchDetails

            ' When an open financial batch exists for the organization and unit, merchants already
            ' used by that batch for this receipt type and payment handler are collected first.
            ' Merchants from the receipt type's GL cash accounts follow.
            If [Global].FinancialBatches.Exists(Me.OrganizationId, Me.OrganizationUnitId) Then
                arBatchDetails = Me.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARBatchDetails")
                arBatchDetails.Filter.Add("OrganizationId", Me.OrganizationId)
                arBatchDetails.Filter.Add("OrganizationUnitId", Me.OrganizationUnitId)
                arBatchDetails.Filter.Add("Batch", [Global].FinancialBatches(Me.OrganizationId, Me.OrganizationUnitId).BatchId)
                arBatchDetails.Filter.Add("ReceiptTypeCode", Me.ReceiptTypeCodeString)
                arBatchDetails.Filter.Add("PaymentHandler", Me.ReceiptTypeInfo.PaymentHandlerString)
                arBatchDetails.Fill()
                For Each arBatchDetail In arBatchDetails

                    ' Duplicates are skipped with a case-insensitive substring test on the joined
                    ' Vendor list. A vendor whose text already appears anywhere in the list, even
                    ' inside a longer entry, is not added again.
                    If Not merchantList.ToUpper.Contains(arBatchDetail.Vendor.ToUpper) Then
                        ' A separator is added to all three lists together, so index N in each
                        ' split array refers to the same merchant.
                        If Not String.IsNullOrEmpty(vendorList) Then
                            vendorList = vendorList & ","
                            currencyList = currencyList & ","
                            merchantList = merchantList & ","
                        End If
                        vendorList = vendorList & arBatchDetail.MerchantId
                        currencyList = currencyList & arBatchDetail.CurrencyCodeString
                        merchantList = merchantList & arBatchDetail.Vendor
                    End If
                Next
            End If

            ' Runs whether or not a batch exists, adding GL cash account merchants that were not
            ' already taken from the batch.
            For Each glCash In Me.ReceiptTypeInfo.GLCashAccounts
                If Not merchantList.ToUpper.Contains(glCash.Vendor.ToUpper) Then
                    If Not String.IsNullOrEmpty(vendorList) Then
                        vendorList = vendorList & ","
                        currencyList = currencyList & ","
                        merchantList = merchantList & ","
                    End If
                    vendorList = vendorList & glCash.MerchantId
                    currencyList = currencyList & glCash.CurrencyCodeString
                    merchantList = merchantList & glCash.Vendor
                End If
            Next

            ' With no merchant from either source, the create is not attempted and the record is
            ' flagged with an error.
            If String.IsNullOrEmpty(vendorList) Then
                ErrorUpdatingCreditCardInformationIssue.Assert(Me, True, "No Merchant is assosicated with this Reciept Type")

            Else
                ' Create Customer Profile with Information like Credit Card reference ,
                ' Credit card expiration date , cvv2 
                Dim VendorArray() As String = vendorList.Split(CType(",", Char()))
                Dim CurrencyArray() As String = currencyList.Split(CType(",", Char()))
                Dim MerchantArray() As String = merchantList.Split(CType(",", Char()))
                Dim VendorMessage As String = String.Empty
                Dim CreateComplete As Boolean
                ' Tries every merchant. Each success clears the profile cache so the new profile
                ' can be found, and one success is enough to suppress the error.
                For Index As Integer = 0 To VendorArray.Length - 1
                    ' The Vendor parameter receives the merchantList entry, which holds a Vendor
                    ' value. The Merchant parameter receives the vendorList entry, which holds a
                    ' MerchantId.
                    CreateCustomerProfileForMerchant(MerchantArray(Index), VendorArray(Index), CurrencyArray(Index), Message)
                    If String.IsNullOrEmpty(Message) Then
                        Me._CustomerCreditCardProfiles = Nothing
                        CreateComplete = True
                    Else
                        VendorMessage = Message
                    End If
                Next
                ' Only the last failure message is reported, and only when no merchant succeeded.
                ' For example, if the first merchant fails and the second succeeds, no error is
                ' raised.
                If Not String.IsNullOrEmpty(VendorMessage) AndAlso Not CreateComplete Then
                    ErrorUpdatingCreditCardInformationIssue.Assert(Me, True, VendorMessage)
                End If

            End If

        End Sub

        ''' <summary>
        ''' Create Customer Profile for the selected merchant
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CreateCustomerProfileForMerchant(ByVal Vendor As String, ByVal Merchant As String, ByVal Currency As String, ByRef Message As String)

            ' Message is cleared first, so an empty Message on return means success or that an
            ' existing profile was updated instead.
            Dim CardType As String = String.Empty
            Dim AuthorizationCode As String = String.Empty
            Dim TransactionNumber As String = String.Empty
            Message = String.Empty
            ' Check whether customer

            If App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles = False AndAlso Me.CustomerProfileExists(Vendor) Then

                ' Go ahead and update the customer profile
                Me.UpdateCustomerProfile(Vendor)

            Else
                ' Find Card Type to be passed to WebCard.com
                If Me.ReceiptTypeInfo.PaymentHandlerString = "CYBERSOURCE" OrElse _
                    (Me.ReceiptTypeInfo.PaymentHandlerString = "VANTIV" AndAlso Functions.IsNumeric(Me.CCReferenceDecrypted)) Then
                    CardType = API.Base.AccountingInfo.AccountingCommon.GetCreditCardType(Me.CCReferenceDecrypted, Me.ReceiptTypeInfo.PaymentHandlerString, Me.ReceiptTypeInfo.CreditCardTypeCodeString)
                    If String.IsNullOrEmpty(CardType) Then
                        Message = "Invalid Credit Card Type"
                        Exit Sub
                    End If
                End If

                ' Copies the id recorded by CustomerProfileExists so that the create call receives
                ' it. The same local variable later holds the id found by the lookup.
                Dim expiredProfileID As Int64 = Me._ExpiredProfileID
                'The IAS interface does not accept DataSet parameters.  You need to pass values instead.
                Me.CreditCardInterface.CustomerProfile(Enumerations.CreditCardInfo.RequestType.Create _
                                                     , Me.OrganizationId _
                                                     , Me.OrganizationUnitId _
                                                     , Me.MasterCustomerId _
                                                     , Me.SubCustomerId _
                                                     , Me.CCReferenceDecrypted _
                                                     , Me.CCExpirationDate _
                                                     , Me.Cvv2Number _
                                                     , CardType _
                                                     , Me.CCName _
                                                     , Me.CCAddress1 _
                                                     , Me.CCCity _
                                                     , Me.CCState _
                                                     , Me.CCPostalCode _
                                                     , Me.CCCountryCode _
                                                     , Me.CCStartDate _
                                                     , Me.CCIssuerNumber _
                                                     , String.Empty _
                                                     , Currency _
                                                     , Me.ReceiptTypeInfo.PaymentHandlerString _
                                                     , Merchant _
                                                     , "CUSCENTRAL" _
                                                     , AuthorizationCode _
                                                     , TransactionNumber _
                                                     , Message _
                                                      , expiredProfileID)
                ' Same success rule as the update path. A processor message other than Approved is
                ' kept as the error, and an empty one, or Approved without a transaction number,
                ' becomes the generic failure text.
                If Not String.IsNullOrEmpty(Message) AndAlso Message = "Approved" AndAlso Not String.IsNullOrEmpty(TransactionNumber) Then
                    Message = String.Empty
                    ' set the profileId from the call so if they want to get a reference 
                    ' to the profile object they can.
                    Dim oSelectRequest As SqlObjects.SelectRequest
                    Dim oQueryResult As SqlObjects.IQueryResult

                    ' After an approved create, the new profile row is looked up by customer, sub
                    ' customer, merchant, payment handler and masked card reference. This makes
                    ' its id available on the record.
                    oSelectRequest = New SqlObjects.SelectRequest("oSelectRequest")
                    oSelectRequest.Tables.Add("cus_credit_card_profile")
                    oSelectRequest.Tables("cus_credit_card_profile").ResultColumns.Add( _
                        "cus_credit_card_profile_id")

                    oSelectRequest.QueryParameters.Add("cus_credit_card_profile", _
                                                       "master_customer_id", _
                                                       "master_customer_id", _
                                                       Me.MasterCustomerId)
                    oSelectRequest.QueryParameters.Add("cus_credit_card_profile", _
                                                       "sub_customer_id", _
                                                       "sub_customer_id", _
                                                       Me.SubCustomerId)
                    oSelectRequest.QueryParameters.Add("cus_credit_card_profile", _
                                                       "merchant_id", _
                                                       "merchant_id", _
                                                       Merchant)
                    oSelectRequest.QueryParameters.Add("cus_credit_card_profile", _
                                                       "payment_handler", _
                                                       "payment_handler", _
                                                       Me.ReceiptTypeInfo.PaymentHandlerString)
                    oSelectRequest.QueryParameters.Add("cus_credit_card_profile", _
                                                       "cc_reference", _
                                                       "cc_reference", _
                                                       Me.CCReference)

                    oQueryResult = App.Execute(oSelectRequest)

                    If oQueryResult.Success Then
                        If oQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                            ' A returned empty value leaves expiredProfileID as it was, still
                            ' holding the id passed to the create call.
                            If oQueryResult.DataSet.Tables(0).Rows(0).Item(0).ToString.Length > 0 Then
                                expiredProfileID = CLng(oQueryResult.DataSet.Tables(0).Rows(0).Item(0).ToString)
                            End If
                        End If
                    End If

                    ' Reloads the profiles by the found id. If none load, the id is reset to 0 so
                    ' the property reloads by customer, card reference and payment handler
                    ' instead. If that finds a profile, its id is taken; otherwise the found id is
                    ' restored.
                    Me._CustomerCreditCardProfiles = Nothing
                    Me.CustomerCreditCardProfileId = expiredProfileID
                    If Me.CustomerCreditCardProfiles.Count = 0 Then
                        Me._CustomerCreditCardProfiles = Nothing
                        Me.CustomerCreditCardProfileId = 0
                        If Me.CustomerCreditCardProfiles.Count = 0 Then
                            Me.CustomerCreditCardProfileId = expiredProfileID
                        Else
                            Me.CustomerCreditCardProfileId = Me.CustomerCreditCardProfiles.Item(0).CustomerCreditCardProfileId
                        End If
                    End If

                ElseIf String.IsNullOrEmpty(Message) OrElse Message = "Approved" Then
                    Message = "Could not create Credit Card Profile"

                End If
                ' Cleared after each create attempt, so a stale match cannot feed the next create
                ' call.
                Me._ExpiredProfileID = 0
            End If
        End Sub

        ''' <summary>
        ''' Returns true if a customer profile exists for the current Credit Card, Merchant Combination.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CustomerProfileExists(ByVal Vendor As String) As Boolean
            ' Returns False with no lookup when no profiles are loaded. In that case
            ' _ExpiredProfileID is left unchanged.
            Dim profileExists As Boolean = False
            Dim CustomerCreditCardProfile As API.CustomerInfo.ICustomerCreditCardProfile = Nothing

            If Me.CustomerCreditCardProfiles.Count > 0 Then
                ' find the profile that corresponds.
                Dim criteria As New System.Collections.Specialized.ListDictionary()
                With criteria
                    .Add("MasterCustomerId", Me.MasterCustomerId)
                    .Add("SubCustomerId", Me.SubCustomerId)
                    .Add("PaymentHandler", Me.ReceiptTypeInfo.PaymentHandlerString)
                    .Add("MerchantId", Vendor)
                    ' Profiles store the masked number, so the entered number is masked with the
                    ' same function before matching.
                    .Add("CCReference", Common.Functions.GetMaskedCreditCardNo(Me.CCReferenceDecrypted))
                End With
                CustomerCreditCardProfile = Me.CustomerCreditCardProfiles.FindObject(criteria)

                ' A found profile counts as unusable when its card or the profile itself is
                ' expired. It is also unusable when the expiration date differs and the profile
                ' does not allow expiration changes. Any of these leads the caller to create a new
                ' profile instead of updating.
                If CustomerCreditCardProfile Is Nothing OrElse CustomerCreditCardProfile.IsCardExpired OrElse CustomerCreditCardProfile.IsProfileExpired _
                    OrElse (CustomerCreditCardProfile.IsExpirationDateChangeAllowed = False AndAlso CustomerCreditCardProfile.CCExpirationDate <> Me.CCExpirationDate) Then

                    ' Profile is expired and can't be updated.
                    profileExists = False
                Else
                    profileExists = True
                End If
                ' The matched id is kept even when the profile is unusable, so the following
                ' create call receives the id of the profile it replaces.
                If Not CustomerCreditCardProfile Is Nothing Then
                    Me._ExpiredProfileID = CustomerCreditCardProfile.CustomerCreditCardProfileId
                End If

            End If

            Return profileExists

        End Function

#End Region

#Region " Protected, friend Functions/Subs "

        ''' <summary>
        ''' Defualt New Row Data
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            ' The base builds the row first. Organization and unit then come from the current
            ' business context.
            MyBase.BuildRow()

            ' Organization and Unit
            Me.OrganizationId = Me.BusinessContext.OrgId
            Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId

            ' Get Customer Information for Name and Address
            Me.DefaultCustomerInformation()

            ' Set required properties
            Me.SetRequiredProperties()

            ' Set Switch and Solo Properties
            Me.SetSwitchSoloProperties()

        End Sub

        ''' <summary>
        ''' Called after the data has been fetched from the data source.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            ' After a fill, required and editable fields are recomputed from the loaded receipt
            ' type and country.
            MyBase.OnFillComplete()

            ' Set required properties
            Me.SetRequiredProperties()

            ' Set Switch and Solo Properties
            Me.SetSwitchSoloProperties()

            ' Locks the card fields when the profile cannot be changed.
            Me.SetCreditCardPropertiesReadOnly()

            ' The card number and CVV are always locked on a loaded record, whether or not the
            ' profile can be updated.
            Me.ReadOnly("CCReferenceDecrypted") = True
            Me.ReadOnly("Cvv2Number") = True

        End Sub

        ''' <summary>
        ''' Called after the data has been fetched from the data source.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub FillCompleted()
            ' Runs after the data source fill and overwrites the card fields with the linked
            ' profile's values.
            MyBase.FillCompleted()

            ' Set Data from the profile, if any.
            Me.SetDataFromCustomerProfile()

            ' The expiration date stays editable only when a profile exists and allows expiration
            ' changes; with no profile it is read-only.
            Me.ReadOnly("CCExpirationDate") = Not (Not Me.CustomerCreditCardProfile Is Nothing AndAlso Me.CustomerCreditCardProfile.IsExpirationDateChangeAllowed)
            ' Uses case-sensitive String.Equals, so city and state are locked only for the exact
            ' code "USA".
            Me.ReadOnly("CCCity") = String.Equals(Me.CCCountryCode, "USA")
            Me.ReadOnly("CCState") = String.Equals(Me.CCCountryCode, "USA")

        End Sub

        ''' <summary>
        ''' Set data from the profile. 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDataFromCustomerProfile()
            ' Assigns through MyBase, so the overridden setters are bypassed. Loading profile data
            ' does not run MakeObjectDirty, the country setter's clearing logic, or the detail
            ' view copy.
            If Not Me.CustomerCreditCardProfile Is Nothing Then
                With Me.CustomerCreditCardProfile
                    ' Records the loaded expiration date so Validate can tell whether the user
                    ' changed it.
                    Me._OriginalExpirationDate = .CCExpirationDate
                    MyBase.CCName = .CCName
                    MyBase.CCExpirationDate = .CCExpirationDate
                    MyBase.CCName = .CCName
                    MyBase.CCAddress1 = .CCAddress1
                    MyBase.CCCity = .CCCity
                    MyBase.CCState = .CCState
                    MyBase.CCPostalCode = .CCPostalCode
                    MyBase.CCCountryCode = .CCCountryCodeString
                End With
            End If
        End Sub

        ''' <summary>
        ''' Check Whether to allow updating of Profile
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CanUpdateProfile() As Boolean

            ' Returns False when there is no profile or when the handler's
            ' ALLOW_CHANGES_TO_CREDIT_CARD_PROFILE value is neither "ALWAYS" nor "BEFORE
            ' EXPIRATION".
            Dim allowChangesToCCProfile As String
            If Not Me.CustomerCreditCardProfile Is Nothing Then
                With Me.CustomerCreditCardProfile
                    allowChangesToCCProfile = InterfaceParameters.GetParamValue(.PaymentHandlerString, "ALLOW_CHANGES_TO_CREDIT_CARD_PROFILE")

                    If allowChangesToCCProfile = "ALWAYS" Then
                        Return True
                    ElseIf allowChangesToCCProfile = "BEFORE EXPIRATION" Then
                        ' Validate for the timeframe
                        allowChangesToCCProfile = InterfaceParameters.GetParamValue(.PaymentHandlerString, "CREDIT_CARD_PROFILE_VALID_PERIOD")
                        If allowChangesToCCProfile = "ALWAYS" Then
                            Return True
                        Else
                            Dim validDays As Integer
                            ' A CREDIT_CARD_PROFILE_VALID_PERIOD that is not an integer counts as
                            ' 1 day. With a value of 30, changes are allowed only while
                            ' ProfileDate plus 30 days is after the server time and the card is
                            ' not expired.
                            If Not Integer.TryParse(allowChangesToCCProfile, validDays) Then validDays = 1
                            Return .ProfileDate.AddDays(validDays) > App.ServerDateTime AndAlso Not Me.CustomerCreditCardProfile.IsCardExpired
                        End If
                    End If


                End With
            End If

            Return False
        End Function

        ''' <summary>
        ''' Set Credit Card Properties Read Only.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetCreditCardPropertiesReadOnly()

            ' Only locks fields and never unlocks them. Fields left editable by other setup stay
            ' editable when changes are allowed.
            If Not Me.CanUpdateProfile Then
                Me.ReadOnly("CCName") = True
                Me.ReadOnly("CCExpirationDate") = True
                Me.ReadOnly("CCName") = True
                Me.ReadOnly("CCAddress1") = True
                Me.ReadOnly("CCCity") = True
                Me.ReadOnly("CCState") = True
                Me.ReadOnly("CCPostalCode") = True
                Me.ReadOnly("CCCountryCode") = True
                Me.ReadOnly("ReceiptTypeCode") = True
                Me.ReadOnly("CCReferenceDecrypted") = True
                Me.ReadOnly("Cvv2Number") = True
            End If

        End Sub

        ''' <summary>
        ''' Defines additional validation logic for the object.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            ' Starts as valid, so the expiration issue is raised only when the expiration check
            ' actually runs and fails.
            Dim IsValid As Boolean = True
            MyBase.Validate()

            ' Expiration Date must be greater than the system date.
            If Me.CCExpirationDate <> CType(Nothing, Date) Then
                ' An empty expiration date skips the check here and is reported below as a missing
                ' property. On a loaded record the check runs only when the date differs from the
                ' one read from the profile.
                If Me.IsNewObjectFlag OrElse Me._OriginalExpirationDate <> Me.CCExpirationDate Then
                    IsValid = Me.CreditCardInterface.IsExpirationDateValid(Me.CCExpirationDate)
                End If
            End If

            ValueShouldBeGreaterOrEqualIssue.Assert(Not IsValid, Me.ValidationIssues, Me, "Expiration Date", "Today's Date")

            Me.ValidationIssues.Assert(Me.CCExpirationDate = CType(Nothing, Date), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCExpirationDate"))
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCName), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCName"))
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCReferenceDecrypted), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCReferenceDecrypted"))

            ' Mirrors the requirement rule in SetRequiredProperties: each missing address part is
            ' an error only when the handler requires a billing address and the part is required
            ' for the country.
            Dim paramRequired As Boolean = (Not Me.ReceiptTypeInfo Is Nothing AndAlso _
                                             InterfaceParameters.GetParamValue(Me.ReceiptTypeInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y")
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCAddress1) AndAlso paramRequired AndAlso
                                       API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired( _
                                       "CCAddress1", Me.CCCountryCode), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCAddress1"))
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCCity) AndAlso paramRequired AndAlso
                                       API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired( _
                                       "CCCity", Me.CCCountryCode), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCCity"))
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCCountryCode) AndAlso paramRequired AndAlso
                                       API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired( _
                                       "CCCountryCode", Me.CCCountryCode), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCCountryCode"))

            ' Postal code and state are only enforced for the "USA" and "CAN" country codes.
            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCPostalCode) AndAlso paramRequired AndAlso
                                       API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired( _
                                       "CCPostalCode", Me.CCCountryCode) AndAlso
                                       Common.Utilities.StringInArr(Me.CCCountryCode, "USA", "CAN"), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCPostalCode"))

            Me.ValidationIssues.Assert(String.IsNullOrEmpty(Me.CCState) AndAlso paramRequired AndAlso
                                       API.Base.AccountingInfo.AccountingCommon.IsAddressPartRequired( _
                                       "CCState", Me.CCCountryCode) AndAlso
                                       Common.Utilities.StringInArr(Me.CCCountryCode, "USA", "CAN"), New Core.Validation.BusinessObjectPropertyMissingIssue(Me, "CCState"))

            ' Clears a profile error left by a previous attempt before trying again. Otherwise the
            ' stale error would keep ErrorCount above zero.
            ErrorUpdatingCreditCardInformationIssue.Assert(Me, False, String.Empty)

            ' The processor is contacted only after every field check passes. Any validation error
            ' blocks both create and update.
            If Me.ValidationIssues.ErrorCount = 0 Then
                If Me.IsNewObjectFlag Then
                    ' New Business Proccess

                    ' Go ahead and create the customer profile.
                    Me.CreateCustomerProfile()
                Else

                    ' A loaded record sends updates only when the payment handler settings allow
                    ' profile changes. The empty vendor argument updates every loaded profile.
                    If Me.CanUpdateProfile = True Then
                        ' Go ahead and update the customer profile
                        Me.UpdateCustomerProfile(String.Empty)
                    End If
                End If
            End If

        End Sub

#End Region

#Region " Test One Fix "

        ''' <summary>
        ''' Assigns AllowEmailFlag its opposite value and then its original value, so the net value
        ''' is unchanged but the customer's setter runs twice. GetCommands adds the profile update
        ''' only when the customer's state is Dirty.
        ''' </summary>
        Private Sub MakeObjectDirty()
            If Me.Customer IsNot Nothing Then
                Dim AllowEmailFlag As Boolean = Me.Customer.AllowEmailFlag
                Me.Customer.AllowEmailFlag = Not AllowEmailFlag
                Me.Customer.AllowEmailFlag = AllowEmailFlag
            End If
        End Sub

        Public Overrides Property CCAddress1 As String
            Get
                Return MyBase.CCAddress1
            End Get
            Set(value As String)
                MyBase.CCAddress1 = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCCity As String
            Get
                Return MyBase.CCCity
            End Get
            Set(value As String)
                MyBase.CCCity = value
                Me.MakeObjectDirty()

            End Set
        End Property

        Public Overrides Property CCCountryCode As String
            Get
                Return MyBase.CCCountryCode
            End Get
            Set(value As String)
                ' When no country was set before, the value is stored and city and state are
                ' locked only for "USA". Exit Property skips MakeObjectDirty in this first
                ' assignment.
                If String.IsNullOrEmpty(MyBase.CCCountryCode) AndAlso String.Equals(value, "USA") Then
                    MyBase.CCCountryCode = value
                    Me.ReadOnly("CCCity") = String.Equals(Me.CCCountryCode, "USA")
                    Me.ReadOnly("CCState") = String.Equals(Me.CCCountryCode, "USA")
                    Exit Property
                ElseIf String.IsNullOrEmpty(MyBase.CCCountryCode) AndAlso Not String.Equals(value, "USA") Then
                    MyBase.CCCountryCode = value
                    Me.ReadOnly("CCCity") = False
                    Me.ReadOnly("CCState") = False
                    Exit Property
                ElseIf Not String.Equals(MyBase.CCCountryCode, value) Then
                    Me.ReadOnly("CCCity") = False
                    Me.ReadOnly("CCState") = False
                    MyBase.CCState = String.Empty
                    MyBase.CCCity = String.Empty
                    MyBase.CCPostalCode = String.Empty
                    MyBase.CCCountryCode = value
                    Me.ReadOnly("CCCity") = String.Equals(Me.CCCountryCode, "USA")
                    Me.ReadOnly("CCState") = String.Equals(Me.CCCountryCode, "USA")
                    SetRequiredProperties()
                End If
                ' Also runs when the same country is assigned again; that case changes nothing
                ' else.
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCExpirationDate As Date
            Get
                Return MyBase.CCExpirationDate
            End Get
            Set(value As Date)
                ' Any date is moved to the last day of its month: start at the 1st, add one month,
                ' step back a day. A day in April becomes the 30th, and a day in February becomes
                ' the 28th or 29th. Date.MinValue is kept as is, so an empty date stays empty.
                If value <> Date.MinValue Then
                    Dim Date1 As New Date(value.Year, value.Month, 1)
                    Date1 = Date1.AddMonths(1)
                    Date1 = Date1.AddDays(-1)
                    value = Date1
                End If


                MyBase.CCExpirationDate = value
                Me.MakeObjectDirty()
                ' Only new records copy the value to the order detail view. PreventRecursion
                ' guards against that view copying it back into this record.
                If Me.IsNewObjectFlag AndAlso Not Me.PreventRecursion AndAlso Me.CustomerOrderCreditCardDetailView IsNot Nothing Then
                    Me.CustomerOrderCreditCardDetailView.CCExpirationDate = value
                End If
            End Set
        End Property

        Public Overrides Property CCIssuerNumber As Integer
            Get
                Return MyBase.CCIssuerNumber
            End Get
            Set(value As Integer)
                MyBase.CCIssuerNumber = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCName As String
            Get
                Return MyBase.CCName
            End Get
            Set(value As String)
                MyBase.CCName = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCPostalCode As String
            Get
                Return MyBase.CCPostalCode
            End Get
            Set(value As String)
                MyBase.CCPostalCode = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCReferenceDecrypted As String
            Get
                ' A new record returns the number as entered. A loaded record returns the
                ' profile's stored reference, or an empty string when there is no profile.
                If Me.IsNewObjectFlag Then
                    Return MyBase.CCReferenceDecrypted
                Else
                    If Me.CustomerCreditCardProfile IsNot Nothing Then
                        Return Me.CustomerCreditCardProfile.CCReference
                    Else
                        Return String.Empty
                    End If
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    ' Hyphens, spaces and underscores are removed. For example, "1234-5678 9012"
                    ' is stored as "123456789012".
                    value = System.Text.RegularExpressions.Regex.Replace(value, "[- _]", String.Empty)
                End If

                MyBase.CCReferenceDecrypted = value
                ' Validation runs on every assignment, so an invalid-number issue appears or
                ' clears as the number is typed.
                Me.ValidateCreditCard()
                If Me.IsNewObjectFlag AndAlso Not Me.PreventRecursion AndAlso Me.CustomerOrderCreditCardDetailView IsNot Nothing Then
                    Me.CustomerOrderCreditCardDetailView.CCReference = value
                End If
            End Set
        End Property

        Public Overrides Property CCStartDate As Date
            Get
                Return MyBase.CCStartDate
            End Get
            Set(value As Date)
                MyBase.CCStartDate = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides Property CCState As String
            Get
                Return MyBase.CCState
            End Get
            Set(value As String)
                MyBase.CCState = value
                Me.MakeObjectDirty()
            End Set
        End Property

        Public Overrides ReadOnly Property PartialCCAccountNumber As String
            Get
                ' Falls back to the base value when no usable profile is linked.
                If Me.CustomerCreditCardProfile Is Nothing Then
                    Return MyBase.PartialCCAccountNumber
                Else
                    Return Me.CustomerCreditCardProfile.PartialCCAccountNumber
                End If
            End Get
        End Property

        Public Overrides Property ReceiptTypeCode As Core.ICode
            Get
                Return MyBase.ReceiptTypeCode
            End Get
            Set(value As Core.ICode)
                ' A code that is Nothing, empty or not in ReceiptTypeCodeList raises the
                ' invalid-option issue. Exit Property then leaves the previous receipt type
                ' unchanged.
                If value.Code Is Nothing OrElse (value.Code IsNot Nothing AndAlso (String.IsNullOrEmpty(value.Code) OrElse Not Me.ReceiptTypeCodeList.Contains(value.Code))) Then
                    InvalidOptionsInReceiptTypeCode.Assert(True, Me, "")
                    Exit Property
                End If

                ' A valid code clears an earlier invalid-option issue.
                InvalidOptionsInReceiptTypeCode.Assert(False, Me, "")

                MyBase.ReceiptTypeCode = value
                ' Receipt types without the switch/solo flag reset start date and issuer number,
                ' so stale values are not sent to the processor.
                If Me.ReceiptTypeInfo IsNot Nothing AndAlso Not Me.ReceiptTypeInfo.SwitchOrSoloCardFlag Then
                    Me.CCStartDate = Date.MinValue
                    Me.CCIssuerNumber = 0
                End If

                ' The new receipt type changes the length, prefix and check-digit rules, so the
                ' entered number is validated again. Editability and required fields are then
                ' recomputed for the new type.
                Me.ValidateCreditCard()
                Me.SetSwitchSoloProperties()
                Me.SetRequiredProperties()
                If Me.IsNewObjectFlag AndAlso Not Me.PreventRecursion AndAlso Me.CustomerOrderCreditCardDetailView IsNot Nothing Then

                    Me.CustomerOrderCreditCardDetailView.ReceiptTypeCode = value

                End If
            End Set
        End Property

        Public Overrides ReadOnly Property ReceiptTypeCodeList As Core.ICodeList
            Get
                ' Built once per record and cached.
                If Me._ReceiptTypeCodeList IsNot Nothing Then
                    Return Me._ReceiptTypeCodeList
                End If
                ' The list is created before the query, so a failed query leaves an empty cached
                ' list rather than Nothing.
                Me._ReceiptTypeCodeList = New Core.CodeList()

                Dim oSelectRequest As SqlObjects.ISelectRequest
                Dim oQueryResult As SqlObjects.IQueryResult
                oSelectRequest = New SqlObjects.SelectRequest("oSelectRequest")
                oSelectRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
                oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
                oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
                oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR", True)
                oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE", True)
                oSelectRequest.Distinct = True
                ' Selects distinct active credit card receipt types of the current organization
                ' and unit, ordered by description and then code. Column 0 is the code and column
                ' 1 is the description.
                oSelectRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId))
                oSelectRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId))

                oSelectRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                oSelectRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "CREDIT_CARD_RECEIPT_FLAG", "CREDIT_CARD_RECEIPT_FLAG", "Y", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                oQueryResult = App.Execute(oSelectRequest)

                If oQueryResult.Success Then
                    If oQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                        ' If the first row's code is empty, no rows are added at all.
                        If oQueryResult.DataSet.Tables(0).Rows(0).Item(0).ToString.Length > 0 Then
                            For i As Integer = 0 To oQueryResult.DataSet.Tables(0).Rows.Count - 1
                                With oQueryResult.DataSet.Tables(0).Rows.Item(i)
                                    Me._ReceiptTypeCodeList.Add(.Item(0).ToString(), .Item(1).ToString())
                                End With
                            Next
                        End If
                    End If
                End If

                Return Me._ReceiptTypeCodeList
            End Get
        End Property

        Public Overrides ReadOnly Property CustomerCreditCardProfiles() As API.CustomerInfo.ICustomerCreditCardProfiles
            Get
                ' Loaded once until the cache is cleared. A known profile id loads just that
                ' profile.
                If Me._CustomerCreditCardProfiles Is Nothing Then
                    Me._CustomerCreditCardProfiles = CType(Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerCreditCardProfiles"), API.CustomerInfo.ICustomerCreditCardProfiles)
                    If Me.CustomerCreditCardProfileId > 0 Then
                        Me._CustomerCreditCardProfiles.Filter.Add("CustomerCreditCardProfileId", Me.CustomerCreditCardProfileId)
                        Me._CustomerCreditCardProfiles.Fill()
                    Else
                        ' Without a profile id, profiles are matched by customer, sub customer,
                        ' masked card reference and payment handler. If no receipt type is set,
                        ' the collection is returned without being filled.
                        If Not String.IsNullOrEmpty(Me.ReceiptTypeCodeString) AndAlso Me.ReceiptTypeInfo IsNot Nothing Then
                            Me._CustomerCreditCardProfiles.Filter.Add("MasterCustomerId", Me.MasterCustomerId)
                            Me._CustomerCreditCardProfiles.Filter.Add("SubCustomerId", Me.SubCustomerId)
                            Me._CustomerCreditCardProfiles.Filter.Add("CCReference", Me.CCReference)
                            Me._CustomerCreditCardProfiles.Filter.Add("PaymentHandler", Me.ReceiptTypeInfo.PaymentHandlerString)
                            Me._CustomerCreditCardProfiles.Fill()

                        End If
                    End If

                End If


                Return Me._CustomerCreditCardProfiles

            End Get
        End Property

        Public Overrides ReadOnly Property CreditCardType As String
            Get
                ' Empty when no receipt type is selected; otherwise the receipt type's web
                ' description.
                If Me.ReceiptTypeInfo Is Nothing Then
                    Return String.Empty
                End If

                Return Me.ReceiptTypeInfo.WebDescription

            End Get
        End Property

#End Region

#Region " API Shadow "

        Public Overrides ReadOnly Property CCReference As String
            Get
                ' A new record exposes only the masked form of the entered number. A loaded record
                ' returns the profile's stored reference, which is what the profile filters and
                ' change checks compare against.
                If Me.IsNewObjectFlag Then
                    Return Common.Functions.GetMaskedCreditCardNo(Me.CCReferenceDecrypted)
                Else
                    If Me.CustomerCreditCardProfile IsNot Nothing Then
                        Return Me.CustomerCreditCardProfile.CCReference
                    Else
                        Return String.Empty
                    End If
                End If
            End Get
        End Property

#End Region

    End Class

End Namespace

' Adds business rules to a fund-raising fund object on top of its generated base. These cover
' date-range and tribute checks, locking of the tribute fields, a delete guard and account
' defaults taken from the general ledger. The tribute setters, SetDefaults and OnFillComplete end
' in SetReadOnly, so the lock state of the tribute customer and contact fields follows the current
' tribute type and contact. CreateGiftProduct drives a chain of private helpers: ValidateInputs, a
' duplicate lookup through GiftProductExists, then AddGiftProduct. AddGiftProduct saves a product
' under this fund, adds account, pricing and revenue distribution rows, and can link a matching
' gift product. Each step reports through a returned string, where an empty string means every
' step succeeded.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

    <Serializable()> Public Class FundRaisingFund
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingFund

#Region " Constructors "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Business Rules "

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The asserted condition is true only when an EndDate is set and either BeginDate is
            ' unset or falls after EndDate; an unset EndDate never makes it true. Example:
            ' BeginDate on the 10th and EndDate on the 1st of the same month gives True, while
            ' equal dates give False.
            InvalidStartDateIssue.Assert(Not (EndDate = Nothing OrElse (BeginDate <> Nothing AndAlso BeginDate <= EndDate)), Me)
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' The account-defaults child is created only once; a fund that already has one keeps
            ' its stored accounts and is not refreshed from the general ledger.
            If AccountDefaults Is Nothing Then
                ' AddNew on the child collection is what makes AccountDefaults non-null, so
                ' SetDefaultAccounts must run after it; if the child still is Nothing,
                ' SetDefaultAccounts returns without doing anything.
                CType(Me.Children("AccountDefaults"), CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefaults).AddNew()
                SetDefaultAccounts()
            End If
            ' Runs whether or not defaults were created, so a new fund starts with the tribute
            ' fields locked according to its type code.
            SetReadOnly()
        End Sub

        Public Overrides Property TributeTypeCode() As ICode
            Get
                Return MyBase.TributeTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.TributeTypeCode = value
                ' Removing the tribute type empties every in-tribute and contact value, so no
                ' tribute data is left without a type.
                If String.IsNullOrEmpty(TributeTypeCodeString) Then
                    ClearTributeAttributes()
                End If
                SetReadOnly()
                ' Checked here as well as in the description setter, so the rule is tested from
                ' both sides; the condition is true only when the type code is empty and a
                ' description remains.
                InvalidInTributeToDescriptionIssue.Assert(TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0, Me)
            End Set
        End Property

        Public Overrides Property InTributeToDescription() As String
            Get
                Return MyBase.InTributeToDescription
            End Get
            Set(ByVal value As String)
                MyBase.InTributeToDescription = value
                InvalidInTributeToDescriptionIssue.Assert(TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0, Me)
            End Set
        End Property

        Public Overrides Property TributePrimaryContactMasterCustomer() As String
            Get
                Return MyBase.TributePrimaryContactMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.TributePrimaryContactMasterCustomer = value
                ' Changing the contact customer re-syncs the address id and type from that
                ' customer's primary address and re-applies the address lock.
                SetPrimaryAddressForContact()
            End Set
        End Property

        Public Overrides Property TributePrimaryContactSubCustomer() As Integer
            Get
                Return MyBase.TributePrimaryContactSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.TributePrimaryContactSubCustomer = value
                ' The sub-customer half of the contact key triggers the same sync, so a change to
                ' either half keeps the address fields in step with the contact.
                SetPrimaryAddressForContact()
            End Set
        End Property

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Applies the same lock layout to freshly loaded data as the setters apply to edited
            ' data.
            SetReadOnly()
        End Sub

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Deletion is refused when the base refuses, or when the fund is already stored
                ' and some dependent record refers to it; a new, unsaved fund skips the database
                ' lookups in IsDetailExists.
                If Not MyBase.CanDelete OrElse (Not Me.IsNewObjectFlag AndAlso IsDetailExists()) Then Return False
                Return True
            End Get
        End Property

        Public Overrides Function CreateGiftProduct(ProductCode As String, Description As String, GiftType As String, AvailableDate As Date, Amount As Decimal, Campaign As String, CampaignExclusiveFlag As Boolean, Appeal As String, AppealExclusiveFlag As Boolean, CreateMatchingGift As Boolean) As String
            Dim Message As String = String.Empty
            ' Each later stage runs only while the message is still empty, so the first failure
            ' (validation, then duplicate code, then creation) is the one returned.
            Message = ValidateInputs(ProductCode, Description, GiftType, AvailableDate, Amount)
            ' GiftProductExists returns a product id, so any value above zero means a product with
            ' this code already sits under this fund in the FND subsystem and current organization
            ' unit.
            If String.IsNullOrEmpty(Message) AndAlso GiftProductExists(ProductCode) > 0 Then Message = ProductCode & " already exists. Please change the Product Code and try again."
            If String.IsNullOrEmpty(Message) Then Message = AddGiftProduct(ProductCode, Description, GiftType, AvailableDate, Amount, Campaign, CampaignExclusiveFlag, Appeal, AppealExclusiveFlag, CreateMatchingGift)
            Return Message
        End Function

        Public Overrides ReadOnly Property ActiveFlag() As Boolean
            Get
                ' Unset dates place no limit; the fund is inactive only before BeginDate or after
                ' EndDate, compared with the server date without time. Example: an EndDate of
                ' yesterday gives False, an EndDate of today still gives True.
                If (BeginDate <> Nothing AndAlso BeginDate > App.ServerDateTime.Date) OrElse (EndDate <> Nothing AndAlso EndDate < App.ServerDateTime.Date) Then Return False
                Return True
            End Get
        End Property

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Copies the FND subsystem's general-ledger product account defaults into AccountDefaults,
        ''' using only the first row returned; when no row exists the accounts are left as they are.
        ''' </summary>
        Private Sub SetDefaultAccounts()
            If AccountDefaults Is Nothing Then Return ' If can't create AccountDefaults return.
            Dim Accs As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLProductAccountDefaults"), CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
            With Accs
                .Filter.Add("Subsystem", "FND")
                .Fill()
                If .Count > 0 Then
                    AccountDefaults.ARAccount.Code = .Item(0).ARAccountString
                    ' PplAccount is read-only on insert and update in the schema, so both flags
                    ' are lifted around this one assignment and set back right after; the
                    ' comparison skips the whole unlock when the value already matches.
                    If AccountDefaults.PplAccountString <> .Item(0).PPLAccountString Then
                        DirectCast(AccountDefaults.Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnInsert = False
                        DirectCast(AccountDefaults.Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnUpdate = False
                        AccountDefaults.PplAccount.Code = .Item(0).PPLAccountString
                        DirectCast(AccountDefaults.Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnInsert = True
                        DirectCast(AccountDefaults.Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnUpdate = True
                    End If
                    AccountDefaults.WriteoffAccount.Code = .Item(0).WriteoffAccountString
                    AccountDefaults.AgencyDiscAccount.Code = .Item(0).AgencyDiscAccountString
                    AccountDefaults.AgencyDeferredDiscAccount.Code = .Item(0).AgencyDeferredDiscAccountString
                End If
            End With
        End Sub

        ''' <summary>
        ''' Copies the tribute contact's primary address into the address id and type only when that
        ''' address belongs to the master and sub customer now set, and only when either value
        ''' differs. With no customer info or no primary address both fields are cleared; when the
        ''' address belongs to another customer nothing is changed.
        ''' </summary>
        Private Sub SetPrimaryAddressForContact()
            If TributePrimaryContactCustomerInfo IsNot Nothing AndAlso TributePrimaryContactCustomerInfo.PrimaryAddress IsNot Nothing Then
                If TributePrimaryContactMasterCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.MasterCustomerId AndAlso TributePrimaryContactSubCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.SubCustomerId Then
                    If TributePrimaryContactAddressId <> TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressId OrElse TributePrimaryContactAddressTypeCodeString <> TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCodeString Then
                        TributePrimaryContactAddressId = TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressId
                        TributePrimaryContactAddressTypeCode = TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCode
                    End If
                End If
            Else
                SetNull("TributePrimaryContactAddressId")
                TributePrimaryContactAddressTypeCode = New CALNENIX.API.Core.Code()
            End If
            ' Called on every path so the address lock follows whether a contact master customer
            ' is set.
            SetAddressIDReadOnly()
        End Sub

        Private Sub SetAddressIDReadOnly()
            ' Both address fields are locked while the contact master customer is empty and
            ' unlocked once one is entered.
            Me.ReadOnly("TributePrimaryContactAddressId") = Me.TributePrimaryContactMasterCustomer.Length() = 0
            Me.ReadOnly("TributePrimaryContactAddressTypeCode") = Me.TributePrimaryContactMasterCustomer.Length() = 0
        End Sub

        Private Sub SetReadOnly()
            ' The flag is True when no tribute type is set, and then the four in-tribute and
            ' contact customer fields are locked; any non-empty type code unlocks all four.
            Dim fundRaisingTypeEnabled As Boolean = String.IsNullOrEmpty(TributeTypeCodeString)
            Me.ReadOnly("InTributeToMasterCustomer") = fundRaisingTypeEnabled
            Me.ReadOnly("InTributeToSubCustomer") = fundRaisingTypeEnabled
            Me.ReadOnly("TributePrimaryContactMasterCustomer") = fundRaisingTypeEnabled
            Me.ReadOnly("TributePrimaryContactSubCustomer") = fundRaisingTypeEnabled
            ' Address locking depends on the contact rather than the type, so it is applied
            ' separately after the four fields.
            SetAddressIDReadOnly()
        End Sub

        ''' <summary>
        ''' Reports whether any stored record refers to this fund. It checks the listed tables on
        ''' their FUND column, then RATE_STRUCTURE_DEFAULT on FND_FUND, then FND700_ESTIMATE, and
        ''' stops at the first hit; it returns False only when all three lookups find nothing.
        ''' </summary>
        Private Function IsDetailExists() As Boolean
            Dim orgId As String = Me.BusinessContext.OrgId
            Dim orgUnitId As String = Me.BusinessContext.OrgUnitId
            Dim retValue As Boolean = False
            If FundRaisingCommon.IsRecordExist(orgId, orgUnitId, New String() {"FND_APPEAL_ACTIVITY",
                                                                                "FND_CREDIT",
                                                                                "FND_CUSTOMER_RECOGNITION",
                                                                                "FND_EXPENSE",
                                                                                "FND_PLANNED_GIVING",
                                                                                "FND_PROPOSAL",
                                                                                "FND_TEAM_GOAL",
                                                                                "FND630_PROCESSED",
                                                                                "MKT_MAIL_MASTER",
                                                                                "MKT800_FND_APPEAL_ACTIVITY",
                                                                                "PRODUCT",
                                                                                "ORDER_DETAIL"}, "FUND", Fund, True) = False Then
                If FundRaisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "RATE_STRUCTURE_DEFAULT", "FND_FUND", Me.Fund, True) = False Then
                    If FundRaisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "FND700_ESTIMATE", "FUND", Me.Fund, False) = False Then Return retValue
                End If
            End If
            Return True
        End Function

        Private Function ValidateInputs(ProductCode As String, Description As String, GiftType As String, AvailableDate As Date, Amount As Decimal) As String
            Dim retValue As String = String.Empty
            ' Comparing with Nothing means comparing with the default Date, so this tests that an
            ' end date is set. An expired fund is rejected at once, and no missing-field names are
            ' reported with it.
            If (EndDate > Nothing) AndAlso (EndDate < App.ServerDateTime.Date) Then
                retValue = "Fund " & Fund & " cannot be used to create Gift product. Please verify End Date."
                Return retValue
            End If
            ' Missing fields are collected into one comma-separated list instead of stopping at
            ' the first.
            If String.IsNullOrEmpty(ProductCode) Then AppendToErrorMessage(retValue, "Product Code")
            If String.IsNullOrEmpty(Description) Then AppendToErrorMessage(retValue, "Product Description")
            If String.IsNullOrEmpty(GiftType) Then AppendToErrorMessage(retValue, "Gift Type")
            If AvailableDate = Nothing Then AppendToErrorMessage(retValue, "Product Available Date")
            If Not String.IsNullOrEmpty(retValue) Then
                ' A comma means two or more names were collected, which selects the plural verb.
                ' Example: empty Product Code and Gift Type give "Product Code, Gift Type are
                ' required.", while only an empty Gift Type gives "Gift Type is required."
                If retValue.IndexOf(",") > 0 Then
                    retValue &= " are"
                Else
                    retValue &= " is"
                End If
                retValue &= " required."
            ElseIf Amount < 0 Then
                retValue = "Invalid Amount"
            End If
            Return retValue
        End Function

        ''' <summary>
        ''' Appends to the caller's string through ByRef, separating entries with a comma and a
        ''' space.
        ''' </summary>
        Private Shared Sub AppendToErrorMessage(ByRef Message As String, Errors As String)
            If String.IsNullOrEmpty(Message) Then
                Message = Errors
            Else
                Message = Message & ", " & Errors
            End If
        End Sub

        ''' <summary>
        ''' Returns the ProductId of the first product under this fund, in the FND subsystem and
        ''' current organization unit, that matches the optional filters, or 0 when none matches. An
        ''' empty ProductCode drops the code filter, which is how AddMatchingGiftProduct finds a
        ''' matching gift by type alone.
        ''' </summary>
        Private Function GiftProductExists(ProductCode As String, Optional ProductTypeCode As String = "") As Long
            Dim Products As CALNENIX.API.ProductInfo.IProducts = Nothing
            Products = CType(GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
            With Products
                .Filter.Add("OrganizationId", OrganizationId)
                .Filter.Add("OrganizationUnitId", OrganizationUnitId)
                If Not String.IsNullOrEmpty(ProductCode) Then .Filter.Add("ProductCode", ProductCode)
                .Filter.Add("ParentProduct", Fund)
                .Filter.Add("Subsystem", "FND")
                If Not String.IsNullOrEmpty(ProductTypeCode) Then .Filter.Add("ProductTypeCode", ProductTypeCode)
                .FillMode = CALNENIX.Enumerations.CollectionFillModeEnum.BOKey
                .Fill()
            End With
            If Products.Count > 0 Then
                Return Products(0).ProductId
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Builds and saves a gift product under this fund, then adds pricing and a revenue
        ''' distribution, validates it and may link a matching gift. An empty return means full
        ''' success. Once the product itself is saved, any later failure returns a message that
        ''' starts with the type description and says the product was created; the saved product
        ''' stays in place.
        ''' </summary>
        Private Function AddGiftProduct(ProductCode As String, Description As String, GiftType As String, AvailableDate As Date, Amount As Decimal, Campaign As String, CampaignExclusiveFlag As Boolean, Appeal As String, AppealExclusiveFlag As Boolean, CreateMatchingGift As Boolean) As String
            Dim retValue As String = String.Empty
            Dim GiftProduct As CALNENIX.API.ProductInfo.IProduct = Nothing
            Dim Products As CALNENIX.API.ProductInfo.IProducts = Nothing
            Dim MatchingGiftProductId As Long
            Products = CType(GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
            GiftProduct = Products.AddNew
            With GiftProduct
                .Subsystem = .Subsystem.List.Item("FND").ToCodeObject
                .ProductCode = ProductCode
                ' ParentProduct is the field GiftProductExists filters on, so it ties this product
                ' to the fund for later duplicate and matching-gift lookups.
                .ParentProduct = Fund
                .ShortName = Description
                .LongName = Description
                .ProductTypeCode = .ProductTypeCode.List.Item(GiftType).ToCodeObject
                .AvailableDate = AvailableDate
                .DirectPriceUpdateFlag = True
                .Fund = .Fund.List.Item(Fund).ToCodeObject
                .FundExclusiveFlag = True
                ' Campaign and appeal, with their exclusive flags, are set only when a code is
                ' passed; otherwise the flags keep the new product's defaults.
                If Not String.IsNullOrEmpty(Campaign) Then
                    .Campaign = .Campaign.List.Item(Campaign).ToCodeObject
                    .CampaignExclusiveFlag = CampaignExclusiveFlag
                End If
                If Not String.IsNullOrEmpty(Appeal) Then
                    .Appeal = .Appeal.List.Item(Appeal).ToCodeObject
                    .AppealExclusiveFlag = AppealExclusiveFlag
                End If
                ' The type is judged after the assignment: an empty type string after looking up
                ' GiftType is taken to mean GiftType is not a known code.
                If String.IsNullOrEmpty(.ProductTypeCodeString) Then
                    retValue = GiftType & " is not a valid Product Type Code. Please add this to system codes."
                ' The class code equal to GiftType is used when the class list has one, else the
                ' first class code in the list; an empty class list stops creation.
                ElseIf .ProductClassCode.List.Contains(GiftType) Then
                    .ProductClassCode = .ProductClassCode.List(GiftType).ToCodeObject
                ElseIf .ProductClassCode.List.Count > 0 Then
                    .ProductClassCode = .ProductClassCode.List(0).ToCodeObject
                Else
                    retValue = "Product Class Codes are not defined for this subsystem."
                End If
            End With
            If String.IsNullOrEmpty(retValue) Then
                ' Account defaults are applied before the first save, so the account row is saved
                ' together with the product.
                SetAccountDefaultsFromFund(GiftProduct)
                ' The first save stores the product that pricing, revenue distribution and
                ' validation then work on; if it fails, the collection's validation issues become
                ' the message.
                If Products.Save Then
                    ' Pricing and then revenue distribution run in order, and each runs only when
                    ' the step before returned no message.
                    retValue = AddPricingForGiftProduct(GiftProduct, Amount)
                    If String.IsNullOrEmpty(retValue) Then retValue = AddRevenueDistributionForGiftProduct(GiftProduct)
                    If String.IsNullOrEmpty(retValue) Then
                        If GiftProduct.ValidateProduct(True) Then
                            ' AddMatchingGiftProduct reuses or creates the matching product
                            ' through AddGiftProduct with CreateMatchingGift False, so the
                            ' recursion stops after one level; a result of 0 leaves the link unset
                            ' and adds no message.
                            If CreateMatchingGift Then
                                MatchingGiftProductId = AddMatchingGiftProduct(AvailableDate, Amount) 'call another function AddMatchingGiftProduct, once this record is created then get the Matching Gift Product Code.
                                If MatchingGiftProductId > 0 Then
                                    GiftProduct.FundRaisingProduct.MatchingGiftProductId = MatchingGiftProductId
                                End If
                            End If
                            ' This second save runs whether or not a matching gift was requested;
                            ' its failure is reported as a lost matching-gift link.
                            If Not Products.Save() Then
                                retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Matching Gift Product link could not be saved. Please verify."
                            End If
                        Else
                            retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, it could not be validated. Please verify."
                        End If
                    End If
                Else
                    retValue = GetValidationIssueString(Products, "Product")
                End If
            End If
            Return retValue
        End Function

        ''' <summary>
        ''' Reuses any MATCHING_GIFT-type product under this fund, whatever its code. Otherwise it
        ''' creates one with code MATCHING_GIFT and the same available date and amount, then looks
        ''' it up again. The creation message is discarded, so a failed creation shows only as a
        ''' return of 0.
        ''' </summary>
        Private Function AddMatchingGiftProduct(AvailableDate As Date, Amount As Decimal) As Long
            Dim MatchingGiftProductId As Long = GiftProductExists(String.Empty, "MATCHING_GIFT")
            If MatchingGiftProductId = 0 Then
                AddGiftProduct("MATCHING_GIFT", "Matching Gift", "MATCHING_GIFT", AvailableDate, Amount, String.Empty, False, String.Empty, False, False) 'call same function, once this record is created then get the Matching Gift Product Code.
                MatchingGiftProductId = GiftProductExists(String.Empty, "MATCHING_GIFT")
            End If
            Return MatchingGiftProductId
        End Function

        ''' <summary>
        ''' Adds at most one account row to a product that has none, then fills a single unsaved row
        ''' from the fund's AccountDefaults; saved rows and products with several rows are left
        ''' alone.
        ''' </summary>
        Private Sub SetAccountDefaultsFromFund(GiftProduct As CALNENIX.API.ProductInfo.IProduct)
            If AccountDefaults is nothing then Return ' If AccountDefaults could not be Created - return from here without setting anything.
            If GiftProduct.Accounts.Count = 0 Then
                Dim AddAccounts As Boolean
                ' A PLEDGE product gets an account row only when both the AR and PPL defaults
                ' exist; any other type needs an agency discount default. The new row starts on
                ' the product's available date.
                Select Case GiftProduct.ProductTypeCodeString
                    Case "PLEDGE"
                        AddAccounts = Not String.IsNullOrEmpty(AccountDefaults.ARAccountString()) AndAlso Not String.IsNullOrEmpty(AccountDefaults.PplAccountString)
                    Case Else
                        AddAccounts = Not String.IsNullOrEmpty(AccountDefaults.AgencyDiscAccountString)
                End Select
                If AddAccounts Then GiftProduct.Accounts.AddNew().EffectiveBeginDate = GiftProduct.AvailableDate
            End If
            ' A default overwrites the row's value only when it is non-empty and differs. PLEDGE
            ' products receive the AR (with its company number), PPL, write-off and agency
            ' deferred discount accounts, and every type receives the agency discount account.
            If GiftProduct.Accounts.Count = 1 AndAlso GiftProduct.Accounts(0).IsNewObjectFlag Then
                With GiftProduct.Accounts(0)
                    If CALNENIX.Common.Utilities.StringsEqual(GiftProduct.ProductTypeCodeString(), "PLEDGE") Then
                        If Not String.IsNullOrEmpty(AccountDefaults.ARAccountString) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.ARAccountString, AccountDefaults.ARAccountString) Then
                            .ARAccount.Code = AccountDefaults.ARAccountString
                            ' The company number is synced only when the AR account itself was
                            ' replaced.
                            If Not CALNENIX.Common.Utilities.StringsEqual(.ARAccountCompanyNumber, AccountDefaults.ARAccountCompanyNumber) Then
                                .ARAccountCompanyNumber = AccountDefaults.ARAccountCompanyNumber
                            End If
                        End If
                        If Not String.IsNullOrEmpty(AccountDefaults.PplAccountString) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.PplAccountString, AccountDefaults.PplAccountString) Then .PplAccount.Code = AccountDefaults.PplAccountString
                        If Not String.IsNullOrEmpty(AccountDefaults.WriteoffAccountString) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.WriteOffAccountString, AccountDefaults.WriteoffAccountString) Then .WriteOffAccount.Code = AccountDefaults.WriteoffAccountString
                        If Not String.IsNullOrEmpty(AccountDefaults.AgencyDeferredDiscAccountString) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.AgencyDeferredDiscAccountString, AccountDefaults.AgencyDeferredDiscAccountString) Then .AgencyDeferredDiscAccount.Code = AccountDefaults.AgencyDeferredDiscAccountString
                    End If
                    If Not String.IsNullOrEmpty(AccountDefaults.AgencyDiscAccountString) AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.AgencyDiscAccountString, AccountDefaults.AgencyDiscAccountString) Then .AgencyDiscAccount.Code = AccountDefaults.AgencyDiscAccountString
                End With
            End If
        End Sub

        ''' <summary>
        ''' Joins the collection's validation issues, one "Message=…, Key=…" line each. With no
        ''' issues it falls back to "Error Creating &lt;name&gt;.", so a failed save never returns
        ''' an empty, success-looking message.
        ''' </summary>
        Private Shared Function GetValidationIssueString(BC As IBusinessObjectCollection, ObjectName As String) As String
            Dim retValue As String = String.Empty
            Dim sb As New System.Text.StringBuilder
            For Each issue As Validation.IIssue In BC.ValidationIssues
                sb.AppendLine(String.Format("Message={0}, Key={1}", issue.Message, issue.Key))
            Next
            retValue = sb.ToString
            If String.IsNullOrEmpty(retValue) Then
                retValue = "Error Creating " & ObjectName & "."
            End If
            Return retValue
        End Function

        ''' <summary>
        ''' Adds one price row, holding Amount and starting on the available date, to the rate code
        ''' whose DefaultRateFlag is True. No rate codes and no default rate code both return the
        ''' same partial-success message, and the saved product is kept.
        ''' </summary>
        Private Function AddPricingForGiftProduct(ByRef GiftProduct As CALNENIX.API.ProductInfo.IProduct, Amount As Decimal) As String
            Dim retValue As String = String.Empty
            Dim GiftProductPricing As CALNENIX.API.ProductInfo.IProductPricing = Nothing
            Dim ProductRateCode As CALNENIX.API.ProductInfo.IProductRateCode = Nothing
            If GiftProduct.RateCodes.Count > 0 Then
                ProductRateCode = DirectCast(GiftProduct.RateCodes.FindObject("DefaultRateFlag", True), CALNENIX.API.ProductInfo.IProductRateCode)
                If ProductRateCode IsNot Nothing Then
                    GiftProductPricing = ProductRateCode.PricingList.AddNew
                    GiftProductPricing.Price = Amount
                    GiftProductPricing.PriceBeginDate = GiftProduct.AvailableDate
                    If Not ProductRateCode.PricingList.Save() Then
                        retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Product Pricing record could not be created. Please verify."
                    End If
                Else
                    retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Product Pricing record could not be created since no default rate for FND subsytem is defined at Organization Level. Please verify."
                End If
            Else
                retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Product Pricing record could not be created since no default rate for FND subsytem is defined at Organization Level. Please verify."
            End If
            Return retValue
        End Function

        ''' <summary>
        ''' Needs AccountDefaults with both a revenue and a deferred revenue account; otherwise
        ''' nothing is added and a partial-success message is returned.
        ''' </summary>
        Private Function AddRevenueDistributionForGiftProduct(ByRef GiftProduct As CALNENIX.API.ProductInfo.IProduct) As String
            Dim retValue As String = String.Empty
            If AccountDefaults IsNot Nothing AndAlso Not String.IsNullOrEmpty(AccountDefaults.RevenueAccountString) AndAlso Not String.IsNullOrEmpty(AccountDefaults.DeferredRevenueAccountString) Then
                Dim RDistMaster As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster = GiftProduct.RevenueDistributionMasters.AddNew
                Dim RDist As CALNENIX.API.ProductInfo.IProductRevenueDistribution
                RDistMaster.EffectiveBeginDate = GiftProduct.AvailableDate
                ' PERCENT is set only when no method came with the new row, and the single line
                ' takes 100 percent, so all revenue goes to the fund's revenue and deferred
                ' accounts.
                If String.IsNullOrEmpty(RDistMaster.DistributionMethodCodeString) Then RDistMaster.DistributionMethodCode = RDistMaster.DistributionMethodCode.List("PERCENT").ToCodeObject
                RDist = RDistMaster.RevenueAccounts.AddNew
                RDist.RevenueAccount = AccountDefaults.RevenueAccountString
                RDist.DeferredAccount = AccountDefaults.DeferredRevenueAccountString
                If String.IsNullOrEmpty(RDist.DistributionMethodCodeString) Then RDist.DistributionMethodCode = RDist.DistributionMethodCode.List("PERCENT").ToCodeObject
                RDist.DistributionPct = 100
                If Not GiftProduct.RevenueDistributionMasters.Save Then
                    retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Revenue distribution record could not be created. Please verify."
                End If
            Else
                retValue = GiftProduct.ProductTypeCode.Description & " Gift Product created successfuly." & " However, Revenue distribution record could not be created since default accounts are not available."
            End If
            Return retValue
        End Function

        ''' <summary>
        ''' Empties each tribute value only when it holds something. Setting
        ''' TributePrimaryContactSubCustomer to 0 goes through its overridden setter, so it also
        ''' re-runs the contact address sync.
        ''' </summary>
        Private Sub ClearTributeAttributes()
            If Not String.IsNullOrEmpty(InTributeToDescription) Then SetNull("InTributeToDescription")
            If Not String.IsNullOrEmpty(InTributeToMasterCustomer) Then SetNull("InTributeToMasterCustomer")
            If InTributeToSubCustomer <> 0 Then InTributeToSubCustomer = 0
            If Not String.IsNullOrEmpty(TributePrimaryContactMasterCustomer) Then SetNull("TributePrimaryContactMasterCustomer")
            If TributePrimaryContactSubCustomer <> 0 Then TributePrimaryContactSubCustomer = 0
            If TributePrimaryContactAddressId <> 0 Then SetNull("TributePrimaryContactAddressId")
            If Not String.IsNullOrEmpty(TributePrimaryContactAddressTypeCodeString) Then TributePrimaryContactAddressTypeCode = New Code
        End Sub

#End Region


    End Class
End Namespace

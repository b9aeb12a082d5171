' Extends the generated product account business object so that changing one field updates the
' fields that depend on it and their read-only and required attributes. The product id, AR
' account, taxable flag, VAT flag and revenue recognition method each trigger such updates.
' BuildRow seeds a new account from its parent product: its subsystem, its GL subsystem account
' defaults, its parent fund defaults or its latest existing account. OnFillComplete and
' OnProductPropertyChange re-run the same attribute rules after loading or when the product
' changes. Queries against ORDER_DETAIL lock fields or block deletion once orders reference the
' product and begin date. Validation checks the begin date against sibling accounts in the
' container, looks up the AR account's company number and asserts tax issues.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.ProductInfo
Imports CALNENIX.API.Base.General
Imports CalnenixI = CALNENIX.API
Imports CALNENIX.SqlObjects
Imports CalnenixGL = CALNENIX.API.GeneralLedgerInfo

#Region "<Meta>"
#End Region
Namespace ProductInfo
    ''' <summary>
    ''' Serializable, so the constructor that takes SerializationInfo and StreamingContext must stay
    ''' for deserialization to reach the base class.
    ''' </summary>
    <Serializable()> Public Class ProductAccount
        Inherits CALNENIX.API.Generated.ProductInfo.ProductAccount

#Region "Initialization and framework"

        ''' <summary>
        ''' Deserialization constructor; it only forwards to the base class, which restores the
        ''' state.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The container and row overloads forward unchanged; the container is later read by
        ''' BuildRow and IsBeginDateValid as the parent product's account list.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region ' Initialization and framework

#Region "Generated properties"

#Region "Subsystem"
        ''' <summary>
        ''' Reading this property has side effects: whenever a product is present, it may refill the
        ''' RevenueRecogMethodCode and SubscriptionRecognitionDate code lists and reset their codes.
        ''' Every caller that reads Subsystem, including the attribute methods below, can therefore
        ''' change those two fields. Without a product it returns an empty string and touches
        ''' nothing.
        ''' </summary>
        Public Overrides ReadOnly Property Subsystem As String
            Get
                If Product IsNot Nothing Then
                    Dim Ss As String = Product.SubsystemString

                    If RevenueRecogMethodCode.List.Count = 0 Then
                        ' The Subsystem parameter must be set before FillList so the list holds
                        ' only that subsystem's codes; the list is filled once, while empty, and
                        ' its default code replaces the current code.
                        DirectCast(Schema("RevenueRecogMethodCode"), CodePropertyInfo).Parameters("Subsystem").Value = Ss
                        RevenueRecogMethodCode.FillList()
                        If RevenueRecogMethodCode.List.DefaultCode IsNot Nothing Then
                            RevenueRecogMethodCode.Code = RevenueRecogMethodCode.List.DefaultCode
                        End If
                    End If

                    ' For subsystem "SUB" the list is built only once, so a chosen code survives
                    ' later reads. For any other subsystem, such as "MBR", every read refills the
                    ' list and resets the code to the default, or to empty when there is none.
                    If SubscriptionRecognitionDate.List.Count = 0 OrElse Not StringsEqual(Ss, "SUB") Then
                        DirectCast(Schema("SubscriptionRecognitionDate"), CodePropertyInfo).Parameters("Subsystem").Value = Ss
                        SubscriptionRecognitionDate.FillList()
                        If SubscriptionRecognitionDate.List.DefaultCode IsNot Nothing Then
                            SubscriptionRecognitionDate.Code = SubscriptionRecognitionDate.List.DefaultCode
                        Else
                            If Not StringsEqual(Ss, "SUB") Then
                                SubscriptionRecognitionDate.Code = String.Empty
                            End If
                        End If
                    End If

                    Return Ss
                End If

                Return ""
            End Get
        End Property
#End Region

#Region "EffectiveBeginDate"
        ''' <summary>
        ''' Dates can only be changed while the object is new; on saved accounts assignments are
        ''' ignored.
        ''' </summary>
        Public Overrides Property EffectiveBeginDate As Date
            Get
                Return CDate(Getter("EffectiveBeginDate"))
            End Get
            Set(value As Date)
                If ObjectState = BusinessObjectState.New_Object Then
                    ' The previous value is captured through the base property so the write can be
                    ' undone if the sibling check fails.
                    Dim OldDate As Date = MyBase.EffectiveBeginDate
                    ' Date.MinValue serves as "no date" throughout the class, so assigning it is
                    ' silently ignored rather than clearing the date.
                    If value > Date.MinValue Then
                        Setter("EffectiveBeginDate", value)
                        ' IsBeginDateValid records its InvalidDateIssue before the revert, and the
                        ' restored old date is not re-checked afterwards.
                        If Not IsBeginDateValid Then
                            Setter("EffectiveBeginDate", OldDate)
                        End If
                    End If
                End If
            End Set
        End Property
#End Region

#Region "ProductId"
        ''' <summary>
        ''' The product can only be chosen while the object is new; on saved accounts assignments
        ''' are ignored.
        ''' </summary>
        Public Overrides Property ProductId() As Long
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(value As Long)
                If ObjectState = BusinessObjectState.New_Object Then
                    Setter("ProductId", value)
                    ' Marks the cached Product child as unfilled so the next Product access loads
                    ' the product for the new id rather than the old one.
                    RefreshChildObject("Product")
                    If Product Is Nothing Then
                        ' The issue receives the requested id because the reset to 0 happens on
                        ' the next line.
                        InvalidProductIssue.Assert(True, Me, ProductId)
                        Setter("ProductId", 0)
                    Else
                        InvalidProductIssue.Assert(False, Me, ProductId)
                    End If
                    ' Account attribute rules depend on the product's subsystem, so they are
                    ' recomputed for every product assignment, including a rejected one.
                    SetReadonlyAttributeForAccounts()
                End If

            End Set
        End Property
#End Region

#Region "RevenueRecogMethodCode"
        ''' <summary>
        ''' The recognition method drives whether RevenueRecogDate applies and whether
        ''' SubscriptionRecognitionDate is editable.
        ''' </summary>
        Public Overrides Property RevenueRecogMethodCode() As ICode
            Get
                Return MyBase.RevenueRecogMethodCode
            End Get
            Set(value As ICode)
                MyBase.RevenueRecogMethodCode = value
                ' The code is upper-cased before comparing, so "specdate" also selects the
                ' specific-date branch.
                If String.Equals(value.Code.ToUpper, "SPECDATE") Then
                    [ReadOnly]("RevenueRecogDate") = False
                    Required("RevenueRecogDate") = True
                Else
                    ' Outside SPECDATE the date is not required. It is unlocked for the clearing
                    ' write and locked again afterwards, leaving Date.MinValue.
                    Required("RevenueRecogDate") = False
                    [ReadOnly]("RevenueRecogDate") = False
                    RevenueRecogDate = Date.MinValue
                    [ReadOnly]("RevenueRecogDate") = True
                End If
                ' SubscriptionRecognitionDate attributes follow the method as well, so they are
                ' recomputed after every method assignment.
                SetRevenueRecognitionFieldsAttributes()
            End Set
        End Property
#End Region

#Region "RevenueRecogDate"
        ''' <summary>
        ''' Pairs with the method setter: a date is stored only while the method is SPECDATE.
        ''' </summary>
        Public Overrides Property RevenueRecogDate() As Date
            Get
                Return MyBase.RevenueRecogDate
            End Get
            Set(value As Date)
                ' Any date assigned under another method is stored as Date.MinValue, so a stale
                ' date cannot remain after the method changes.
                If String.Equals(RevenueRecogMethodCodeString.ToUpper, "SPECDATE") Then
                    MyBase.RevenueRecogDate = value
                Else
                    MyBase.RevenueRecogDate = Date.MinValue
                End If
            End Set
        End Property
#End Region


#Region "PplAccount"

        ''' <summary>
        ''' Derives the PPL account from the AR account by looking up the GL AR/PPL account pair for
        ''' the product's organization, organization unit and subsystem. The first matching pair
        ''' wins, and no match clears the PPL account. Product must be loaded, because its fields
        ''' are read without a null check.
        ''' </summary>
        Private Sub SetPPlAccount()
            Dim GlGLARAccountPair As CalnenixGL.IGLARAccountPairs = DirectCast(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLARAccountPairs"), CalnenixGL.IGLARAccountPairs)

            GlGLARAccountPair.Filter.Add("OrganizationId", Product.OrganizationId) ' product has organizationid
            GlGLARAccountPair.Filter.Add("OrganizationUnitId", Product.OrganizationUnitId) ' product has organizationUnitId
            GlGLARAccountPair.Filter.Add("Subsystem", Product.SubsystemString) ' product has subsystem
            GlGLARAccountPair.Filter.Add("ARAccount", ARAccountString)
            GlGLARAccountPair.Fill(True)

            If GlGLARAccountPair.Count > 0 Then
                ' The PPL code is written on the base property's code object, which does not raise
                ' a change for PplAccount; the ARAccount setter raises it explicitly.
                MyBase.PplAccount.Code = GlGLARAccountPair.Item(0).PPLAccountString
            Else
                MyBase.PplAccount.Code = ""
            End If
        End Sub

        ''' <summary>
        ''' Setting the AR account always re-derives the PPL account, so a PPL value entered before
        ''' the AR account is replaced.
        ''' </summary>
        Public Overrides Property ARAccount As ICode
            Get
                Return MyBase.ARAccount
            End Get
            Set(value As ICode)
                MyBase.ARAccount = value
                SetPPlAccount()
                NotifyPropertyChanged("PplAccount")
            End Set
        End Property

#End Region

#Region "Overriden properties section"

        ''' <summary>
        ''' Each read runs a database query and, as a side effect, adds or removes the
        ''' OrderExistsIssue.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Return Not DoesOrderExistsForAccount()
            End Get
        End Property

        ''' <summary>
        ''' Turning taxable off clears the VAT flag and all tax and VAT codes. Either way, the
        ''' attributes are recomputed so the tax fields lock or unlock with the flag.
        ''' </summary>
        Public Overrides Property TaxableFlag As Boolean
            Get
                Return MyBase.TaxableFlag
            End Get
            Set(value As Boolean)
                MyBase.TaxableFlag = value
                If Not value Then
                    ClearTaxableFlagRelatedFields()
                End If
                SetReadOnlyAttributeForTaxAndVAT()
            End Set
        End Property

        ''' <summary>
        ''' Forcing VAT clears the tax category, which SetReadOnlyAttributeForTaxAndVAT then locks.
        ''' Turning it off clears the VAT country, which then becomes read-only.
        ''' </summary>
        Public Overrides Property ForceVatFlag As Boolean
            Get
                Return MyBase.ForceVatFlag
            End Get
            Set(value As Boolean)
                MyBase.ForceVatFlag = value
                If value Then
                    ClearTaxCategory()
                Else
                    ClearVatCountry()
                End If
                SetReadOnlyAttributeForTaxAndVAT()
            End Set
        End Property

#End Region

#Region "Private methods section"
        ''' <summary>
        ''' Has no effect when the named child has not been created; otherwise the child is reloaded
        ''' on its next access.
        ''' </summary>
        Private Sub RefreshChildObject(ChildObjectName As String)
            If Children(ChildObjectName) IsNot Nothing Then
                Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' Counts order detail rows for this product and begin date. A positive count adds an
        ''' OrderExistsIssue and returns True. A zero count or a failed query removes any existing
        ''' issue under the same key and returns False.
        ''' </summary>
        Private Function DoesOrderExistsForAccount() As Boolean
            ' Without a begin date no order can match the account's key, so no query is run.
            If EffectiveBeginDate = Date.MinValue Then
                Return False
            End If

            Dim Result As IQueryResult
            Dim OrderCount As RowCountRequest

            OrderCount = New RowCountRequest("OrdersCount")

            With OrderCount
                .Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", MyBase.ProductId.ToString)
                .QueryParameters.Add("ORDER_DETAIL", "ACCOUNT_BEGIN_DATE", "ACCOUNT_BEGIN_DATE", EffectiveBeginDate)

                Result = App.Execute(OrderCount)

                ' The first cell of the first row holds the count returned by the RowCountRequest.
                If Result.Success AndAlso Result.DataSet.Tables(0).Rows.Count > 0 AndAlso
                   Result.DataSet.Tables(0).Rows(0)(0) > 0 Then
                    ValidationIssues.Add(New OrderExistsIssue(Me, "Account"))
                    Return True
                Else
                    Dim SKey As String = OrderExistsIssue.GetKey(Me)

                    If ValidationIssues.Contains(SKey) Then
                        ValidationIssues.Remove(SKey)
                    End If
                End If
            End With

            Return False
        End Function

        ''' <summary>
        ''' Scans the product's orders and stops at the first line whose status code is "A" or "C";
        ''' it returns False when the product has no orders.
        ''' </summary>
        Private Function IsOrderDetailExists() As Boolean
            Dim OrderDetailExists As Boolean = False
            For Each Det As CalnenixI.OrderInfo.IOrderDetail In Product.Orders
                If Det.LineStatusCodeString = "A" OrElse
                 Det.LineStatusCodeString = "C" Then
                    OrderDetailExists = True
                    Exit For
                End If

            Next
            Return OrderDetailExists
        End Function

        ''' <summary>
        ''' Applies the fund raising rules, which depend on the product type. Fields that do not
        ''' apply to the type are locked and, for new objects only, cleared. For example, a new
        ''' "CASH" account has its AR, PPL, company number, write-off, in-kind, asset and agency
        ''' deferred accounts cleared and locked, while AgencyDiscAccount stays editable. Saved
        ''' accounts keep their stored values but get the same locks.
        ''' </summary>
        Private Sub SetReadonlyRequiredForFundRaising()
            Dim ProdType As String = Product.ProductTypeCodeString

            ' The block is guarded by the writability of RevenueRecogMethodCode, which the block
            ' itself sets read-only; BuildRow sets the method to INVOICE before calling here so
            ' that value is the one locked.
            If CanWrite("RevenueRecogMethodCode") Then
                [ReadOnly]("RevenueRecogMethodCode") = True
                [ReadOnly]("RevenuePeriods") = True
                [ReadOnly]("CancellationAccount") = True
                [ReadOnly]("DiscountAccount") = True
                [ReadOnly]("DeferredDiscountAccount") = True
                [ReadOnly]("DeferredShippingAccount") = True
                [ReadOnly]("DeferredShippingAccount") = True
                [ReadOnly]("TradeForServicesAccount") = True
                [ReadOnly]("SpaceCreditAccount") = True
            End If
            'Setting fields readonly and required attributes for different FUND RAISING productTypes.
            If StringsEqual(ProdType, "PLEDGE") OrElse StringsEqual(ProdType, "MATCHING_GIFT") Then
                [ReadOnly]("ARAccount") = False
                [ReadOnly]("PplAccount") = False
                [ReadOnly]("ARAccountCompanyNumber") = False
                [ReadOnly]("WriteOffAccount") = False
            Else
                ' Values are cleared only on new objects, so saved accounts keep their stored
                ' codes even though the fields become read-only.
                If IsNewObjectFlag Then
                    If Not String.IsNullOrEmpty(ARAccountString) Then
                        ARAccount.Code = String.Empty
                    End If
                    If Not String.IsNullOrEmpty(PplAccountString) Then
                        PplAccount.Code = String.Empty
                    End If
                    If Not String.IsNullOrEmpty(ARAccountCompanyNumber) Then
                        ARAccountCompanyNumber = String.Empty
                    End If
                    If Not String.IsNullOrEmpty(WriteOffAccountString) Then
                        WriteOffAccount.Code = String.Empty
                    End If
                    If Not String.IsNullOrEmpty(AgencyDeferredDiscAccountString) Then
                        AgencyDeferredDiscAccount.Code = String.Empty
                    End If
                End If
                [ReadOnly]("ARAccount") = True
                [ReadOnly]("PplAccount") = True
                [ReadOnly]("ARAccountCompanyNumber") = True
                [ReadOnly]("WriteOffAccount") = True
            End If

            If StringsEqual(ProdType, "INKIND") Then
                [ReadOnly]("InKindExpenseAccount") = False
            Else
                If IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(InKindExpenseAccountString) Then
                    InKindExpenseAccount.Code = String.Empty
                End If
                [ReadOnly]("InKindExpenseAccount") = True
            End If

            If StringsEqual(ProdType, "ASSET") OrElse
                StringsEqual(ProdType, "STOCK") Then
                [ReadOnly]("FundRaisingAssetAccount") = False
            Else
                If IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(FundRaisingAssetAccountString) Then
                    FundRaisingAssetAccount.Code = String.Empty
                End If
                [ReadOnly]("FundRaisingAssetAccount") = True
            End If

            If StringsEqual(ProdType, "CASH") OrElse
               StringsEqual(ProdType, "PLEDGE") OrElse
               StringsEqual(ProdType, "MATCHING_GIFT") Then
                [ReadOnly]("AgencyDiscAccount") = False
            Else
                If IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(AgencyDiscAccountString) Then
                    AgencyDiscAccount.Code = String.Empty
                End If
                [ReadOnly]("AgencyDiscAccount") = True
            End If

            If StringsEqual(ProdType, "PLEDGE") OrElse StringsEqual(ProdType, "MATCHING_GIFT") Then
                [ReadOnly]("AgencyDeferredDiscAccount") = False
            Else
                If IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(AgencyDeferredDiscAccountString) Then
                    AgencyDeferredDiscAccount.Code = String.Empty
                End If
                [ReadOnly]("AgencyDeferredDiscAccount") = True
            End If


        End Sub
        ''' <summary>
        ''' Sets Attributes for accounts using product subsystem'
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadonlyAttributeForAccounts()
            ' Space credit and trade for services accounts are editable only for "XBT".
            ' RevenueRecogDate is editable only when the method is SPECDATE and the subsystem is
            ' not "FND". Example: SPECDATE under "ADV" is editable, and SPECDATE under "FND" is
            ' read-only.
            [ReadOnly]("SpaceCreditAccount") = Not StringsEqual(Subsystem, "XBT")
            [ReadOnly]("TradeForServicesAccount") = Not StringsEqual(Subsystem, "XBT")
            [ReadOnly]("RevenueRecogDate") = Not (StringsEqual(RevenueRecogMethodCodeString, "SPECDATE") AndAlso Not StringsEqual(Subsystem, "FND"))
            'This group of account for Fund Raising use case must be in such order
            If StringsEqual(Subsystem, "FND") Then
                SetReadonlyRequiredForFundRaising()
            End If

            If StringsEqual(Subsystem, "FAC") Then
                SetReadonlyRequiredForFacility()
            End If
        End Sub

        ''' <summary>
        ''' For facility products whose type is empty, "FEES" or "FOODSERVICE", the revenue
        ''' recognition method is copied from an account of the parent product and then locked.
        ''' Other types leave the method unchanged.
        ''' </summary>
        Private Sub SetReadonlyRequiredForFacility()
            Dim Account As CalnenixI.ProductInfo.IProductAccount

            If Product.ProductTypeCodeString.Length = 0 OrElse StringsEqual(Product.ProductTypeCodeString, "FEES") OrElse StringsEqual(Product.ProductTypeCodeString, "FOODSERVICE") Then
                ' This applies only when a parent product is present and has a different id from
                ' this account's product.
                If Not Product.ParentProductInfo Is Nothing AndAlso ProductId <> Product.ParentProductInfo.ProductId Then
                    Dim BaseAccount As CalnenixI.ProductInfo.IProductAccount = Nothing

                    ' With a single parent account, that account is the base whatever its dates.
                    If Product.ParentProductInfo.Accounts.Count = 1 Then
                        BaseAccount = Product.ParentProductInfo.Accounts(0)

                    Else
                        ' With several parent accounts, the loop keeps the last account in
                        ' collection order whose begin date is after the parent's available date,
                        ' not the one with the latest date. When none qualifies, no method is
                        ' copied.
                        For Each Account In Product.ParentProductInfo.Accounts
                            If Account.EffectiveBeginDate > Product.ParentProductInfo.AvailableDate Then
                                BaseAccount = Account
                            End If
                        Next
                    End If

                    If BaseAccount IsNot Nothing Then
                        ' New objects always take the base method, and saved ones take it only
                        ' when it differs; either way the account ends up with the base account's
                        ' method.
                        If IsNewObjectFlag OrElse Not StringsEqual(BaseAccount.RevenueRecogMethodCodeString, RevenueRecogMethodCodeString) Then
                            RevenueRecogMethodCode.Code = BaseAccount.RevenueRecogMethodCodeString
                        End If
                    End If
                End If

                [ReadOnly]("RevenueRecogMethodCode") = True
            End If
        End Sub
        ''' <summary>
        ''' Not taxable locks all four tax and VAT fields. Taxable without forced VAT unlocks the
        ''' tax category, the VAT category and the force flag, and locks VatCountry. Taxable with
        ''' forced VAT locks the tax category and requires VatCountry and the VAT category. The
        ''' required flags depend only on ForceVatFlag.
        ''' </summary>
        Private Sub SetReadOnlyAttributeForTaxAndVAT()
            MyBase.[ReadOnly]("TaxCategoryCode") = Not TaxableFlag OrElse ForceVatFlag
            MyBase.[ReadOnly]("VATCategoryCode") = Not TaxableFlag
            MyBase.[ReadOnly]("ForceVatFlag") = Not TaxableFlag

            MyBase.[ReadOnly]("VatCountry") = Not (TaxableFlag AndAlso ForceVatFlag)
            MyBase.Required("VatCountry") = ForceVatFlag
            MyBase.Required("VATCategoryCode") = ForceVatFlag
        End Sub

        ''' <summary>
        ''' Resets everything that depends on the taxable flag. The attributes unlocked along the
        ''' way are relocked by the caller's following call to SetReadOnlyAttributeForTaxAndVAT.
        ''' </summary>
        Private Sub ClearTaxableFlagRelatedFields()
            If ForceVatFlag Then
                If Not CanWrite("ForceVatFlag") Then MyBase.[ReadOnly]("ForceVatFlag") = False
                ' Writing through MyBase skips this class's ForceVatFlag setter, so no second
                ' clear and no attribute recalculation happen here.
                MyBase.ForceVatFlag = False
            End If
            ClearTaxCategory()
            ClearVATCategory()
            ClearVatCountry()
        End Sub

        ''' <summary>
        ''' This and the next two helpers act only when a value is present. They unlock the field if
        ''' it cannot be written, replace the value with a new empty Core.Code and leave the field
        ''' unlocked for the caller's attribute refresh.
        ''' </summary>
        Private Sub ClearTaxCategory()
            If Not String.IsNullOrEmpty(TaxCategoryCodeString) Then
                If Not CanWrite("TaxCategoryCode") Then MyBase.[ReadOnly]("TaxCategoryCode") = False
                MyBase.TaxCategoryCode = New Core.Code()
            End If
        End Sub

        Private Sub ClearVATCategory()
            If Not String.IsNullOrEmpty(VATCategoryCodeString) Then
                If Not CanWrite("VATCategoryCode") Then MyBase.[ReadOnly]("VATCategoryCode") = False
                MyBase.VATCategoryCode = New Core.Code()
            End If
        End Sub

        Private Sub ClearVatCountry()
            If Not String.IsNullOrEmpty(VatCountryString) Then
                If Not CanWrite("VatCountry") Then MyBase.[ReadOnly]("VatCountry") = False
                MyBase.VatCountry = New Core.Code()
            End If
        End Sub

        ''' <summary>
        ''' this method is used in case of Fund raising subsystem
        ''' It sets the AR/PPL account and SubsytsemDefaults of a defined product based on the
        ''' canwrite attributes of the property.
        ''' Case-1 : ParentFund is defined, and account defaults exists for a Parent fund then defaults for ArAccount and PPLAccount
        ''' is retrieved from ParentFund's AccountDefaults
        ''' Case 2: If no account defaults defined for Parent fund then Subsystem level defaults defined at GLSubsystemAccountDefault are set.
        ''' Case 3: If product has no parent fund and Subsystem defaults exists then Subsystem defaults are taken into consideration.
        ''' </summary>
        ''' <param name="oProduct">The Product.</param>
        ''' <remarks></remarks>
        Private Sub SetDefualtAccounts(oProduct As CalnenixI.ProductInfo.IProduct)
            ' A missing product leaves every field unchanged.
            If oProduct Is Nothing Then Exit Sub
            ' Subsystem defaults apply whenever the product has them; parent fund defaults
            ' additionally require the conditions below.
            Dim ProductDefaultsExist As Boolean = (Not oProduct.GLSubsystemAccountDefaults Is Nothing)
            ' Parent fund defaults are considered only for "FND" products with a non-empty
            ' ParentProduct whose fund info and account defaults are loaded.
            Dim ParentFundAccountDefaultsExist As Boolean = (oProduct.IsFNDProduct AndAlso
                                                        Not String.IsNullOrEmpty(oProduct.ParentProduct) AndAlso
                                                        Not oProduct.ParentFundInfo Is Nothing AndAlso
                                                        Not oProduct.ParentFundInfo.AccountDefaults Is Nothing)

            ' AR/PPL, write-off, agency discount and agency deferred discount prefer a non-empty
            ' parent fund value, fall back to the subsystem default and overwrite any current
            ' value. Example: a parent fund with an empty AR account and a product with a
            ' subsystem AR default yields the subsystem AR and PPL pair.
            If ProductDefaultsExist OrElse ParentFundAccountDefaultsExist Then
                If CanWrite("ARAccount") Then
                    ' The PPL account follows whichever source supplied the AR account, even when
                    ' that source's PPL value is empty.
                    If ParentFundAccountDefaultsExist AndAlso Not String.IsNullOrEmpty(oProduct.ParentFundInfo.AccountDefaults.ARAccountString) Then
                        ARAccount.Code = oProduct.ParentFundInfo.AccountDefaults.ARAccountString
                        PplAccount.Code = oProduct.ParentFundInfo.AccountDefaults.PplAccountString
                    ElseIf ProductDefaultsExist Then
                        ARAccount.Code = oProduct.GLSubsystemAccountDefaults.ARAccountString
                        PplAccount.Code = oProduct.GLSubsystemAccountDefaults.PPLAccountString
                    End If

                    ' The change notification passes String.Empty as the old value regardless of
                    ' what the field held before.
                    If Not DisableNotifyPropertyChange Then
                        OnPropertyChange("ARAccount", String.Empty, ARAccountString)
                        OnPropertyChange("PplAccount", String.Empty, PplAccountString)
                    End If
                End If

                If CanWrite("WriteOffAccount") Then
                    If ParentFundAccountDefaultsExist AndAlso Not String.IsNullOrEmpty(oProduct.ParentFundInfo.AccountDefaults.WriteoffAccountString) Then
                        WriteOffAccount.Code = oProduct.ParentFundInfo.AccountDefaults.WriteoffAccountString
                    ElseIf ProductDefaultsExist Then
                        WriteOffAccount.Code = oProduct.GLSubsystemAccountDefaults.WriteoffAccountString
                    End If
                    If Not DisableNotifyPropertyChange Then
                        OnPropertyChange("WriteOffAccount", String.Empty, WriteOffAccountString)
                    End If
                End If

                If CanWrite("CancellationAccount") Then
                    ' From here on, fields are filled only from subsystem defaults and only while
                    ' blank, so values already entered survive repeated calls from
                    ' OnProductPropertyChange.
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(CancellationAccountString) Then
                        CancellationAccount.Code = oProduct.GLSubsystemAccountDefaults.CancellationAccountString
                    End If
                End If

                If CanWrite("DiscountAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(DiscountAccountString) Then
                        DiscountAccount.Code = oProduct.GLSubsystemAccountDefaults.DiscountAccountString
                    End If
                End If

                If CanWrite("DeferredDiscountAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(DeferredDiscountAccountString) Then
                        DeferredDiscountAccount.Code = oProduct.GLSubsystemAccountDefaults.DeferredDiscountAccountString
                    End If
                End If

                If CanWrite("AgencyDiscAccount") Then
                    If ParentFundAccountDefaultsExist AndAlso Not String.IsNullOrEmpty(oProduct.ParentFundInfo.AccountDefaults.AgencyDiscAccountString) Then
                        AgencyDiscAccount.Code = oProduct.ParentFundInfo.AccountDefaults.AgencyDiscAccountString
                    ElseIf ProductDefaultsExist Then
                        AgencyDiscAccount.Code = oProduct.GLSubsystemAccountDefaults.AgencyDiscAccountString
                    End If
                    If Not DisableNotifyPropertyChange Then
                        OnPropertyChange("AgencyDiscAccount", String.Empty, AgencyDiscAccountString)
                    End If
                End If

                If CanWrite("AgencyDeferredDiscAccount") Then
                    If ParentFundAccountDefaultsExist AndAlso Not String.IsNullOrEmpty(oProduct.ParentFundInfo.AccountDefaults.AgencyDeferredDiscAccountString) Then
                        AgencyDeferredDiscAccount.Code = oProduct.ParentFundInfo.AccountDefaults.AgencyDeferredDiscAccountString
                    ElseIf ProductDefaultsExist Then
                        AgencyDeferredDiscAccount.Code = oProduct.GLSubsystemAccountDefaults.AgencyDeferredDiscAccountString
                    End If
                    If Not DisableNotifyPropertyChange Then
                        OnPropertyChange("AgencyDeferredDiscAccount", String.Empty, AgencyDeferredDiscAccountString)
                    End If
                End If

                If CanWrite("TradeForServicesAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(TradeForServicesAccountString) Then
                        TradeForServicesAccount.Code = oProduct.GLSubsystemAccountDefaults.TradeForServicesAccountString
                    End If
                End If

                If CanWrite("SpaceCreditAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(SpaceCreditAccountString) Then
                        SpaceCreditAccount.Code = oProduct.GLSubsystemAccountDefaults.SpaceCreditAccountString
                    End If
                End If

                If CanWrite("InKindExpenseAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(InKindExpenseAccountString) Then
                        InKindExpenseAccount.Code = oProduct.GLSubsystemAccountDefaults.InKindExpenseAccountString
                        If Not DisableNotifyPropertyChange Then
                            OnPropertyChange("InKindExpenseAccount", String.Empty, InKindExpenseAccountString)
                        End If
                    End If
                End If
                If CanWrite("FundRaisingAssetAccount") Then
                    If ProductDefaultsExist AndAlso String.IsNullOrEmpty(FundRaisingAssetAccountString) Then
                        FundRaisingAssetAccount.Code = oProduct.GLSubsystemAccountDefaults.FundRaisingAssetAccountString
                        If Not DisableNotifyPropertyChange Then
                            OnPropertyChange("FundRaisingAssetAccount", String.Empty, FundRaisingAssetAccountString)
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Once a non-cancelled order references this product and begin date, every account,
        ''' revenue and tax field is locked. This method never unlocks them.
        ''' </summary>
        Private Sub SetAccountsReadOnly()
            If DoesNonCancelledOrderExistsForAccount() Then
                [ReadOnly]("ARAccount") = True
                [ReadOnly]("PplAccount") = True
                [ReadOnly]("WriteOffAccount") = True
                [ReadOnly]("CancellationAccount") = True
                [ReadOnly]("DiscountAccount") = True
                [ReadOnly]("DeferredDiscountAccount") = True
                [ReadOnly]("AgencyDiscAccount") = True
                [ReadOnly]("AgencyDeferredDiscAccount") = True
                [ReadOnly]("TradeForServicesAccount") = True
                [ReadOnly]("SpaceCreditAccount") = True
                [ReadOnly]("DeferredShippingAccount") = True
                [ReadOnly]("DeferredShippingAccount") = True
                [ReadOnly]("ARAccountCompanyNumber") = True
                [ReadOnly]("RevenueRecogMethodCode") = True
                [ReadOnly]("TaxableFlag") = True
                [ReadOnly]("ForceVatFlag") = True
                [ReadOnly]("TaxCategoryCode") = True
                [ReadOnly]("VATCategoryCode") = True
                [ReadOnly]("VatCountry") = True
            End If
        End Sub

        ''' <summary>
        ''' Unlike DoesOrderExistsForAccount, this method excludes lines with status "C" or "R",
        ''' runs even without a begin date and records no validation issue. A failed query counts as
        ''' no orders.
        ''' </summary>
        Private Function DoesNonCancelledOrderExistsForAccount() As Boolean
            Dim rowCount As Boolean = False
            Dim Result As IQueryResult = Nothing
            Dim ordersCount As New ExistsRequest("OrdersCount")

            With ordersCount
                .Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", MyBase.ProductId.ToString, ParameterDirection.Input, QueryOperatorType.Equal)
                .QueryParameters.Add("ORDER_DETAIL", "ACCOUNT_BEGIN_DATE", "ACCOUNT_BEGIN_DATE", EffectiveBeginDate, ParameterDirection.Input, QueryOperatorType.Equal)
                ' Both conditions apply to the same column, so each needs its own parameter name.
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE_C", "C", ParameterDirection.Input, QueryOperatorType.NotEqual)
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE_R", "R", ParameterDirection.Input, QueryOperatorType.NotEqual)
                Result = App.Execute(ordersCount)
                If Result.Success Then
                    rowCount = Result.DataSet.Tables(0).Rows.Count > 0
                End If
            End With

            Return rowCount
        End Function

#End Region

#Region "BObject methods"

        ''' <summary>
        ''' Seeds a newly built row from its parent product. The order matters: subsystem flags come
        ''' first, then subsystem-specific rules, then the product id and begin date, then account
        ''' codes copied from defaults or from the latest existing account, and finally attribute
        ''' refreshes.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            Dim MyProduct As CalnenixI.ProductInfo.IProduct
            MyBase.BuildRow()

            ' Rows whose container belongs to something other than a product keep only the base
            ' row setup.
            If Not TypeOf Container.ParentObject Is IProduct Then
                Exit Sub
            End If

            MyProduct = Container.ParentObject

            ' For these subsystems new accounts start non-taxable, which also clears any tax and
            ' VAT codes through the TaxableFlag setter.
            If StringInArr(Subsystem, New String() {"ADV", "SUB", "FND", "INV", "MBR", "MTG", "CRT", "MISC", "XBT", "ECD", "FAC"}) Then
                TaxableFlag = False
            End If

            If StringsEqual(Subsystem, "FAC") Then
                SetReadonlyRequiredForFacility()
            End If

            ' default for fnd products
            If StringsEqual(Subsystem, "FND") Then
                ' The method is set before the fund raising rules run, because those rules lock
                ' RevenueRecogMethodCode.
                RevenueRecogMethodCode.Code = "INVOICE"
                SetReadonlyRequiredForFundRaising()
            End If

            ' Without GL subsystem defaults the method stops here, so ProductId, the begin date,
            ' the copied accounts and the final attribute refresh are all skipped.
            If MyProduct.GLSubsystemAccountDefaults Is Nothing Then Exit Sub
            ' This goes through the ProductId setter: it reloads Product, asserts
            ' InvalidProductIssue and recomputes account attributes.
            ProductId = MyProduct.ProductId
            If StringsEqual(Subsystem, "MBR") Then
                RevenuePeriods = 12
            End If

            If MyProduct.Accounts.Count = 1 Then
                ' With one account the begin date comes from the product's available date through
                ' the validating setter, which reverts it on overlap, and the accounts come from
                ' the defaults.
                EffectiveBeginDate = MyProduct.AvailableDate
                SetDefualtAccounts(MyProduct)
            Else
                Dim LastAccount As CalnenixI.ProductInfo.IProductAccount = Nothing
                For Each Account As CalnenixI.ProductInfo.IProductAccount In MyProduct.Accounts
                    ' Keeps the account with the latest begin date; on equal dates the first one
                    ' seen is kept.
                    If LastAccount Is Nothing OrElse Account.EffectiveBeginDate > LastAccount.EffectiveBeginDate Then
                        LastAccount = Account
                    End If
                Next

                If Not LastAccount Is Nothing Then
                    If CanWrite("ARAccount") Then
                        ARAccount.Code = LastAccount.ARAccountString
                        PplAccount.Code = LastAccount.PplAccountString
                    End If
                    If CanWrite("WriteOffAccount") Then
                        WriteOffAccount.Code = LastAccount.WriteOffAccountString
                    End If
                    If CanWrite("CancellationAccount") Then
                        CancellationAccount.Code = LastAccount.CancellationAccountString
                    End If
                    If CanWrite("DiscountAccount") Then
                        DiscountAccount.Code = LastAccount.DiscountAccountString
                    End If
                    If CanWrite("DeferredDiscountAccount") Then
                        DeferredDiscountAccount.Code = LastAccount.DeferredDiscountAccountString
                    End If
                    If CanWrite("AgencyDiscAccount") Then
                        AgencyDiscAccount.Code = LastAccount.AgencyDiscAccountString
                    End If
                    If CanWrite("AgencyDeferredDiscAccount") Then
                        AgencyDeferredDiscAccount.Code = LastAccount.AgencyDeferredDiscAccountString
                    End If
                    If CanWrite("TradeForServicesAccount") Then
                        TradeForServicesAccount.Code = LastAccount.TradeForServicesAccountString
                    End If
                    If CanWrite("SpaceCreditAccount") Then
                        SpaceCreditAccount.Code = LastAccount.SpaceCreditAccountString
                    End If
                    ' The in-kind and asset accounts are copied only for "FND" products, judged by
                    ' the loaded Product child.
                    If Product.IsFNDProduct Then
                        If CanWrite("InKindExpenseAccount") Then
                            InKindExpenseAccount.Code = LastAccount.InKindExpenseAccountString
                        End If
                        If CanWrite("FundRaisingAssetAccount") Then
                            FundRaisingAssetAccount.Code = LastAccount.FundRaisingAssetAccountString
                        End If
                    End If
                End If
            End If

            ' The company number comes from the account master only when one is available;
            ' otherwise the current value is kept.
            If Not AccountMaster Is Nothing Then ARAccountCompanyNumber = AccountMaster.CompanyNumberString

            ' The list-changed event is raised so bound views show the defaults filled in above.
            If Not Container Is Nothing Then DirectCast(Container, BusinessObjectCollection).RaiseListChanged()
            SetReadOnlyAttributeForTaxAndVAT()
            SetRevenueRecognitionFieldsAttributes()
        End Sub
        ''' <summary>
        ''' Reapplies every attribute rule after loading. SetAccountsReadOnly runs after the methods
        ''' that unlock fields, so order-based locks are not undone.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            SetReadonlyAttributeForAccounts()
            SetReadOnlyAttributeForTaxAndVAT()
            SetAccountsReadOnly()
            SetRevenueRecognitionFieldsAttributes()
        End Sub
        ''' <summary>
        ''' SubscriptionRecognitionDate is editable and required only when the recognition method is
        ''' "ISSUE", and read-only and optional otherwise.
        ''' </summary>
        Private Sub SetRevenueRecognitionFieldsAttributes()
            Dim IsReadOnly As Boolean = Not StringsEqual(RevenueRecogMethodCodeString, "ISSUE", True)
            [ReadOnly]("SubscriptionRecognitionDate") = IsReadOnly
            Required("SubscriptionRecognitionDate") = Not IsReadOnly
        End Sub

#End Region
        ''' <summary>
        ''' Under "FND" the agency discount account is mirrored into DeferredDiscountAccount while
        ''' that field is writable.
        ''' </summary>
        Public Overrides Property AgencyDiscAccount As ICode
            Get
                Return MyBase.AgencyDiscAccount
            End Get

            Set(value As ICode)
                MyBase.AgencyDiscAccount = value
                If Subsystem = "FND" AndAlso CanWrite("DeferredDiscountAccount") Then
                    DeferredDiscountAccount.Code = value.Code
                End If
            End Set
        End Property
        ''' <summary>
        ''' Replicate the call from product
        ''' </summary>
        ''' <param name="PropertyName"></param>
        ''' <remarks></remarks>
        Public Overrides Sub OnProductPropertyChange(PropertyName As String)
            ' A product type change re-runs the type-dependent rules for "FND" and "FAC" only.
            If PropertyName = "ProductTypeCode" Then
                If Subsystem = "FND" Then
                    SetReadonlyRequiredForFundRaising()
                End If

                If Subsystem = "FAC" Then
                    SetReadonlyRequiredForFacility()
                End If
            End If

            ' Every product property change re-applies the defaults, which overwrites writable
            ' AR/PPL, write-off and agency accounts.
            SetDefualtAccounts(Product)
        End Sub

        Public Overrides Sub Validate()
            Dim Accounts As CalnenixGL.IGLAccountMasters

            ' The base validation runs first; the company number lookup and tax checks follow.
            MyBase.Validate()

            ' The company number is refreshed only for new or modified accounts, and only when
            ' exactly one GL account master matches; zero or several matches keep the previous
            ' value.
            If ObjectState = BusinessObjectState.New_Object OrElse ObjectState = BusinessObjectState.Modified_Object Then
                Accounts = DirectCast(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), CalnenixGL.IGLAccountMasters)
                Accounts.Fill(BusinessContext.OrgId, ARAccountString)
                If Accounts.Count = 1 Then
                    ARAccountCompanyNumber = Accounts(0).CompanyNumberString
                End If
            End If


            ' For taxable accounts, the stored code strings are synced from the current code
            ' objects before the missing-category check below.
            If TaxableFlag Then
                If Not StringsEqual(TaxCategoryCodeString, TaxCategoryCode.Code) Then
                    TaxCategoryCodeString = TaxCategoryCode.Code
                End If

                If Not StringsEqual(VATCategoryCodeString, VATCategoryCode.Code) Then
                    VATCategoryCodeString = VATCategoryCode.Code
                End If
            End If

            ' The issue applies when the account is taxable and neither a tax category nor a VAT
            ' category is set.
            TaxCategoryNotDefinedIssue.Assert(Me, TaxableFlag AndAlso String.IsNullOrEmpty(TaxCategoryCodeString) AndAlso String.IsNullOrEmpty(VATCategoryCodeString))

        End Sub

#Region "IsBeginDateValid"
        ''' <summary>
        ''' Runs three checks in order, each asserting its own InvalidDateIssue type, and returns
        ''' False at the first failure. The checks are an end date before the begin date (only when
        ''' an end date is set), an empty begin date, and a conflict with a sibling in the
        ''' container.
        ''' </summary>
        Public Overrides ReadOnly Property IsBeginDateValid() As Boolean
            Get
                Dim Account As CalnenixI.ProductInfo.IProductAccount
                Dim Accounts As CalnenixI.ProductInfo.IProductAccounts = Container
                Dim Res As Boolean

                Res = EffectiveEndDate <> Date.MinValue AndAlso
                    EffectiveBeginDate > EffectiveEndDate

                InvalidDateIssue.Assert(Res, Me, ProductInfoEnumerations.InvalidDateissueType.EndBeforeBeginYear)
                If Res Then Return False

                Res = False
                If EffectiveBeginDate = Date.MinValue Then
                    Res = True
                End If

                InvalidDateIssue.Assert(Res, Me, ProductInfoEnumerations.InvalidDateissueType.CannotBeEmpty)
                If Res Then Return False

                ' Siblings are told apart by UniqueKey. Only a sibling that begins later than this
                ' account counts as overlapping. Example: a sibling starting earlier with an open
                ' end is accepted, and a sibling starting later is rejected.
                For Each Account In Accounts
                    If Not StringsEqual(Account.UniqueKey, UniqueKey) Then
                        Res = False
                        If (Account.EffectiveBeginDate.Date < EffectiveBeginDate AndAlso Account.EffectiveEndDate <> Date.MinValue AndAlso Account.EffectiveEndDate.Date < EffectiveBeginDate) Then
                            'do nothing
                        ElseIf (Account.EffectiveBeginDate.Date < EffectiveBeginDate AndAlso Account.EffectiveEndDate.Date = Date.MinValue) Then
                            'do nothing
                        ElseIf (Account.EffectiveBeginDate.Date > EffectiveBeginDate) Then
                            Res = True
                        End If
                        InvalidDateIssue.Assert(Res, Me, ProductInfoEnumerations.InvalidDateissueType.OverlappingDate)
                        If Res Then
                            Return False
                        End If
                    End If
                Next
                Return True
            End Get
        End Property
#End Region

#Region "IsOrderExistsForAccount"
        ''' <summary>
        ''' Works on the in-memory Orders collection rather than a query. It adds the
        ''' OrderExistsIssue only when it is absent and removes it when there are no orders.
        ''' </summary>
        Public Overrides ReadOnly Property IsOrderExistsForAccount() As Boolean
            Get
                Dim SKey As String = OrderExistsIssue.GetKey(Me)

                If Orders.Count > 0 Then
                    If Not ValidationIssues.Contains(SKey) Then
                        ValidationIssues.Add(New OrderExistsIssue(Me, "Account"))
                    End If
                    Return True
                Else
                    If ValidationIssues.Contains(SKey) Then
                        ValidationIssues.Remove(SKey)
                    End If
                    Return False
                End If
            End Get
        End Property
#End Region

#End Region

    End Class
End Namespace

' Validates a product's setup before it can be marked valid, and holds the helpers that set up
' product defaults, package pricing and advertising fields. ValidateProduct is the entry point. It
' runs the status check and then the rule checks that apply to the product's kind. Each check
' appends text to one shared StringBuilder, and ValidFlag becomes True only when that builder ends
' up empty. The text is then filed as a single ValidateProductInformationIssue, which replaces the
' issue left by the previous run.
Imports System.Globalization
Imports System.Text

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Extensions.Collections
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.ExceptionHandling

Imports CALNENIX.Enumerations
Imports Milerel.DataServices.Common
Imports CALNENIX.API.UtilityInfo
Imports CALNENIX.API.CurrencyInfo
Imports Milerel.DataServices.CustomerSetup

Namespace ProductInfo
Partial Public Class Product
    Inherits Generated.ProductInfo.Product

#Region "Declarations"

#End Region

#Region "Methods"

#Region "Validation"

    ''' <summary>
    ''' Looks for the first rate code that is flagged as default and whose rate structure matches
    ''' the organization's default rate structure for the current org unit. Its prices are then
    ''' checked in turn, and the sub stops at the first price error it finds, so at most one price
    ''' message is added.
    ''' </summary>
    Private Sub ValidateRateCode(ByRef ErrorMessage As StringBuilder)

        Dim strCurrencyCode As String = CachedApplicationData.ApplicationDataCache. _
                                            ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
        Dim blnIssueRateFound As Boolean = False
        Dim blnDefaultCurrencyFound As Boolean = False
        Dim blnCurrencyLockValid As Boolean = False

        Dim thisRateCode As IProductRateCode = Nothing
        For Each rc As IProductRateCode In RateCodes
            If (rc.DefaultRateFlag AndAlso Utilities.StringsEqual(CachedApplicationData. _
                ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me. _
                    BusinessContext.OrgUnitId).RateStructure, rc.RateStructureString)) Then
                thisRateCode = rc
                Exit For
            End If
        Next

        If thisRateCode Is Nothing Then
            ErrorMessage.Append(Environment.NewLine)
            ErrorMessage.Append("Product default rate code is not defined")
        End If

        Dim defaultPrice As IProductPricing = Nothing
        ' Prices are matched against the locked currency when one is set, and against the
        ' organization's currency otherwise.
        Dim CurrencyToSearch As String = ""

        If Not CurrencyLockCodeString.Length > 0 Then
            CurrencyToSearch = strCurrencyCode
        Else
            CurrencyToSearch = CurrencyLockCodeString
        End If

        If Not thisRateCode Is Nothing Then
            For Each price As IProductPricing In thisRateCode.PricingList
                ' A price counts when it has no end date (Date.MinValue) or ends on or after
                ' AvailableDate. defaultPrice ends up holding the last counting price in list
                ' order. The issue-rate test passes if any counting price begins on or before
                ' AvailableDate. For example, a price that starts ten days before AvailableDate
                ' with no end date satisfies both.
                If price.PriceEndDate = Date.MinValue OrElse price.PriceEndDate >= Me.AvailableDate Then
                    If Not blnIssueRateFound Then
                        If price.PriceBeginDate <= Me.AvailableDate Then
                            blnIssueRateFound = True
                        End If
                    End If
                    defaultPrice = price
                End If
                ' The currency tests look at every price in the rate code, not only those that
                ' count by date.
                If CALNENIX.Common.Utilities.StringsEqual(price.CurrencyCodeString, strCurrencyCode) Then
                    blnDefaultCurrencyFound = True
                End If
                If Not blnCurrencyLockValid Then
                    If CALNENIX.Common.Utilities.StringsEqual(price.CurrencyCodeString, CurrencyToSearch) Then
                        blnCurrencyLockValid = True
                    End If
                End If
            Next

            If defaultPrice Is Nothing Then
                ErrorMessage.Append("No price defined for default rate code")
                Exit Sub
            End If

            If Not blnIssueRateFound Then
                ErrorMessage.Append("At least one price must be defined with a 'Valid from' date that is equal to the product 'Available from' date.")
                Exit Sub
            End If

            ' The organization currency is required only when no currency lock is set. With a
            ' lock, the next test asks for a price in the locked currency instead.
            If Not defaultPrice Is Nothing AndAlso CurrencyLockCodeString.Length = 0 AndAlso Not blnDefaultCurrencyFound Then
                ErrorMessage.Append("No price has been set up in ")
                ErrorMessage.Append(CachedApplicationData. _
                            ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCode.Description)
                ErrorMessage.Append(" and no other currency has been 'locked' for this product.")
                Exit Sub
            End If

            If Not defaultPrice Is Nothing AndAlso Not blnCurrencyLockValid AndAlso Not CurrencyLockCode Is Nothing Then
                ErrorMessage.Append("This product has been locked to ")
                ErrorMessage.Append(CurrencyLockCode.Description)
                ErrorMessage.Append(", but no price has been defined in that currency.")
            End If
        End If


    End Sub

    Private Sub ValidateRevenueRecognition(ByRef ErrorMessage As StringBuilder)

        Dim thisRevenue As IProductRevenueDistribution = Nothing

        ' Skipped only for fund products whose CreateTransactionFlag is off. Every non-fund
        ' product is always checked.
        If Not (Me.CreateTransactionFlag OrElse Not Me.IsFNDProduct) Then
            Exit Sub
        End If

        For Each revGroup As IProductRevenueDistributionMaster In RevenueDistributionMasters
            For Each revenue As IProductRevenueDistribution In revGroup.RevenueAccounts
                If revenue.EffectiveBeginDate <= Me.AvailableDate Then
                    ' A distribution is in effect when it starts on or before AvailableDate and
                    ' either ends on or after it or has a null end date column, which is treated
                    ' as open-ended. Exit For leaves only the inner loop, but any match is enough
                    ' for the check below.
                    If revenue.EffectiveEndDate >= Me.AvailableDate OrElse revenue.SourceRow.IsNull("EFFECTIVE_END_DATE") Then
                        thisRevenue = revenue
                        Exit For
                    End If
                End If
            Next
        Next

        If thisRevenue Is Nothing Then
            ErrorMessage.Append(Environment.NewLine)
            ErrorMessage.Append("Product revenue distribution is not defined")
        End If

    End Sub

    Private Sub ValidateINVProduct(ByRef ErrorMessage As StringBuilder)

        Dim hasValidDetail As Boolean = False

        For Each detail As IInventoryProductDetail In InventoryProduct.Details

            ' A detail qualifies when its priority is positive, or when its priority is zero and
            ' its warehouse has the POS flag set. Negative priorities never qualify.
            If detail.PrioritySeq > 0 Then
                hasValidDetail = True
            ElseIf detail.PrioritySeq = 0 AndAlso detail.WarehouseInfo.PosFlag Then
                hasValidDetail = True
            End If

            If hasValidDetail Then
                Exit For
            End If

        Next

        If Not hasValidDetail Then
            ErrorMessage.Append(Environment.NewLine)
            ErrorMessage.Append("Product inventory is not defined")
        End If

    End Sub

    Private Sub ValidateSubscriptionProduct(ByRef ErrorMessage As StringBuilder)

        Dim blnHasValidIssue As Boolean = False

        For Each issue As ISubscriptionIssue In SubscriptionProduct.Issues

            ' An issue is valid only if its date is strictly after today's server date and its
            ' fulfill_date column is still null. An issue dated today does not count.
            If issue.IssueDate > [Global].App.ServerDateTime.Date Then
                If issue.SourceRow.IsNull("fulfill_date") Then
                    blnHasValidIssue = True

                    Exit For
                End If
            End If

        Next

        If Not blnHasValidIssue Then
            ErrorMessage.Append(Environment.NewLine)
            ErrorMessage.Append("Product does not have Valid Issue dates")
        End If

    End Sub

    Private Sub ValidateFNDProduct(ByRef ErrorMessage As StringBuilder)
        Dim rateCodeWithAgencyDiscFound As Boolean = False

        ' Account checks apply only when at least one rate code carries a positive agency
        ' discount.
        For Each rc As IProductRateCode In RateCodes
            If rc.AgencyDiscountPct > 0 Then
                rateCodeWithAgencyDiscFound = True
                Exit For
            End If
        Next

        If rateCodeWithAgencyDiscFound Then
            For Each acc As IProductAccount In Accounts
                ' The test uses the product's type, not the account's. PLEDGE needs both the
                ' discount and the deferred discount accounts, while CASH and MATCHING_GIFT need
                ' only the discount account. Other types are not checked. Exit For makes sure the
                ' message is added at most once.
                Select Case ProductTypeCodeString.ToUpper
                    Case Is = "PLEDGE"
                        If acc.AgencyDiscAccountString.Length = 0 OrElse _
                           acc.AgencyDeferredDiscAccountString.Length = 0 Then
                            ErrorMessage.Append(Environment.NewLine)
                            ErrorMessage.Append("Agency Accounts are required for product where Agency Discount is set")
                            Exit For
                        End If
                    Case Is = "CASH", "MATCHING_GIFT"
                        If acc.AgencyDiscAccountString.Length = 0 Then
                            ErrorMessage.Append(Environment.NewLine)
                            ErrorMessage.Append("Agency Accounts are required for product where Agency Discount is set")
                            Exit For
                        End If

                End Select

            Next
        End If

    End Sub

    Private Sub ValidateDCDProduct(ByRef ErrorMessage As StringBuilder)
        Dim hasDCD As Boolean = False
        Dim bo As IBusinessObject

        ' The product passes if any DCD file object carries this ProductId.
        bo = DCDFiles.FindObject("ProductId", ProductId)
        If Not bo Is Nothing Then
            hasDCD = True
        End If

        If Not hasDCD Then
            ErrorMessage.Append(Environment.NewLine)
            ErrorMessage.Append("At least one file needs to be associated with this digital product.")
        End If
    End Sub

    Private Sub ValidateUmbrellaProduct(ByRef errorMessage As StringBuilder)
        Dim hasProducts As Boolean = False

        ' Fails when no multi-group options are attached to the umbrella product.
        If Me.ProductMultiGroupOptions.Count = 0 Then
            If Not hasProducts Then
                errorMessage.Append(Environment.NewLine)
                errorMessage.Append("At least one product needs to be associated with this Umbrella product.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the full validation when a user asks for it or when the runtime parameter enables auto
    ''' validation. Otherwise the function ends without a Return, so it yields False, the Boolean
    ''' default, and runs no checks.
    ''' </summary>
    Public Overloads Overrides Function ValidateProduct(ByVal IsValidatedManually As Boolean) As Boolean
        If IsValidatedManually OrElse [Global].App.ApplicationRuntimeParameters.AutoValidateProductSetup Then
            Return Me.ValidateProduct()
        End If
    End Function

    Public Overloads Overrides Function ValidateProduct() As Boolean
        Dim errorMessage As New StringBuilder
        Dim hasDiscontinuedInventory As Boolean = False

        ' Clears the issue left by the previous run so that only this run's findings are filed.
        Me.ValidationIssues.Remove(ValidateProductInformationIssue.GetKey(Me))
        InvalidPrintDigitalRelationshipIssue.Assert(False, Me, "")
        ' Any status other than "A" fails, with one exception. An inventoried product with status
        ' "D" passes while some active warehouse detail still has quantity above zero, and fails
        ' with the out-of-stock message once none does.
        If Not CALNENIX.Common.Utilities.StringsEqual(Me.ProductStatusCodeString, "A") Then
            'Cannot Add Inventory Product with Discontinued Inventoried Product that is out of stock.
            'Discontinued Inventoried Product that is out of stock.
            If Me.IsINVProduct AndAlso Me.InventoryProduct.InventoriedFlag _
            AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.ProductStatusCodeString, "D") Then
                For Each inventoryDetail As IInventoryProductDetail In Me.InventoryProduct.Details
                    'as per requirement WO#127082-13 - resort only active warehouses who have inventory and not the inactive warehouses.
                    If inventoryDetail.ActiveFlag AndAlso inventoryDetail.AvailableQuantity > 0 Then
                        hasDiscontinuedInventory = True
                        Exit For
                    End If
                Next
                If Not hasDiscontinuedInventory Then
                    'ENT-27103: No validation message is displayed as Invalid due to Discontinued Product that is out of stock.
                    errorMessage.Append("Discontinued Inventoried Product is out of stock. ")
                End If
            Else
                errorMessage.Append("Product is not active. ")
            End If
        End If

        ' These two checks, like every later check, append to the same builder, so all failures
        ' end up in one message.
        Me.ValidateRateCodeINVStandingProduct(errorMessage)

        Me.ValidateComponents(errorMessage)

        ' Products that require accounts get the account, rate code and revenue checks, followed
        ' by at most one check for their kind. The order of the ElseIf chain decides which kind
        ' wins when a product matches more than one.
        If Me.IsAccountsRequired() Then
            'Products with Accounts Required value as TRUE.
            Me.ValidateProductAccount(errorMessage)
            Me.ValidateRateCode(errorMessage)
            Me.ValidateRevenueRecognition(errorMessage)
            If Me.IsINVProduct AndAlso Me.InventoryProduct.InventoriedFlag Then
                Me.ValidateINVProduct(errorMessage)
            ElseIf Me.IsSubscriptionProduct Then
                ' Issue dates are checked only while the product is not yet valid. Once ValidFlag
                ' is True, later runs skip this check.
                If Not Me.ValidFlag Then
                    Me.ValidateSubscriptionProduct(errorMessage)
                End If
            ElseIf Me.IsFNDProduct Then
                Me.ValidateFNDProduct(errorMessage)
            ElseIf Me.IsXBTProduct() Then
                'ENT-26025-validate for the primary location if defined for the Exhibition PRoduct.
                If String.IsNullOrEmpty(MyBase.ParentProductInfo.ExhibitionProduct.Location) Then
                    errorMessage.Append(Environment.NewLine)
                    errorMessage.Append("Primary location is not defined")
                End If
            End If
        ElseIf Me.IsINVProduct() AndAlso Me.ZeroPriceFlag AndAlso Me.InventoryProduct.InventoriedFlag Then
            'Products with Accounts Required value as FALSE.
            'For Donation Inventory Products, when Accountsrequired value is dissabled, ZeroPriceflag value is made as TRUE.
            Me.ValidateINVProduct(errorMessage)
        ElseIf Me.IsUmbrellaProduct Then
            'ENT-18400-Umbrella Product
            Me.ValidateUmbrellaProduct(errorMessage)
        End If

        ' The digital file check runs whatever the accounts setting is.
        If Me.IsDCDProduct Then
            Me.ValidateDCDProduct(errorMessage)
        End If

        ' An expiration date of DateTime.MinValue means none is set, and the comparison is
        ' skipped.
        If MyBase.ExpirationDate <> DateTime.MinValue AndAlso Me.ExpirationDate < Me.AvailableDate Then
            errorMessage.Append(Environment.NewLine)
            errorMessage.Append("Expiration Date cannot be earlier than the product Available Date.")
        End If

        ' ValidFlag is assigned only when its value actually changes. It ends up True exactly when
        ' no check added text.
        If Not ValidFlag = (errorMessage.Length = 0) Then
            ValidFlag = (errorMessage.Length = 0)
        End If

        If errorMessage.Length > 0 Then
            ' All collected messages go into one issue, so a caller sees them together.
            Me.ValidationIssues.Add(New ValidateProductInformationIssue(Me, errorMessage.ToString()))

        End If

        Return ValidFlag

    End Function

    ''' <summary>
    ''' Returns Attributes with application questions populated sorted by the application Question Order
    ''' </summary>
    Public Overrides ReadOnly Property ProductQuestions As IApplicationProductQuestions
        Get
            'Sort the questions by the Question Order
            MyBase.ProductQuestions.Sort(New ISortPropertyInfo() _
                                      {New SortPropertyInfo("SortOrder", SortDirection.Ascending),
                                       New SortPropertyInfo("ApplicationQuestionId", SortDirection.Ascending)})
            ' Sorts the base collection in place on every read, by SortOrder and then by
            ' ApplicationQuestionId to break ties.
            Return MyBase.ProductQuestions
        End Get
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Returns True if the product's own pricing list holds a price whose currency matches neither
    ''' the given code nor the organization's currency. It returns False when the list is empty or
    ''' the code is empty. For example, with USD as the organization currency and EUR as the
    ''' argument, prices in USD and EUR give False, and adding a GBP price gives True.
    ''' </summary>
    Private Function IsPriceExistsForAnotherCurrency(ByVal CurrencyCode As String) As Boolean
        Dim blnReturnValue As Boolean = False

        If PricingList.Count > 0 AndAlso CurrencyCode.Length > 0 Then

            For Each itm As IProductPricing In PricingList
                If Not CALNENIX.Common.Utilities.StringsEqual(itm.CurrencyCodeString, CurrencyCode) AndAlso Not _
                    CALNENIX.Common.Utilities.StringsEqual(itm.CurrencyCodeString, CachedApplicationData.ApplicationDataCache. _
                        ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString) Then
                    blnReturnValue = True
                    Exit For
                End If
            Next itm
        End If

        Return blnReturnValue
    End Function

    Private Sub SetSaleQuantityFields()
        ' Each field is made writable and zeroed first, so the reset applies even if an earlier
        ' call locked it.
        With Me.AdvertisingProduct
            .[ReadOnly]("RestrictedSaleQuantity") = False
            .RestrictedSaleQuantity = 0
            .[ReadOnly]("RestrictedSoldQuantity") = False
            .RestrictedSoldQuantity = 0
            .[ReadOnly]("RestrictedRemainingForSaleQuantity") = False
            .RestrictedRemainingForSaleQuantity = 0
        End With

        ' The sale quantity stays editable unless the media type is TERM_BASED. The sold and
        ' remaining quantities are always read-only afterwards.
        Me.AdvertisingProduct.[ReadOnly]("RestrictedSaleQuantity") = CALNENIX.Common.Utilities.StringsEqual(AdvertisingMediaInfo.MediaTypeCodeString, "TERM_BASED")

        Me.AdvertisingProduct.[ReadOnly]("RestrictedSoldQuantity") = True
        Me.AdvertisingProduct.[ReadOnly]("RestrictedRemainingForSaleQuantity") = True
    End Sub

    Private Sub CheckForInactiveMedia()
        If Not AdvertisingMediaInfo Is Nothing Then

            ' Raises the inactive media question only when the selected media's ActiveFlag is off.
            InactiveMediaIssue.Assert(Not AdvertisingMediaInfo.ActiveFlag, Me, "Selected Advertising Media is not active.Do you want to continue?")

            Dim i As CALNENIX.API.Core.Validation.IIssue = ValidationIssues.Item(InactiveMediaIssue.GetKey(Me))

            If Not i Is Nothing Then
                ' Nothing happens until the user has chosen a response. An unanswered issue stays
                ' in ValidationIssues.
                If Not i.Responses.SelectedResponse Is Nothing Then
                    ' A No answer clears ParentProduct. The issue is removed once
                    ' answered, so the question is asked again the next time.
                    If i.Responses.SelectedResponse.Value = i.Responses.Item(CALNENIX.API.Core.Validation.StandardResponseEnum.No).Value Then
                        SetNull("ParentProduct")
                    End If

                    ValidationIssues.Remove(i)
                End If
            End If
        End If
    End Sub
#End Region
#Region "Public Methods"

    ''' <summary>
    ''' Adds up one price per component and returns -1 when the package cannot be fully priced. A
    ''' positive PackageDiscountPct is then applied. For example, components priced 40 and 60 with a
    ''' 10 percent discount give 100 times 0.9, which is 90.
    ''' </summary>
    Private Function GetPackagePrice(ByVal Currency As String, ByVal IsForWeb As Boolean, ByVal IsDefaultPrice As Boolean, _
                                     Optional ByVal oCustomer As ICustomer = Nothing) As Decimal
        Dim dblTotal As Decimal = 0.0
        Dim i As Integer = 0
        Dim al As ArrayList = Nothing
        Dim nPackageRateStructure As New OrderDefaultStructure()
        Dim IRateStructures As IRateStructures = CachedApplicationData.ApplicationDataCache.RateStructures(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
        Dim oIRateStructure As IRateStructure = Nothing
        Dim pricing As IProductPricing = Nothing
        Dim component As IProductComponent = Nothing
        Dim slProdRateStructurePairs As SortedList = Nothing

        If Not oCustomer Is Nothing Then

            ' With a customer, the rate structures come from the customer and their bill-to
            ' customer, and each structure is tried in list order.
            al = nPackageRateStructure.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, oCustomer.MasterCustomerId, oCustomer.SubCustomerId, oCustomer.BillToCustomer.MasterCustomerId, oCustomer.BillToCustomer.SubCustomerId)
            slProdRateStructurePairs = New SortedList

            For i = 0 To al.Count - 1
                oIRateStructure = CType(IRateStructures.FindObject("Ratestructure", al.Item(i).ToString), CALNENIX.API.ProductInfo.IRateStructure)
                For Each component In Me.Components

                    ' SPECIFIC components are priced with their own rate structure and rate code.
                    ' The other components are priced with the rate structure being tried.
                    If component.RateMethodCodeString = "SPECIFIC" Then
                        pricing = component.ComponentProduct.PricingList.GetPrice(component.RateStructureString, component.RateCodeString, [Global].App.ServerDateTime.Date, Currency, IsForWeb)
                        If Not pricing Is Nothing Then
                            ' The list is keyed by component product id, so the first rate
                            ' structure that prices a product wins and later structures are
                            ' ignored for it.
                            If Not slProdRateStructurePairs.Contains(component.ComponentProduct.ProductId) Then
                                slProdRateStructurePairs.Add(component.ComponentProduct.ProductId, oIRateStructure.RateStructure)
                                dblTotal += pricing.Price
                            End If
                        End If
                    Else
                        pricing = component.ComponentProduct.PricingList.GetPrice(oIRateStructure.RateStructure, [Global].App.ServerDateTime.Date, Currency, IsForWeb)
                        If Not pricing Is Nothing Then
                            If Not slProdRateStructurePairs.Contains(component.ComponentProduct.ProductId) Then
                                slProdRateStructurePairs.Add(component.ComponentProduct.ProductId, oIRateStructure.RateStructure)
                                dblTotal += pricing.Price
                            End If
                        End If
                    End If
                Next
            Next

            ' A price of -1 is returned unless each component got a price. Two components that
            ' share a product id also leave the key count below the component count.
            If (slProdRateStructurePairs.Count <> Me.Components.Count OrElse slProdRateStructurePairs.Count = 0) Then
                dblTotal = -1
            End If

        Else

            For Each component In Me.Components
                ' Without a customer, the default price is used, or the member price when one is
                ' asked for. A missing member price falls back to the default price. If any
                ' component still has no price, the result is -1 and the loop stops.
                If IsDefaultPrice Then
                    pricing = component.ComponentProduct.PricingList.GetPrice([Global].App.ServerDateTime.Date, Currency, IsForWeb)
                Else
                    pricing = component.ComponentProduct.PricingList.GetMemberPrice(Currency, IsForWeb)
                End If

                If Not pricing Is Nothing Then
                    dblTotal += pricing.Price
                Else
                    If Not IsDefaultPrice Then
                        pricing = component.ComponentProduct.PricingList.GetPrice([Global].App.ServerDateTime.Date, Currency, IsForWeb)
                        If Not pricing Is Nothing Then
                            dblTotal += pricing.Price
                        Else
                            dblTotal = -1
                            Exit For
                        End If

                    Else
                        dblTotal = -1
                        Exit For
                    End If
                End If
            Next

        End If
        ' The discount is never applied to the -1 marker.
        If PackageDiscountPct > 0 AndAlso dblTotal <> -1 Then
            dblTotal *= (1 - (PackageDiscountPct / 100))
        End If

        Return dblTotal

    End Function

    ''' <summary>
    ''' Clears IsFilled on the named child, if that child exists, so it is no longer treated as
    ''' filled.
    ''' </summary>
    Private Sub RefreshChildObject(ByVal ChildObjectName As String)

        If Me.Children(ChildObjectName) IsNot Nothing Then

            Me.Children(ChildObjectName).IsFilled = False

        End If

    End Sub

    Protected Overridable Sub SetProductDefaults()
        OrganizationId = Me.BusinessContext.OrgId
        OrganizationUnitId = Me.BusinessContext.OrgUnitId
        MasterProductFlag = True
        ProductStatusCode.Code = "A"
        ' Formats today's server date with the current culture's short date pattern and parses it
        ' back with CDate, which gives a date-only value.
        ProductStatusDate = CDate(Format([Global].App.ServerDateTime.Date, DateTimeFormatInfo.CurrentInfo.ShortDatePattern))
        AvailableToOrdersFlag = True
        AvailableDate = CDate(Format([Global].App.ServerDateTime.Date, DateTimeFormatInfo.CurrentInfo.ShortDatePattern))
        ProductTypeCode.Code = "I"
        CreateTransactionFlag = True

        ' CreateTransactionFlag defaults to True and is made read-only for every product that is
        ' not a fund product.
        If Not Me.IsFNDProduct Then
            Me.[ReadOnly]("CreateTransactionFlag") = True
        End If

        PricingMethodCode.Code = C_DEFAULT_PRICINGMETHODCODE
        EnableDisableFundExclusiveFlags()
    End Sub

    Protected Overridable Sub SetDefaultsBySubSystem(ByVal Subsystem As CALNENIX.Enumerations.Subsystems)

        ' Converts the enum value to its member name and passes that name to the string overload.
        SetDefaultsBySubSystem([Enum].GetName(GetType(CALNENIX.Enumerations.Subsystems), Subsystem).ToString())

    End Sub

#End Region

#End Region

End Class
End Namespace

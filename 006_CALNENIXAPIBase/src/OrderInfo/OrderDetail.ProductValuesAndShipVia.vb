' Fills an order line's product-driven values (subsystem, pricing flags, pay priority, GL
' accounts, tax categories, revenue distribution and recognition codes, ship-via code and line
' status) from its product, product account and rate code. SetProductRelatedValues is the main
' entry. It calls GetRevenueDistributionDate and GetShipViaCode, and CanChangeAccountDates gates
' every account-related write. Ship-via resolution runs from customer or rate-code defaults down
' to line-level free or default codes, and it also updates the shared LineQualifiedForFreeShipping
' flag. Schema read-only flags are lifted only around specific writes and then restored, so later
' edits keep their protection.
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common.Components.OrderProcess
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace OrderInfo
    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Private Member Variables"
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Returns False only when there is no product, when a required product account is missing,
        ''' or when no revenue distribution master matches. Package and zero-price products take a
        ''' short path. Component-priced inventory stock items are cleared. All other lines get
        ''' accounts, ship-via, fund values, descriptions, education, market code and sales reps.
        ''' </summary>
        Private Function SetProductRelatedValues() As Boolean
            Dim blnHasAccountSetup As Boolean
            Dim oProductAccount As IProductAccount = Nothing
            'Set Recognition Status Code
            Dim strRevenueRecogMethodCode As String = String.Empty

            ' Every later step reads Product, so a line without one stops here without changing
            ' anything.
            If Product Is Nothing Then Return False

            'For package product, hardcode some values
            Me.PackageFlag = Product.IsPackageProduct
            ' Package lines always go to the "PCK" subsystem, pay immediately and have priority 0,
            ' whatever the product's own subsystem is.
            If Product.IsPackageProduct Then
                Me.Subsystem = "PCK"
                Me.PayFrequencyCode.Code = "IMMEDIATE"
                Me.PayPriority = 0
            Else
                Me.Subsystem = Product.SubsystemString
            End If

            Me.ProductCode = Product.ProductCode
            Me.ParentProduct = Product.ParentProduct
            Me.ProductTypeCode.Code = Product.ProductTypeCodeString

            Me.Description = Product.ShortName

            ' Package and zero-price lines never take payment or post invoices. Because of this
            ' branch, education, market code and sales-rep setup below never run for them.
            If Product.IsPackageProduct OrElse Product.ZeroPriceFlag = True Then
                Me.PayPriority = 0
                Me.AllowPaymentFlag = False
                Me.InvoicePostedFlag = False
                ' Only fills an empty ship-via, so a value already on the line is kept.
                If Me.ShipViaCodeString.Length = 0 Then
                    Me.ShipViaCode.Code = GetShipViaCode()
                End If
            Else
                ' A component-priced stock ("S") inventory product has its rate, rate structure
                ' and ship-via blanked and takes no payment, and it skips account setup.
                If Utilities.StringsEqual(Product.PricingMethodCodeString, "COMP") AndAlso Utilities.StringsEqual(Product.ProductTypeCodeString, "S") AndAlso Product.SubsystemString = "INV" Then

                    Me.RateCode.Code = ""
                    Me.RateStructure.Code = ""
                    Me.ShipViaCode.Code = ""
                    Me.AllowPaymentFlag = False
                Else

                    'Set the payment schedule, recognition status code, AR, PPL, taxes and billing account information
                    If Me.CanChangeAccountDates Then
                        'Products for all subsystems must have associated product account
                        Dim oProductAccounts As IProductAccounts = CType([Global].GetCollectionReadOnly(Me.OrganizationId, OrganizationUnitId, NamespaceEnum.ProductInfo, "ProductAccounts"), IProductAccounts)
                        ' Keeps only the accounts effective on the order date, where a null end
                        ' date means open-ended. The date is formatted invariantly so the filter
                        ' text does not depend on the culture.
                        oProductAccounts.Filter.Add(New FilterItem(String.Format("Product_Id = {0} AND EFFECTIVE_BEGIN_DATE <= '{1}' AND (EFFECTIVE_END_DATE IS NULL OR EFFECTIVE_END_DATE >= '{1}')", Product.ProductId, Functions.InvariantDateFormat(Me.OrderDate))))
                        oProductAccounts.Fill()
                        If oProductAccounts.Count > 0 Then
                            ' When several accounts match, whichever one the filled collection
                            ' holds last is used.
                            oProductAccount = oProductAccounts.Item(oProductAccounts.Count - 1)
                        End If
                        ' if FND,product account will not have processed at this point
                        blnHasAccountSetup = Not (Product.IsFNDProduct AndAlso Not Product.IsAccountSetupRequiredForFNDProduct)
                        ProductAccountInvalidIssue.Assert(Not (Not oProductAccount Is Nothing OrElse Not blnHasAccountSetup), Me, Nothing)
                        If oProductAccount Is Nothing Then
                            ' A missing account stops processing for every product except the fund
                            ' case above.
                            If blnHasAccountSetup Then Return False
                        End If

                        If Utilities.StringsEqual(Me.ProductTypeCodeString, "COMP") Then
                            Me.PayPriority = 0
                            Me.AllowPaymentFlag = False
                        Else
                            If Not oProductAccount Is Nothing Then
                                ' The subsystem priority sets the hundreds and the account
                                ' priority is added to it. For example, subsystem priority 3 with
                                ' account priority 5 gives 305.
                                Me.PayPriority = Me.SubSystemPriority * 100 + oProductAccount.PayPriority
                                Me.AllowPaymentFlag = True
                            Else
                                ' Without an account (the tolerated fund case) only the subsystem
                                ' part is used and payments are not allowed.
                                Me.PayPriority = Me.SubSystemPriority * 100
                                Me.AllowPaymentFlag = False
                            End If
                        End If

                        If Not oProductAccount Is Nothing Then
                            Me.ARAccount = oProductAccount.ARAccountString
                            Me.PplAccount = oProductAccount.PplAccountString
                        End If

                        ' Fund products look up a revenue distribution date only when they create
                        ' transactions. All other subsystems always need one, and a failed lookup
                        ' aborts the whole method.
                        If Not (Product.SubsystemString = "FND") OrElse (Product.SubsystemString = "FND" AndAlso Product.CreateTransactionFlag) Then
                            If Not GetRevenueDistributionDate() Then Return False
                        End If

                        If Not oProductAccount Is Nothing Then
                            Me.TaxCategoryCode.Code = oProductAccount.TaxCategoryCodeString
                            Me.VATCategoryCode.Code = oProductAccount.VATCategoryCodeString
                            Me.AccountBeginDate = oProductAccount.EffectiveBeginDate
                            ' Once an account is found, the pay frequency later defaults to
                            ' "IMMEDIATE" unless a pledge overrides it below.
                            strRevenueRecogMethodCode = "IMMEDIATE"
                        End If
                    End If

                    ' If the line has been voided then when editing the line we will not be getting the ship via value from database so
                    '  not reassigning it to the line.
                    If Me.ShipViaCodeString.Length = 0 Then
                        Me.ShipViaCode.Code = GetShipViaCode()
                    End If

                    ' The fund, campaign and appeal fields are unlocked before being written from
                    ' the product. SetFundRelatedReadOnly then reapplies whatever lock state the
                    ' line-level settings call for.
                    If Product.IsDonationFlag Then
                        'Set Fund, Campaign, Appeal for the order detail and make them read-write
                        MyBase.[ReadOnly]("Fund") = False
                        Me.Fund = Product.FundString
                        MyBase.[ReadOnly]("Campaign") = False
                        Me.Campaign = Product.CampaignString
                        MyBase.[ReadOnly]("Appeal") = False
                        Me.Appeal = Product.AppealString

                        'Respect the setting at this level
                        Me.SetFundRelatedReadOnly()

                        'Set the fund solicitor (if any)
                        Me.SetFundSolicitor()
                    End If

                    ' SetDefault Description for Fund related Products.
                    If Utilities.StringsEqual(Product.SubsystemString, "FND") Then
                        Dim strDescription As String = String.Empty
                        'Set the pay frequency for pledge
                        If Utilities.StringsEqual(Product.ProductTypeCodeString, "PLEDGE") Then
                            ' For a pledge, the pledge pay frequency replaces the "IMMEDIATE"
                            ' default.
                            strRevenueRecogMethodCode = Me.GetPayFrequencyforPledge()
                        End If
                        If Not Me.FundInfo Is Nothing Then
                            ' Builds the description from fund, campaign and appeal in that order,
                            ' separated by spaces. For example, "Gift" with fund "General" and
                            ' campaign "Spring" becomes "Gift General Spring " (the trailing space
                            ' comes from the campaign part).
                            strDescription = strDescription & Me.FundInfo.Description & " "
                        End If
                        If Not Me.CampaignInfo Is Nothing Then
                            strDescription = strDescription & Me.CampaignInfo.Description & " "
                        End If
                        If Not Me.AppealInfo Is Nothing Then
                            strDescription = strDescription & Me.AppealInfo.Description
                        End If
                        If strDescription.Length > 0 Then
                            Me.Description = Me.Description & " " & strDescription
                        End If
                    End If

                    ' When account dates may change, this runs even if the code is empty, which
                    ' clears the pay frequency. Otherwise it only writes a value that was actually
                    ' found.
                    If Me.CanChangeAccountDates OrElse strRevenueRecogMethodCode.Length > 0 Then
                        Me.PayFrequencyCode.Code = strRevenueRecogMethodCode
                    End If
                    'Set Recognition Status Code 
                    Me.RecognitionStatusCode.Code = "A"
                End If

                'Set education information for the line
                If Not Utilities.StringsEqual(Me.Subsystem, "FND") AndAlso Not Me.Product Is Nothing AndAlso IsEducationRecordExists() Then
                    ' Reached only for non-fund lines whose product has an education record.
                    Me.CourseCode = Me.Product.Education.CourseCode
                    Me.ExamCode = Me.Product.Education.ExamCode
                End If

                'Set the default market code value at detail level from master.
                If Not OrderMaster Is Nothing AndAlso OrderMaster.MarketCode.Length > 0 AndAlso Me.MarketCode.Length = 0 Then
                    ' The master's market code is copied only when the line has none, so a code
                    ' set on the line itself wins.
                    Me.MarketCode = OrderMaster.MarketCode
                End If

                'Tracker# 8236 : ValidEndDay is not found for the Fix Adjusted Type
                If OnMarketCodeChange(True) = False Then
                    ' If the market code change is rejected, the code is set to null rather than
                    ' left in an inconsistent state.
                    Me.SetNull("MarketCode")
                End If

                ' For advertising products on an order tied to a contract, each contract sales rep
                ' is copied onto this line. This happens only when the product is eligible for
                ' commission.
                If Not Product Is Nothing AndAlso Product.IsADVProduct AndAlso OrderMaster.AdvertisingContractId > 0 Then
                    Dim oRep As API.AdvertisingInfo.IAdvertisingContractSalesRep
                    Dim oOrderSalesRep As API.OrderInfo.IOrderDetailSalesRep
                    Dim iSalesRepCount As Integer = 0
                    For Each oRep In OrderMaster.AdvertisingContract.SalesReps
                        If Product.EligibleForCommissionFlag Then 'if rate is not associated with product then none of sales reps are eligible and we don't need them even if the ADV contract has them
                            oOrderSalesRep = Me.SalesReps.AddNew()
                            oOrderSalesRep.OrderNumber = Me.OrderNumber
                            oOrderSalesRep.OrderLineNumber = Me.OrderLineNumber
                            oOrderSalesRep.OrderSalesRepCustomerId = oRep.OrderSalesRepCustomerId
                            oOrderSalesRep.SalesRepMasterCustomerId = oRep.SalesRepMasterCustomerId
                            oOrderSalesRep.SalesRepSubCustomerId = oRep.SalesRepSubCustomerId
                            oOrderSalesRep.Comments = oRep.Comments
                            ' Every copied rep gets the "SALES_REP" commission type. The number
                            ' copied then drives how the commission percentage is split.
                            oOrderSalesRep.CommissionTypeCode = oOrderSalesRep.CommissionTypeCode.List("SALES_REP").ToCodeObject()
                            iSalesRepCount += 1
                        End If
                    Next
                    If iSalesRepCount > 0 Then
                        ComputeSalesRepCommissionPercent(iSalesRepCount)
                    End If
                End If
            End If

            ' Runs on every path that gets past the missing-product check, including package and
            ' zero-price lines.
            SetEmailAddressForDigitalSubscription(Me)

            Return True
        End Function
        ''' <summary>
        ''' Lets the caller read Product.Education without a null check.
        ''' </summary>
        Private Function IsEducationRecordExists() As Boolean
            If Me.Product Is Nothing OrElse Product.Education Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' Re-derives pay priority, tax categories and the account begin date and GL accounts from
        ''' the product account effective on the cycle begin date. It then sets the recognition
        ''' status. Returns False when the revenue distribution lookup fails, or when no account
        ''' exists while account dates may change.
        ''' </summary>
        Private Function SetProductAccountValues() As Boolean
            'Products for all subsystems must have associated product account
            Dim oProductAccount As IProductAccount = Nothing
            'Allow updating of these properties only by libraries. This is required as these properties become read only during Finalize.
            If Me.CanChangeAccountDates Then
                ' The current OnUpdate read-only flags are saved so they can be restored exactly
                ' after the forced writes below.
                Dim blnAccountBeginDate_ReadOnlyValue As Boolean = Me.Schema.Item("AccountBeginDate").IsReadOnly.OnUpdate
                Dim blnARAccount_ReadOnlyValue As Boolean = Me.Schema.Item("ARAccount").IsReadOnly.OnUpdate
                Dim blnPPLAccount_ReadOnlyValue As Boolean = Me.Schema.Item("PplAccount").IsReadOnly.OnUpdate

                If Not GetRevenueDistributionDate() Then
                    Return False
                End If
                'Setting accounts
                If Not Product Is Nothing AndAlso Not Product.Accounts Is Nothing Then
                    oProductAccount = Product.Accounts.GetProductAccountForDate(Me.CycleBeginDate)
                End If
                ProductAccountInvalidIssue.Assert(oProductAccount Is Nothing, Me, Nothing)
                If oProductAccount Is Nothing Then Return False 'Do not allow change if no product account is not defined
                If Utilities.StringsEqual(Me.ProductTypeCodeString, "COMP") Then
                    Me.PayPriority = 0
                    Me.AllowPaymentFlag = False
                Else
                    Me.PayPriority = Me.SubSystemPriority * 100 + oProductAccount.PayPriority
                    Me.AllowPaymentFlag = True
                End If
                Me.TaxCategoryCode.Code = oProductAccount.TaxCategoryCodeString
                Me.VATCategoryCode.Code = oProductAccount.VATCategoryCodeString

                ' These fields can become read-only on update. Lifting the flag lets the account
                ' values be written here, and the saved flags are restored right after.
                Me.Schema.Item("AccountBeginDate").IsReadOnly.OnUpdate = False
                Me.Schema.Item("ARAccount").IsReadOnly.OnUpdate = False
                Me.Schema.Item("PplAccount").IsReadOnly.OnUpdate = False

                Me.AccountBeginDate = oProductAccount.EffectiveBeginDate
                Me.ARAccount = oProductAccount.ARAccountString
                Me.PplAccount = oProductAccount.PplAccountString

                Me.Schema.Item("AccountBeginDate").IsReadOnly.OnUpdate = blnAccountBeginDate_ReadOnlyValue
                Me.Schema.Item("ARAccount").IsReadOnly.OnUpdate = blnARAccount_ReadOnlyValue
                Me.Schema.Item("PplAccount").IsReadOnly.OnUpdate = blnPPLAccount_ReadOnlyValue
            End If

            ' When account dates were locked, membership and subscription lines still look up the
            ' account by their stored begin date, so that recognition status can be recomputed.
            If Utilities.StringInArr(Me.Subsystem, "MBR", "SUB") AndAlso oProductAccount Is Nothing Then
                oProductAccount = Me.Product.Accounts.GetProductAccountForDate(Me.AccountBeginDate)
            End If

            ' When no account is found, the existing recognition status is left as it is.
            If Not oProductAccount Is Nothing Then Me.RecognitionStatusCode.Code = GetRevenueRecognitionCode(oProductAccount, Me.CycleBeginDate)

            Return True
        End Function

        ''' <summary>
        ''' New lines can always change. Once an inventory line was originally pending or shipped
        ''' ("P"/"S"), it is locked. Once any other line has an invoice number, it is locked too.
        ''' </summary>
        Private ReadOnly Property CanChangeAccountDates() As Boolean
            Get
                Dim blnCanChange As Boolean = True
                If Not Me.IsNewObjectFlag Then
                    If Utilities.StringsEqual(Me.Subsystem, "INV") Then
                        If Utilities.StringInArr(CStr(Me.GetOriginalPropertyValue("FulfillStatusCode")), "P", "S") Then
                            blnCanChange = False
                        End If
                    Else
                        If Me.InvoiceNumber.Length > 0 Then
                            blnCanChange = False
                        End If
                    End If
                End If
                Return blnCanChange
            End Get
        End Property

        ''' <summary>
        ''' Sets RDM Validation. Returns False if there is any RDM issues. True otherwise.
        ''' </summary>
        ''' <returns>Returns RDM processing validation result.</returns>
        Private Function GetRevenueDistributionDate() As Boolean
            ' When account dates cannot change, the result stays False and the loop is skipped. In
            ' that case the no-distribution issue below is still added.
            Dim blnValidationResult As Boolean = Me.CanChangeAccountDates
            Dim OrderEffectiveDate As DateTime = Me.OrderDate
            Dim ReadOnlyORDB As Boolean = Me.Schema.Item("RevenueDistributionBeginDate").IsReadOnly.OnUpdate
            ' Membership and subscription lines match on their cycle begin date, and fall back to
            ' the order date when that date is unset (DateTime's default).
            If Me.Subsystem = "MBR" Or Me.Subsystem = "SUB" Then
                OrderEffectiveDate = Me.CycleBeginDate
            End If

            If OrderEffectiveDate = Nothing Then
                OrderEffectiveDate = Me.OrderDate
            End If
            If Me.CanChangeAccountDates Then
                blnValidationResult = False
                Dim oRDMs As IProductRevenueDistributionMasters = Me.Product.RevenueDistributionMasters
                ' Takes the first master, in collection order, whose range contains the date. An
                ' unset end date counts as open-ended. For example, a date of 10 March with a
                ' range of 1 January to 31 December sets the begin date to 1 January.
                For Each oRDM As IProductRevenueDistributionMaster In oRDMs
                    If OrderEffectiveDate >= oRDM.EffectiveBeginDate Then
                        If OrderEffectiveDate <= oRDM.EffectiveEndDate OrElse oRDM.EffectiveEndDate = Nothing Then
                            ' The field is unlocked only for this write, and its saved read-only
                            ' flag is put back straight afterwards.
                            Me.Schema.Item("RevenueDistributionBeginDate").IsReadOnly.OnUpdate = False
                            Me.RevenueDistributionBeginDate = oRDM.EffectiveBeginDate
                            Me.Schema.Item("RevenueDistributionBeginDate").IsReadOnly.OnUpdate = ReadOnlyORDB
                            blnValidationResult = True
                            Exit For
                        End If
                    End If
                Next
            End If
            'No valid RDM
            If blnValidationResult = False Then
                ' Records the issue on the line, so the caller can show why the product cannot be
                ' used.
                InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductNoRevenueDistributionAssigned)
                blnValidationResult = False
            End If

            Return blnValidationResult
        End Function

        ''' <summary>
        ''' Returns "C" or "A". An invoiced, existing line already at "C" keeps "C" so that it can
        ''' be reversed. The exception is a membership or subscription line using the "BEGIN"
        ''' method, which keeps "C" only if its cycle has started and its revenue was recognized.
        ''' Otherwise "INVOICE" and "IMMEDIATE" methods give "C", and all other methods give "A".
        ''' </summary>
        Private Function GetRevenueRecognitionCode(oProductAccount As IProductAccount, EffectiveDate As DateTime) As String
            Dim strRecognitionCode As String = "A"
            'for already invoiced lines for which revenue has been recognized 
            ' retain the current recognition status code so as to allow for reversal
            If Not Me.IsNewObjectFlag AndAlso Me.InvoiceNumber.Length > 0 AndAlso Utilities.StringsEqual(Me.RecognitionStatusCodeString, "C") Then
                If Utilities.StringInArr(Me.Subsystem, "MBR", "SUB") Then
                    If Utilities.StringsEqual(oProductAccount.RevenueRecogMethodCodeString, "BEGIN") Then
                        Dim dtBeginDate As DateTime = Me.CycleBeginDate
                        ' Only the date parts are compared, so a cycle beginning later today still
                        ' counts as started.
                        If dtBeginDate.Date <= App.ServerDateTime.Date AndAlso Me.IsRevenueRecognized() Then
                            strRecognitionCode = "C"
                            Return strRecognitionCode
                        End If
                    Else
                        strRecognitionCode = "C"
                        Return strRecognitionCode
                    End If
                Else
                    strRecognitionCode = "C"
                    Return strRecognitionCode
                End If
            End If

            If Utilities.StringsEqual(oProductAccount.RevenueRecogMethodCodeString, "INVOICE") OrElse Utilities.StringsEqual(oProductAccount.RevenueRecogMethodCodeString, "IMMEDIATE") Then
                strRecognitionCode = "C"
            End If
            Return strRecognitionCode
        End Function

        ''' <summary>
        ''' Returns the ship-via code to store on the line. An existing code, or a type "P" product,
        ''' is returned unchanged unless an original country code has been recorded. Otherwise the
        ''' customer/rate-code default is used, falling back for inventory lines to the line-level
        ''' free or default code. A code whose shipping account is not fully defined is replaced by
        ''' an empty string.
        ''' </summary>
        Private Function GetShipViaCode() As String
            Dim shipViaCodeTuple As Tuple(Of String, String)
            Dim strDefaultShipViaCode As String = ""
            Dim strDefaultShipViaDesc As String = ""
            If Not (Me.ShipViaCodeString.Length = 0 AndAlso Not Utilities.StringsEqual(Product.ProductTypeCodeString, "P")) AndAlso _strOriginalCountryCode Is Nothing Then
                Return ShipViaCodeString
            End If
            If Utilities.StringsEqual(Product.ProductTypeCodeString, "P") Then
                ' Type "P" products never get a ship-via code.
                Return ""
            End If
            'Get ship via code from Customer Setup for the Foreign Country.
            Dim dupleCustomerSpecificShipVia As Tuple(Of String, String) = GetCustomerSpecificShipViaCode()
            If Not String.IsNullOrWhiteSpace(dupleCustomerSpecificShipVia.Item1) Then
                strDefaultShipViaCode = dupleCustomerSpecificShipVia.Item1
                strDefaultShipViaDesc = dupleCustomerSpecificShipVia.Item2
            End If

            If Not String.IsNullOrWhiteSpace(strDefaultShipViaCode) Then
                If Subsystem = "INV" Then
                    ' Calculate product default ship via code to determine free shipping
                    ' Here we look up codes for lines only which will lead to infinite recursion if done on invoices/groups in which case the
                    ' subsys will be INV for both the Customer level code will take precedence.
                    shipViaCodeTuple = GetShipViaCodeForLine()
                    ' The line keeps free shipping only if the line-level free code is the same
                    ' code the customer or rate-code default picked.
                    If LineQualifiedForFreeShipping Then LineQualifiedForFreeShipping = (shipViaCodeTuple.Item1 = strDefaultShipViaCode)
                End If
            Else
                ' Lines outside inventory that have no customer or rate-code default end up with
                ' an empty code.
                If Subsystem = "INV" Then
                    shipViaCodeTuple = GetShipViaCodeForLine()
                    strDefaultShipViaCode = shipViaCodeTuple.Item1
                    strDefaultShipViaDesc = shipViaCodeTuple.Item2
                End If
            End If

            'validate shipping account and override shipvia if the full shipping account is not defined
            If Not Utilities.StringsEqual(strDefaultShipViaCode, "") Then
                If Not IsShippingAccountDefinedForShipVia(strDefaultShipViaCode, strDefaultShipViaDesc, Subsystem) Then
                    strDefaultShipViaCode = ""
                End If
            End If
            Return strDefaultShipViaCode
        End Function
        ''' <summary>
        ''' Returns the rate code's ship-via default as (code, description), or two empty strings.
        ''' It returns empty when there is no ship country, when the rate code is missing, or when
        ''' shipping is waived.
        ''' </summary>
        Private Function GetCustomerSpecificShipViaCode() As Tuple(Of String, String)
            Dim oOrderDomesticShipCountry As IOrderDomesticShipCountry
            Dim strDefaultShipViaCode As String = String.Empty
            Dim strDefaultShipViaDesc As String = String.Empty
            'Get ship via code from Customer Setup for the Foreign Country.
            If Not Me.ShipAddress Is Nothing AndAlso Not String.IsNullOrWhiteSpace(ShipAddress.CountryCodeString) Then
                oOrderDomesticShipCountry = CachedApplicationData.ApplicationDataCache.OrderDomesticShipCountries(OrganizationId, OrganizationUnitId).FindObject("CountryCode", ShipAddress.CountryCodeString)
                ' A ship country missing from the domestic list counts as foreign, and the foreign
                ' default is used when the rate code has one.
                If oOrderDomesticShipCountry Is Nothing AndAlso Not RateCodeItem Is Nothing AndAlso Not String.IsNullOrEmpty(RateCodeItem.DefaultForeignShipViaCodeString) AndAlso Not RateCodeItem.WaiveShippingFlag Then
                    strDefaultShipViaCode = RateCodeItem.DefaultForeignShipViaCodeString
                    strDefaultShipViaDesc = RateCodeItem.DefaultForeignShipViaCode.Description
                ElseIf Not RateCodeItem Is Nothing AndAlso Not String.IsNullOrEmpty(RateCodeItem.DefaultShipViaCodeString) AndAlso Not RateCodeItem.WaiveShippingFlag Then
                    strDefaultShipViaCode = RateCodeItem.DefaultShipViaCodeString
                    strDefaultShipViaDesc = RateCodeItem.DefaultShipViaCode.Description
                End If
            End If
            Return Tuple.Create(strDefaultShipViaCode, strDefaultShipViaDesc)
        End Function

        ''' <summary>
        ''' Picks a line-level ship-via as (code, description). The free-shipping code is tried
        ''' first and the default ship-via second, and LineQualifiedForFreeShipping records whether
        ''' a free code was found. Both lookups receive True only when the ship country is on the
        ''' organization unit's domestic list. An empty country is handled like a non-domestic one.
        ''' </summary>
        Private Function GetShipViaCodeForLine() As Tuple(Of String, String)
            ' The master's organization unit is preferred, and the cached unit for the line's
            ' organization is used when there is no master.
            Dim oAppOrgUnit As IApplicationOrganizationUnit = If(Me.OrderMaster Is Nothing, CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, OrganizationUnitId), Me.OrderMaster.OrganizationUnitInfo)
            Dim oOrderDomesticShipCountry As IOrderDomesticShipCountry
            Dim strShipCountryCode As String = String.Empty
            Dim strDefaultShipViaCode As String
            Dim strDefaultShipViaDesc As String
            If Not Me.OrderMaster Is Nothing AndAlso Me.OrderMaster.IsShoppingCartOrder Then
                ' Shopping-cart orders take the country from the cart's shipping location rather
                ' than from the line's ship address.
                strShipCountryCode = _OrderMaster.GetShoppingCartShippingLocation().Item4
            ElseIf Not Me.ShipAddress Is Nothing Then
                strShipCountryCode = ShipAddress.CountryCodeString
            End If
            If Not String.IsNullOrEmpty(strShipCountryCode) Then
                oOrderDomesticShipCountry = oAppOrgUnit.OrderDomesticShipCountries.FindObject("CountryCode", strShipCountryCode)
                If oOrderDomesticShipCountry Is Nothing Then
                    Dim shipViaCodetup = GetFreeShipViaCode(False)
                    strDefaultShipViaCode = shipViaCodetup.Item1
                    strDefaultShipViaDesc = shipViaCodetup.Item2

                    LineQualifiedForFreeShipping = (strDefaultShipViaCode.Length > 0)

                    If strDefaultShipViaCode.Length = 0 Then
                        shipViaCodetup = GetDefaultShipVia(False)
                        strDefaultShipViaCode = shipViaCodetup.Item1
                        strDefaultShipViaDesc = shipViaCodetup.Item2
                    End If
                Else
                    Dim shipViaCodetup = GetFreeShipViaCode(True)
                    strDefaultShipViaCode = shipViaCodetup.Item1
                    strDefaultShipViaDesc = shipViaCodetup.Item2 ' We'll get Free ShipVia Here
                    LineQualifiedForFreeShipping = (strDefaultShipViaCode.Length > 0)

                    If strDefaultShipViaCode.Length = 0 Then
                        shipViaCodetup = GetDefaultShipVia(True)
                        strDefaultShipViaCode = shipViaCodetup.Item1
                        strDefaultShipViaDesc = shipViaCodetup.Item2
                    End If

                End If
            Else
                Dim shipViaCodetup = GetFreeShipViaCode(False)
                strDefaultShipViaCode = shipViaCodetup.Item1
                strDefaultShipViaDesc = shipViaCodetup.Item2
                LineQualifiedForFreeShipping = (strDefaultShipViaCode.Length > 0)

                If strDefaultShipViaCode.Length = 0 Then
                    shipViaCodetup = GetDefaultShipVia(False)
                    strDefaultShipViaCode = shipViaCodetup.Item1
                    strDefaultShipViaDesc = shipViaCodetup.Item2
                End If

            End If
            Return Tuple.Create(strDefaultShipViaCode, strDefaultShipViaDesc)
        End Function
        ''' <summary>
        ''' Maps the subsystem to the organization unit's default line status. Fund cash and
        ''' matching-gift lines are always "P". An unlisted subsystem, or an empty configured
        ''' default, gives "A".
        ''' </summary>
        Public Overrides Function GetDefaultLineStatus(ByVal SubSystem As String) As String
            Dim strStatus As String = "A", oOrgUnit As IApplicationOrganizationUnit
            oOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, OrganizationUnitId)
            'Tracker# 8742:Apply the default status on certain conditions
            Select Case SubSystem
                Case "SUB"
                    strStatus = oOrgUnit.DefaultSubStatusCodeString
                Case "MTG"
                    strStatus = oOrgUnit.DefaultMeetingStatusCodeString
                Case "XBT"
                    strStatus = oOrgUnit.DefaultExhibitionStatusCodeString
                Case "CRT"
                    strStatus = oOrgUnit.DefaultCertificationStatusCodeString
                Case "FAC"
                    strStatus = oOrgUnit.DefaultFacilityStatusCodeString
                Case "FND"
                    If CALNENIX.Common.Utilities.StringInArr(ProductTypeCodeString, "CASH", "MATCHING_GIFT") Then 'tracker 8374
                        strStatus = "P"
                    Else
                        strStatus = oOrgUnit.DefaultFundRaisingStatusCodeString
                    End If
                Case "MBR"
                    strStatus = oOrgUnit.DefaultMembershipStatusCodeString
                Case "MISC"
                    strStatus = oOrgUnit.DefaultMscStatusCodeString
                Case "INV"
                    strStatus = oOrgUnit.DefaultInventoryStatusCodeString
                Case "ADV"
                    strStatus = oOrgUnit.DefaultAdvertisingStatusCodeString
                Case "ECD"
                    strStatus = oOrgUnit.DefaultECDStatusCodeString
                Case "PCK"
                    strStatus = oOrgUnit.DefaultPackageStatusCodeString
            End Select
            If strStatus.Length = 0 Then
                strStatus = "A"
            End If
            Return strStatus
        End Function
        Private Sub OverrideLineStatus()
            OverrideLineStatus(blnIgnoreTransferCheck:=False)
        End Sub
        ''' <summary>
        ''' Sets the line status to "A" or "P" for lines on an active master order. Transferred
        ''' lines are skipped unless blnIgnoreTransferCheck is True. Lines of type "IC" or "PK" are
        ''' always skipped.
        ''' </summary>
        Private Sub OverrideLineStatus(ByVal blnIgnoreTransferCheck As Boolean)
            Dim strStatus As String = ""
            Dim validMove As Boolean

            'For transferred lines do not override the status
            If Me.TransferFromOrder.Length = 0 OrElse blnIgnoreTransferCheck Then
                'IF this is a release order.
                If Utilities.StringsEqual(Me.OrderMaster.OrderStatusCodeString, "A") Then
                    'Set the line status to pend/activate only when the pay method is invoice, and not more than the projected amount has been paid 
                    If Not Utilities.StringsEqual(LineTypeCodeString, "IC") AndAlso Not Utilities.StringsEqual(LineTypeCodeString, "PK") Then

                        ' Zero-price and component-priced standing-order lines become active,
                        ' unless they are child lines whose parent is pending.
                        If Me.Product.ZeroPriceFlag OrElse Me.IsStandingOrderProductWithComponentPricing() Then
                            If Me.LineLevel <= 1 OrElse ParentDetail.LineStatusCodeString <> "P" Then
                                strStatus = "A"
                            End If
                        Else
                            ' A fixed zero price with no schedule also activates the line.
                            ' validMove marks that the line may later return to proforma.
                            If Not Me.Product.DirectPriceUpdateFlag AndAlso Me.PriceItem.Price = 0 AndAlso Not Me.PriceItem.UseScheduleFlag Then
                                If Me.LineLevel <= 1 OrElse ParentDetail.LineStatusCodeString <> "P" Then
                                    If Me.PriceItem.ScheduleId.Length = 0 Then
                                        strStatus = "A"
                                        validMove = True
                                    End If
                                End If
                            End If

                            If Not validMove Then
                                ' Short payments that are rejected or adjusted pend the line. So
                                ' does "AR" when the paid amount is below the minimum price. For
                                ' example, 40 paid against a minimum of 50 gives "P".
                                If Utilities.StringsEqual(Me.RateCodeItem.ShortPayProcCodeString, "REJECT") _
                                OrElse Utilities.StringsEqual(Me.RateCodeItem.ShortPayProcCodeString, "ADJUST") _
                                OrElse (Utilities.StringsEqual(Me.RateCodeItem.ShortPayProcCodeString, "AR") AndAlso Me.PaidAmount < Me.PriceItem.MinPrice) Then
                                    strStatus = "P"
                                Else
                                    ' Directly priced items with a zero price pend, except on web
                                    ' orders outside fund-raising, which activate.
                                    If Me.Product.DirectPriceUpdateFlag AndAlso Me.PriceItem.Price = 0 Then
                                        'In case of WEB order, do not pend - SFDC 2749
                                        If Utilities.StringsEqual(Me.OrderMaster.OrderMethodCodeString, "WEB") AndAlso Not Utilities.StringsEqual(Me.Subsystem, "FND") Then
                                            strStatus = "A"
                                        Else
                                            strStatus = "P"
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'Set status mover only if the status is different from current status
                        If strStatus.Length > 0 Then
                            ' Meeting lines in status "W" and inventory lines in status "B" keep
                            ' their current status.
                            If Not (Utilities.StringsEqual(Me.Subsystem, "MTG") AndAlso Utilities.StringsEqual(Me.LineStatusCodeString, "W")) Then
                                If Not (Utilities.StringsEqual(Me.Subsystem, "INV") AndAlso Utilities.StringsEqual(Me.LineStatusCodeString, "B")) Then
                                    Me.LineStatusCode.Code = strStatus
                                    If validMove Then Me.CanMoveBackToProforma = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' With zero grace units, the grace date is the cycle end. Otherwise the cycle end is moved
        ''' forward by the grace months.
        ''' </summary>
        Private Sub SetGraceDateForMBR()
            If RateCodeItem.GraceUnits = 0 Then
                Me.GraceDate = Me.CycleEndDate
            Else
                ' Detects a cycle ending on a month end, so the grace date also lands on a month
                ' end. For example, 30 June with 2 units gives 1 July, then 1 September, minus one
                ' day, which is 31 August.
                If Me.CycleEndDate.AddMonths(1).AddDays(Me.CycleEndDate.Day * -1) = Me.CycleEndDate Then
                    ' The round trip through a short date string removes the time of day.
                    Me.GraceDate = CDate(Me.CycleEndDate.AddDays(1).AddMonths(Me.RateCodeItem.GraceUnits).AddDays(-1).ToShortDateString())
                Else
                    ' A mid-month end keeps its day number. For example, 15 June with 2 units
                    ' gives 15 August.
                    Me.GraceDate = CDate(Me.CycleEndDate.AddMonths(Me.RateCodeItem.GraceUnits).ToShortDateString())
                End If
            End If
        End Sub

#End Region
    End Class
End Namespace

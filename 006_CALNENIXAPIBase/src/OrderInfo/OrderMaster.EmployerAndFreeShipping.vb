' Extends OrderMaster with employer gift matching, ship and bill address lookup, billing to the
' ship-to customer's primary employer, a shopping-cart shipping location, and free shipping
' eligibility and per-line pricing. Several results are computed once and cached in fields, such
' as gift matching, bill-primary-employer status and free shipping eligibility; the free shipping
' result is recomputed when the ship address or order method change flags are set. The cart
' location tuple set by SetShoppingCartShippingLocation is read by IsShoppingCartOrder and by the
' domestic-address check. Free shipping pricing runs CalculateShippingForLine, then
' ApplyFreeShipping, then FreeShippingQualificationCriteriaMet with GetQualifiedLineTotals, and
' ends in either SetFreeShippingAmounts or ResetFreeShippingAmounts.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FinancialInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.TransactionInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.PostalCodeRestriction
Imports CALNENIX.Constants
Imports System.Text
Imports CALNENIX.DataAccess
Imports System.Data.SqlClient
Imports CALNENIX.API.Enumerations
Imports CALNENIX.Messages
Imports CALNENIX.Interfaces
Imports CALNENIX.API.ProductInfo

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster
#Region "Scripted Methods"

#Region "CanEmployerMatchDonation"
        ''' <summary>
        ''' Computed on first read and cached. The result is True only when the bill-to customer's
        ''' matching-gift employer has exactly one qualifying EMPLOYEE plan and the amount already
        ''' matched for this bill-to customer under that plan is below the plan's per-gift
        ''' match-up-to amount. When there is no employer, this getter leaves
        ''' _CanEmployerMatchDonation as it was.
        ''' </summary>
        Public Overrides ReadOnly Property CanEmployerMatchDonation() As Boolean
            Get
                If Not _CanEmployerMatchDonationFetched Then
                    Dim _planId As String = String.Empty
                    Dim _maxDonationAmount As Double
                    Dim _prevDonationAmount As Double
                    Dim sqlQuery As StringBuilder = New StringBuilder
                    Dim employerPrimaryCustomerID As String = String.Empty
                    Dim employerSubCustomerId As Int32


                    ' Reads BillToCustomer without a null check, so a bill-to customer must be set
                    ' before this property is read.
                    If Me.BillToCustomer.MatchingGiftPlanPrimaryEmployer IsNot Nothing Then
                        employerPrimaryCustomerID = Me.BillToCustomer.MatchingGiftPlanPrimaryEmployer.MasterCustomerId
                        employerSubCustomerId = Me.BillToCustomer.MatchingGiftPlanPrimaryEmployer.SubCustomerId
                    End If


                    ' An empty employer id means no matching-gift employer was found, so no
                    ' queries run.
                    If employerPrimaryCustomerID.Length > 0 Then
                        sqlQuery.Append("Select CUS_FND_MATCHING_GIFT_PLAN_ID, PER_GIFT_MATCH_UP_TO_AMOUNT from CUS_FND_MATCHING_GIFT_PLAN CFM ( NOLOCK )")
                        sqlQuery.AppendFormat(" Where CFM.MASTER_CUSTOMER_ID={0} AND CFM.SUB_CUSTOMER_ID={1}", QuoteString(employerPrimaryCustomerID), employerSubCustomerId.ToString)
                        sqlQuery.AppendFormat(" AND CFM.ORG_ID={0} AND CFM.ORG_UNIT_ID={1}", QuoteString(Me.OrganizationId), QuoteString(Me.OrganizationUnitId))
                        ' The order date (date part only) is formatted invariantly and quoted, so
                        ' the plan must have begun on or before the day of the order.
                        sqlQuery.AppendFormat(" AND CFM.MATCHING_GIFT_PLAN_TYPE_CODE	= 'EMPLOYEE' AND CFM.BEGIN_DATE<={0}", QuoteString(InvariantDateFormat(Me.OrderDate.Date)))
                        ' A NULL END_DATE is replaced with the order date itself, so a plan with
                        ' no end date counts as still active.
                        sqlQuery.AppendFormat(" AND ISNULL(CFM.END_DATE,{0}) >= {0}", QuoteString(InvariantDateFormat(Me.OrderDate.Date)))
                        ' Plans whose limit has already been reached are excluded.
                        sqlQuery.Append(" AND CFM.PLAN_LIMIT_REACHED_DATE IS NULL AND CFM.CUS_FND_MATCHING_GIFT_PLAN_ID IS NOT NULL")
                        sqlQuery.Append(" GROUP BY	CFM.CUS_FND_MATCHING_GIFT_PLAN_ID, CFM.PLAN_LIMIT_AMOUNT, CFM.BEGIN_DATE,")
                        sqlQuery.Append(" CFM.TOTAL_DONATION_AMOUNT, CFM.CAMPAIGN, CFM.FUND, CFM.APPEAL,CFM.PER_GIFT_MATCHING_PCT,")
                        sqlQuery.Append(" CFM.PER_GIFT_MATCH_UP_TO_AMOUNT, CFM.PLAN_LIMIT_AMOUNT, CFM.TOTAL_DONATION_AMOUNT")
                        sqlQuery.Append(" HAVING  ( ( CFM.PLAN_LIMIT_AMOUNT=0 AND CFM.BEGIN_DATE = MIN(CFM.BEGIN_DATE)) OR ( CFM.PLAN_LIMIT_AMOUNT - CFM.TOTAL_DONATION_AMOUNT	= MAX(CFM.PLAN_LIMIT_AMOUNT- CFM.TOTAL_DONATION_AMOUNT) AND CFM.BEGIN_DATE = MIN(CFM.BEGIN_DATE)))")

                        Dim planResult As DataSet = Nothing

                        planResult = FundRaisingInfo.FundRaisingCommon.ReturnDataTableQuery(New SimpleRequest("PlanReq", sqlQuery.ToString, Nothing))

                        ' Only a result of exactly one row is accepted. No plan, or two or more
                        ' plans, leaves _planId empty, and the property then becomes False.
                        If (planResult IsNot Nothing) AndAlso (planResult.Tables(0) IsNot Nothing) AndAlso (planResult.Tables(0).Rows.Count = 1) Then
                            If Not IsDBNull(planResult.Tables(0).Rows(0)(0)) Then
                                _planId = planResult.Tables(0).Rows(0)(0)
                                ' Column 1 is PER_GIFT_MATCH_UP_TO_AMOUNT from the plan query. It
                                ' is the ceiling that previous donations are compared against.
                                _maxDonationAmount = planResult.Tables(0).Rows(0)(1)
                            End If
                        End If
                        If String.IsNullOrEmpty(_planId) Then
                            _CanEmployerMatchDonation = False
                        Else
                            Dim appOrg As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
                            appOrg = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId)
                            ' The org unit's matching-gift creation code decides how earlier
                            ' donations are measured. ON_ORDER sums the base totals of active FND
                            ' order lines tied to the plan. Any other code sums the payment
                            ' transactions posted against those lines.
                            If appOrg.MatchingGiftCreationCodeString = "ON_ORDER" Then
                                sqlQuery = New StringBuilder
                                sqlQuery.Append("Select ISNULL(SUM(ORDER_DETAIL.BASE_TOTAL_AMOUNT)  ,0) from ORDER_MASTER (NoLOCK), ORDER_DETAIL (NoLOCK), ORDER_FND_DETAIL ( NOLOCK )")
                                sqlQuery.Append(" WHERE ORDER_MASTER.ORDER_NO = ORDER_DETAIL.ORDER_NO AND	ORDER_DETAIL.ORDER_NO = ORDER_FND_DETAIL.ORDER_NO AND	ORDER_DETAIL.ORDER_LINE_NO = ORDER_FND_DETAIL.ORDER_LINE_NO")
                                sqlQuery.AppendFormat(" AND ORDER_DETAIL.SUBSYSTEM = 'FND' AND ORDER_DETAIL.LINE_STATUS_CODE='A' AND ORDER_FND_DETAIL.CUS_FND_MATCHING_GIFT_PLAN_ID = {0}", QuoteString(_planId))
                                sqlQuery.AppendFormat(" AND ORDER_MASTER.BILL_MASTER_CUSTOMER_ID={0} AND ORDER_MASTER.BILL_SUB_CUSTOMER_ID={1}", QuoteString(Me.BillMasterCustomerId), Me.BillSubCustomerId)
                            Else
                                sqlQuery = New StringBuilder
                                ' Payments are stored as negative BASE_AMOUNT values of type 1 or
                                ' 3. Multiplying the sum by -1 gives a positive total that can be
                                ' compared to the plan ceiling, and ISNULL turns "no rows" into 0.
                                sqlQuery.Append("Select ISNULL(SUM(FAR_TXN.BASE_AMOUNT) *-1 ,0) from FAR_TXN (NOLOCK), ORDER_MASTER (NoLOCK), ORDER_DETAIL (NoLOCK), ORDER_FND_DETAIL ( NOLOCK )")
                                sqlQuery.Append(" WHERE 	ORDER_MASTER.ORDER_NO = ORDER_DETAIL.ORDER_NO AND	ORDER_DETAIL.ORDER_NO = ORDER_FND_DETAIL.ORDER_NO AND	ORDER_DETAIL.ORDER_LINE_NO = ORDER_FND_DETAIL.ORDER_LINE_NO")
                                sqlQuery.AppendFormat(" AND	ORDER_DETAIL.SUBSYSTEM = 'FND' AND	ORDER_FND_DETAIL.CUS_FND_MATCHING_GIFT_PLAN_ID = {0}", QuoteString(_planId))
                                sqlQuery.Append(" AND	ORDER_DETAIL.ORDER_NO = FAR_TXN.ORDER_NO AND ORDER_DETAIL.ORDER_LINE_NO = FAR_TXN.ORDER_LINE_NO")
                                sqlQuery.Append(" AND	FAR_TXN.TXN_TYPE_CODE IN ('1','3') AND FAR_TXN.BASE_AMOUNT < 0")
                                sqlQuery.AppendFormat(" AND ORDER_MASTER.BILL_MASTER_CUSTOMER_ID={0} AND ORDER_MASTER.BILL_SUB_CUSTOMER_ID={1}", QuoteString(Me.BillMasterCustomerId), Me.BillSubCustomerId)
                            End If
                            Dim prevDonationData As DataSet
                            prevDonationData = FundRaisingInfo.FundRaisingCommon.ReturnDataTableQuery(New SimpleRequest("previousDonation", sqlQuery.ToString, Nothing))
                            ' If the sum query returns nothing usable, _prevDonationAmount keeps
                            ' its default of 0.
                            If (prevDonationData IsNot Nothing) AndAlso (prevDonationData.Tables(0) IsNot Nothing) AndAlso (prevDonationData.Tables(0).Rows.Count = 1) Then
                                If Not IsDBNull(prevDonationData.Tables(0).Rows(0)(0)) Then
                                    _prevDonationAmount = prevDonationData.Tables(0).Rows(0)(0)
                                End If
                            End If

                            ' The comparison is strict. Example: a ceiling of 500 with 300
                            ' previously matched gives True, 500 previously matched gives False,
                            ' and a ceiling of 0 always gives False.
                            _CanEmployerMatchDonation = _prevDonationAmount < _maxDonationAmount
                        End If

                    End If
                    ' The flag is set whether the answer is True or False, and this getter never
                    ' clears it. Later changes to the bill-to customer or order date are therefore
                    ' not reflected here.
                    _CanEmployerMatchDonationFetched = True
                End If
                Return _CanEmployerMatchDonation
            End Get
        End Property
#End Region


#Region "ShipAddressDetailInfo"

        ''' <summary>
        ''' Returns the stored ship address if one exists. For an order that is already saved, it
        ''' otherwise looks up the ship-to customer's address by ShipAddressId. Reading this
        ''' property can also write ShipAddressTypeCode, and on a clean order it can save and
        ''' refresh the container.
        ''' </summary>
        Public Overrides ReadOnly Property ShipAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                Dim oAddress As ICustomerAddressDetail = DirectCast(Me.Getter("ShipAddressDetailInfo"), ICustomerAddressDetail)

                If Not Me.IsNewObjectFlag Then
                    If (ShipToCustomer IsNot Nothing) AndAlso (oAddress Is Nothing) Then
                        ' The address found here is not stored by this getter, so each read that
                        ' finds no stored value repeats the lookup.
                        oAddress = DirectCast(ShipToCustomer.AddressDetails.FindObject("CustomerAddressId", Me.ShipAddressId), ICustomerAddressDetail)
                        ' While an address change is in progress, the address is returned without
                        ' copying its type code.
                        If (oAddress IsNot Nothing) AndAlso (Not (_AddressChangeInProgress)) Then
                            ' If the root is already dirty, the copied type code is saved with the
                            ' pending changes. Otherwise the container is saved at once and
                            ' refreshed with Refresh(False), so a clean order is not left with an
                            ' unsaved change caused only by a read.
                            If Me.RootObject.IsDirty Then
                                Me.ShipAddressTypeCode = oAddress.AddressTypeCode
                            Else
                                Me.ShipAddressTypeCode = oAddress.AddressTypeCode
                                Me.Container.Save()
                                Me.Container.Refresh(False)
                            End If
                        End If
                    End If
                End If

                Return oAddress
            End Get
        End Property

#End Region

#Region "BillAddressDetailInfo"
        ''' <summary>
        ''' Mirrors ShipAddressDetailInfo for the bill-to side: it looks up BillAddressId among the
        ''' bill-to customer's addresses, copies the address type code, and saves and refreshes the
        ''' container when the root is not dirty.
        ''' </summary>
        Public Overrides ReadOnly Property BillAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                Dim oAddress As ICustomerAddressDetail = DirectCast(Me.Getter("BillAddressDetailInfo"), ICustomerAddressDetail)

                If (Not Me.IsNewObjectFlag) AndAlso (oAddress Is Nothing) AndAlso (BillToCustomer IsNot Nothing) Then
                    oAddress = DirectCast(BillToCustomer.AddressDetails.FindObject("CustomerAddressId", Me.BillAddressId), ICustomerAddressDetail)
                    If (oAddress IsNot Nothing) AndAlso (Not (_AddressChangeInProgress)) Then
                        If Me.RootObject.IsDirty Then
                            Me.BillAddressTypeCode = oAddress.AddressTypeCode
                        Else
                            Me.BillAddressTypeCode = oAddress.AddressTypeCode
                            Me.Container.Save()
                            Me.Container.Refresh(False)
                        End If
                    End If
                End If

                Return oAddress
            End Get
        End Property
#End Region

#Region "Primary Employer Properties"

        ''' <summary>
        ''' Cached through _billPrimaryEmployerRetrieved, and the flag is never reset here, so later
        ''' changes to the bill-to or ship-to ids do not change the answer.
        ''' </summary>
        Public Overrides ReadOnly Property CanBillPrimaryEmployer() As Boolean
            Get
                If Me._billPrimaryEmployerRetrieved = False Then
                    If Me.IsNewObjectFlag Then
                        ' New orders take the answer from deserialized container data. This
                        ' assumes the container is an OrderMasters, because DirectCast throws for
                        ' any other type.
                        Dim billPrimaryEmployerStatus As String = DirectCast(Me.Container, OrderMasters).GetDeSerializedData(String.Empty, 0, "THE_BILL_PRIMARY_EMPLOYER")
                        ' Gives 1 only when the stored text is "true" in any letter case. Empty,
                        ' missing or any other text gives 0.
                        Me._CanBillPrimaryEmployer = If(String.IsNullOrEmpty(billPrimaryEmployerStatus) OrElse billPrimaryEmployerStatus.ToLower <> "true", 0, 1)
                    Else
                        ' AndAlso binds tighter than OrElse, so the first test is "same master id
                        ' and same sub id". Example: ship-to A/0 with primary employer E/0,
                        ' BillPrimaryEmployerFlag set and billed to E/0 gives True. Billing to
                        ' A/0, or to E/1, gives False.
                        Me._CanBillPrimaryEmployer =
                            If(ShipMasterCustomerId = BillMasterCustomerId AndAlso ShipSubCustomerId = BillSubCustomerId OrElse Me.ShipToCustomer Is Nothing OrElse
                               Me.ShipToCustomer.BillPrimaryEmployerFlag = False OrElse Me.ShipToCustomer.PrimaryEmployer Is Nothing OrElse BillMasterCustomerId <> Me.ShipToCustomer.PrimaryEmployer.MasterCustomerId OrElse
                               Me.BillSubCustomerId <> Me.ShipToCustomer.PrimaryEmployer.SubCustomerId, False, True)
                    End If
                    Me._billPrimaryEmployerRetrieved = True
                End If

                Return Me._CanBillPrimaryEmployer
            End Get
        End Property

        ''' <summary>
        ''' Passing True points the bill-to ids at the ship-to customer's primary employer, but only
        ''' if that customer allows billing the employer. If it does not, the method returns False
        ''' and leaves the ids unchanged. Passing False restores the bill-to ids to the ship-to
        ''' customer. Either change is then checked with IsCustomerValid, whose result is returned.
        ''' The cached CanBillPrimaryEmployer value is not refreshed by this method.
        ''' </summary>
        Public Overrides Function SetPrimaryEmployerAsBillTo(Value As Boolean) As Boolean


            If Value Then
                If Me.ShipToCustomer IsNot Nothing AndAlso Me.ShipToCustomer.BillPrimaryEmployerFlag AndAlso Me.ShipToCustomer.PrimaryEmployer IsNot Nothing Then
                    Me.BillMasterCustomerId = ShipToCustomer.PrimaryEmployer.MasterCustomerId
                    Me.BillSubCustomerId = ShipToCustomer.PrimaryEmployer.SubCustomerId
                Else
                    Return False
                End If
            Else
                Me.BillMasterCustomerId = Me.ShipMasterCustomerId
                Me.BillSubCustomerId = Me.ShipSubCustomerId
            End If

            Return Me.IsCustomerValid(1, Nothing)

        End Function

        ''' <summary>
        ''' Recomputed on every read. Unlike CanBillPrimaryEmployer, it also returns False when
        ''' either master id is empty, and it compares only master ids in the "same customer" test,
        ''' so ship-to A/0 billed to A/1 is False.
        ''' </summary>
        Public Overrides ReadOnly Property IsBilledToPrimaryEmployer() As Boolean
            Get
                If String.IsNullOrEmpty(BillMasterCustomerId) OrElse String.IsNullOrEmpty(ShipMasterCustomerId) OrElse BillMasterCustomerId = ShipMasterCustomerId OrElse
                   Me.ShipToCustomer Is Nothing OrElse Me.ShipToCustomer.BillPrimaryEmployerFlag = False OrElse Me.ShipToCustomer.PrimaryEmployer Is Nothing OrElse
                   Me.ShipToCustomer.PrimaryEmployer.MasterCustomerId <> BillMasterCustomerId OrElse Me.ShipToCustomer.PrimaryEmployer.SubCustomerId <> Me.BillSubCustomerId Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

#End Region

#Region "Shipping Property Enhancement"

        ''' <summary>
        ''' Returns Nothing until SetShoppingCartShippingLocation has stored a location. Otherwise
        ''' the tuple holds (city, state, postal code, country).
        ''' </summary>
        Public Overrides Function GetShoppingCartShippingLocation() As Tuple(Of String, String, String, String)
            Return _shoppingCartShippingLocation
        End Function

        ''' <summary>
        ''' Does nothing when either argument is empty, so a previously stored location is kept. If
        ''' the postal-code lookup finds no country, the caller's postal code and country are stored
        ''' with an empty city and state. If it does find one, all four values come from
        ''' APP_POSTAL_CODE.
        ''' </summary>
        Public Overrides Sub SetShoppingCartShippingLocation(PostalCode As String, Country As String)
            Dim dataResult As System.Data.DataSet = Nothing
            Dim res As IResultSet = Nothing

            'Try to retrieve City, State, Postal code and Country code from CalnenixCluster.APP_POSTAL_CODEs
            If Not String.IsNullOrEmpty(PostalCode) AndAlso Not String.IsNullOrEmpty(Country) Then
                res = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("CITY_STATE", getCityStateFromAppPostalCode(PostalCode, Country), Nothing))
                dataResult = res.Unpack()

                If String.IsNullOrEmpty(GetNullAsEmptyString(dataResult, "COUNTRY_CODE")) Then
                    ' This branch is taken when no row is found, when several are found, or when
                    ' COUNTRY_CODE is NULL, because GetNullAsEmptyString returns empty in all of
                    ' these cases.
                    _shoppingCartShippingLocation = Tuple.Create(Of String, String, String, String)(String.Empty, String.Empty, PostalCode, Country)
                Else
                    _shoppingCartShippingLocation = Tuple.Create(Of String, String, String, String)(
                        GetNullAsEmptyString(dataResult, "CITY"),
                        GetNullAsEmptyString(dataResult, "STATE"),
                        GetNullAsEmptyString(dataResult, "POSTAL_CODE"),
                        GetNullAsEmptyString(dataResult, "COUNTRY_CODE"))
                End If
            End If


        End Sub

        ''' <summary>
        ''' Becomes True once any location has been stored, and this code never clears it again.
        ''' </summary>
        Public Overrides ReadOnly Property IsShoppingCartOrder() As Boolean
            Get
                Return Not _shoppingCartShippingLocation Is Nothing
            End Get
        End Property

        ''' <summary>
        ''' For USA, postal codes longer than 5 characters are cut to their first 5, so "12345-6789"
        ''' is looked up as "12345". TOP 1 keeps the result to at most one row, which
        ''' GetNullAsEmptyString requires. MAIN_CITY is preferred over CITY when it is not NULL.
        ''' </summary>
        Private Function getCityStateFromAppPostalCode(PostalCode As String, Country As String) As String
            Dim selectStatement As New StringBuilder

            If StringsEqual(Country, "USA") AndAlso PostalCode.Length > 5 Then
                PostalCode = PostalCode.Substring(0, 5)
            End If

            selectStatement.Append("SELECT TOP 1 ISNULL(MAIN_CITY ,CITY) AS CITY, STATE_CODE AS [STATE], POSTAL_CODE, COUNTRY_CODE FROM APP_POSTAL_CODE WHERE POSTAL_CODE = ")
            selectStatement.Append(QuoteString(PostalCode))
            selectStatement.Append(" AND COUNTRY_CODE = ")
            selectStatement.Append(QuoteString(Country))

            Return selectStatement.ToString
        End Function

        ''' <summary>
        ''' Returns the column value as text only when the set holds exactly one table with exactly
        ''' one row, the column exists, and the value is neither Nothing nor DBNull. Every other
        ''' case gives an empty string.
        ''' </summary>
        Private Function GetNullAsEmptyString(ByVal Result As System.Data.DataSet, ByVal ColumnName As String) As String

            If Result IsNot Nothing AndAlso Result.Tables.Count = 1 AndAlso Result.Tables(0).Rows.Count = 1 AndAlso Result.Tables(0).Columns.Contains(ColumnName) AndAlso
                    Result.Tables(0).Rows(0).Item(ColumnName) IsNot Nothing AndAlso Result.Tables(0).Rows(0).Item(ColumnName) IsNot DBNull.Value Then
                Return Result.Tables(0).Rows(0).Item(ColumnName).ToString
            Else
                Return String.Empty
            End If
        End Function
#End Region

#Region "IsBillCustomerMember"
        ''' <summary>
        ''' A membership (MBR) line on this order counts as membership even if the bill-to customer
        ''' holds no current membership. Otherwise the bill-to customer must have at least one
        ''' current membership, and BillToCustomer must be set for this check.
        ''' </summary>
        Public Overrides ReadOnly Property IsBillCustomerMember() As Boolean
            Get
                If Me.Details.FindObject("Subsystem", "MBR") IsNot Nothing Then
                    Return True
                Else
                    Return (Me.BillToCustomer.MembershipsCurrent IsNot Nothing) AndAlso (Me.BillToCustomer.MembershipsCurrent.Count > 0)
                End If
            End Get
        End Property

#End Region

#Region "IsOrderEligibleForFreeShipping"

#Region "Properties"

        Public Overrides ReadOnly Property IsOrderEligibleForFreeShipping() As Boolean
            Get
                ' Recomputed on first read, and again whenever the ship address or the order
                ' method has changed since the last computation. Both change flags are cleared
                ' afterwards, so the next read uses the cached value.
                If (Not (_isOrderEligibleForFreeShippingDetermined)) OrElse (IsMasterShipAddressChanged) OrElse (IsOrderMethodCodeChanged) Then
                    _isOrderEligibleForFreeShipping = GetFreeShippingEligibilityForOrder()
                    _isOrderEligibleForFreeShippingDetermined = True
                    IsMasterShipAddressChanged = False
                    IsOrderMethodCodeChanged = False
                End If

                Return _isOrderEligibleForFreeShipping

            End Get

        End Property

#End Region

#Region "Functions"

        ''' <summary>
        ''' Function to determine if the whole shipment is eligible for all free shipping
        ''' </summary>
        Private Function GetFreeShippingEligibilityForOrder() As Boolean
            ' Returns False whenever the org unit does not use free shipping. Otherwise the
            ' OnlineOnly and DomesticOnly settings select the rule, and any result of True is then
            ' cancelled if a shipped line exists.
            Dim UseFreeShippingFlag As Boolean = False
            Dim OnlineOnly As Boolean = False
            Dim DomesticOnly As Boolean = False
            Dim FreeShippingEligible As Boolean = False

            UseFreeShippingFlag = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).UseFreeShippingFlag

            If UseFreeShippingFlag Then
                OnlineOnly = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).FreeShippingOnlineOnly
                DomesticOnly = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).FreeShippingDomesticOnly

                ' Example decisions: with neither restriction the result is True. OnlineOnly on a
                ' non-WEB order is False. OnlineOnly on a WEB order without DomesticOnly is True.
                ' DomesticOnly alone, or both settings on a WEB order, depend on the domestic
                ' check.
                If (Not OnlineOnly) AndAlso (Not DomesticOnly) Then
                    FreeShippingEligible = True
                    ' The return value is ignored here. The call still updates IsDomesticAddress.
                    IsShippingAddressDomestic()
                Else
                    If OnlineOnly AndAlso (OrderMethodCodeString <> "WEB") Then
                        FreeShippingEligible = False
                    Else
                        If OnlineOnly AndAlso (OrderMethodCodeString = "WEB") AndAlso (Not DomesticOnly) Then
                            FreeShippingEligible = True
                        Else
                            FreeShippingEligible = IsShippingAddressDomestic()
                        End If
                    End If
                End If
                'check if no shipped lines exist
                If FreeShippingEligible Then FreeShippingEligible = (Not IsShippedLineExists)
            End If

            Return FreeShippingEligible
        End Function

        ''' <summary>
        ''' Function to determine whether or not the order shipping address is domestic
        ''' </summary>
        Private Function IsShippingAddressDomestic() As Boolean
            ' Returns False and leaves IsDomesticAddress unchanged when there is no ship-to
            ' customer id. Otherwise IsDomesticAddress is always set to the result, and an empty
            ' country gives False.
            Dim ShipToDomestic As Boolean = False
            Dim oShipCountries As IOrderDomesticShipCountries
            Dim oShipCountry As IOrderDomesticShipCountry
            Dim ShipToCountry As String = String.Empty

            If ShipMasterCustomerId.Length > 0 Then

                ' A shopping-cart location takes precedence over the stored ship address. Its
                ' fourth item is the country code.
                If IsShoppingCartOrder Then
                    ShipToCountry = GetShoppingCartShippingLocation().Item4
                ElseIf ShipAddressInfo IsNot Nothing Then
                    ShipToCountry = ShipAddressInfo.CountryCodeString
                End If

                If Not String.IsNullOrEmpty(ShipToCountry) Then
                    ' A country counts as domestic if it equals the organization's default
                    ' country, using an exact string match. Failing that, it must appear in the
                    ' org unit's list of domestic ship countries. Both lookups use BusinessContext
                    ' ids rather than the order's own organization ids.
                    If CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString = ShipToCountry Then
                        ShipToDomestic = True
                    Else
                        oShipCountries = CachedApplicationData.ApplicationDataCache.OrderDomesticShipCountries(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                        oShipCountry = oShipCountries.FindObject("CountryCode", ShipToCountry)
                        If oShipCountry IsNot Nothing Then ShipToDomestic = True
                    End If
                End If

                Me.IsDomesticAddress = ShipToDomestic
            End If

            Return ShipToDomestic
        End Function

#End Region

#End Region

#Region "FreeShippingQualifications"

        ''' <summary>
        ''' Loaded from GetCollection on first access and then reused. This getter never reloads it.
        ''' </summary>
        Public ReadOnly Property FreeShippingQualifications() As IOrderFreeShippings
            Get
                If _freeShippingQualifications Is Nothing Then
                    _freeShippingQualifications = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderFreeShippings")
                End If
                Return _freeShippingQualifications
            End Get
        End Property


#End Region

#Region "Free Shipping Calculation"

        ''' <summary>
        ''' Procedure to set the shipping amount (minus free shipping) per line
        ''' </summary>
        ''' <param name="oDetail">Currently selected order detail being priced</param>
        ''' <param name="oShipping">The shipping charge object</param>
        Private Sub CalculateShippingForLine(ByVal oDetail As IOrderDetail, oShipping As ShippingCharge)
            'free shipping qualifications should be run only after the shipping charge has been calculated and applied
            oDetail.PreventRecursion = True
            ' ApplyFreeShipping runs only when at least one qualification exists. When it
            ' succeeds, SetFreeShippingAmounts has already written every amount, so nothing more
            ' is done. The PreventRecursion flag set on the detail is not cleared by this method.
            If (FreeShippingQualifications.Count <> 0) AndAlso (ApplyFreeShipping(oDetail, oShipping)) Then
                'do nothing
            Else
                oDetail.BaseShipAmount = oShipping.BaseShippingAmount
                oDetail.ActualShipAmount = oShipping.ActualShippingAmount
                ' The reset must run before the two copies below, because it zeroes the calculated
                ' amounts. Running it afterwards would leave the calculated shipping at 0 instead
                ' of the full charge.
                ResetFreeShippingAmounts(oDetail)
                oDetail.BaseCalculatedShipAmount = oDetail.BaseShipAmount
                oDetail.ActualCalculatedShipAmount = oDetail.ActualShipAmount
            End If
        End Sub

#Region "Subs"

        ''' <summary>
        ''' Procedure to set/reset the free shipping amounts to zero
        ''' </summary>
        ''' <param name="oDetail">Currently selected order detail being priced</param>
        Private Sub ResetFreeShippingAmounts(ByVal oDetail As IOrderDetail)
            ' Clears every free-shipping amount and the surcharge on the line. Order-level
            ' free-shipping fields are cleared only when no line is still qualified.
            With oDetail
                .FreeShippingId = String.Empty
                .QualifiedForFreeShipping = False
                .BaseFreeShipAmount = 0
                .ActualFreeShipAmount = 0
                .BaseCalculatedShipAmount = 0
                .ActualCalculatedShipAmount = 0
                .BaseShipSurchargeAmount = 0
                .ActualShipSurchargeAmount = 0
            End With

            ' The line being reset has just been marked unqualified, so it is not counted. If any
            ' other line still qualifies, the order keeps its free shipping id and qualification
            ' type.
            If Details.FindObject("QualifiedForFreeShipping", True) Is Nothing Then
                Me.FreeShippingID = String.Empty
                Me.QualifiedForFreeShipping = False
                Me.FreeShippingQualificationType.Code = String.Empty
            End If

        End Sub

        ''' <summary>
        ''' Procedure to set the free shipping amount to the qualified free shipping amount
        ''' </summary>
        ''' <param name="oDetail">Currently selected order detail being priced</param>
        ''' <param name="oShipping">The shipping charge object</param>
        Private Sub SetFreeShippingAmounts(ByVal oDetail As IOrderDetail, ByVal oShipping As ShippingCharge,
                                           ByVal qualificationType As String, ByVal qualifiedFreeShippingId As String)
            ' The calculated amounts keep the full shipping charge, the customer is still charged
            ' the surcharge, and the free amount is the waived difference as a negative number.
            ' Example: base shipping 20 with a surcharge of 5 gives BaseCalculatedShipAmount 20,
            ' BaseShipAmount 5 and BaseFreeShipAmount (20 - 5) * -1 = -15.
            With oDetail
                .FreeShippingId = qualifiedFreeShippingId
                .QualifiedForFreeShipping = True
                .BaseCalculatedShipAmount = oShipping.BaseShippingAmount
                .ActualCalculatedShipAmount = oShipping.ActualShippingAmount
                .BaseShipAmount = oShipping.BaseShippingSurchargeAmount
                .ActualShipAmount = oShipping.ActualShippingSurchargeAmount
                .BaseShipSurchargeAmount = oShipping.BaseShippingSurchargeAmount
                .ActualShipSurchargeAmount = oShipping.ActualShippingSurchargeAmount
                .BaseFreeShipAmount = (.BaseCalculatedShipAmount - .BaseShipAmount) * -1
                .ActualFreeShipAmount = (.ActualCalculatedShipAmount - .ActualShipAmount) * -1
            End With

            ' The order-level fields take the id and type of the most recent qualified line.
            Me.FreeShippingID = qualifiedFreeShippingId
            Me.QualifiedForFreeShipping = True
            Me.FreeShippingQualificationType.Code = qualificationType

        End Sub

#End Region

#Region "Functions"

        ''' <summary>
        ''' Function to check if free shipping qualification criteria is met
        ''' </summary>
        ''' <param name="oQualification">Current qualification being applied</param>
        ''' <param name="ignoreManualFlagCheck">Flag indicating if manual flag check by-passed or not</param>
        Private Function FreeShippingQualificationCriteriaMet(ByVal oQualification As IOrderFreeShipping, ByVal ignoreManualFlagCheck As Boolean) As Boolean

            ' The qualification is met through one of four branches, chosen in order from its
            ' MembersOnlyFlag and its two thresholds. A manual free-shipping flag can override a
            ' failed check unless ignoreManualFlagCheck is set; every call in this class passes
            ' False.
            Dim isACriteriaMet As Boolean = False
            Dim isAMember As Boolean = False
            Dim MembersOnlyLineTotal As Decimal = 0

            'free shipping qualifications should only be run for A-lines
            With oQualification
                ' Membership is decided from the order's rate structure, not from BillToCustomer.
                isAMember = IsMemberRateStructure(RateStructureString)
                ' Sums the base extended amounts of qualified lines and may refresh each line's
                ' qualified flag along the way.
                MembersOnlyLineTotal = GetQualifiedLineTotals()

                'qual type not members, order total = 0.  all members qualify (populate rate structure if customer record is saved & member code is set on the customer record and exists on rate structure)
                If (Not .MembersOnlyFlag) AndAlso (.MembersOnlyOrderTotalAmount = 0) AndAlso (.OrderTotalAmount = 0) Then
                    ' With no member requirement and both thresholds at 0, every order qualifies.
                    isACriteriaMet = True

                    'qual type members only, members only order total > zero, members only must qualify
                ElseIf .MembersOnlyFlag Then
                    ' For a members-only qualification, a non-member always fails. A member passes
                    ' when the members threshold is 0 or is reached. Example: threshold 100 with a
                    ' qualified total of 120 passes.
                    isACriteriaMet = ((isAMember) AndAlso ((.MembersOnlyOrderTotalAmount = 0) OrElse (MembersOnlyLineTotal >= .MembersOnlyOrderTotalAmount)))

                    'qual type not members only, members only order total > zero
                ElseIf (Not .MembersOnlyFlag) AndAlso (.MembersOnlyOrderTotalAmount > 0) AndAlso isAMember Then
                    isACriteriaMet = ((isAMember) AndAlso (MembersOnlyLineTotal >= .MembersOnlyOrderTotalAmount))

                    'else if criteria met add shipping amount
                ElseIf MembersOnlyLineTotal >= .OrderTotalAmount Then
                    isACriteriaMet = True
                End If

                ' Once the criteria are met on their own, the manual flag on the base object is
                ' cleared, so the manual override does not carry forward.
                If (Not ignoreManualFlagCheck) AndAlso (Me.ManualFreeShippingFlag) AndAlso (isACriteriaMet) Then
                    MyBase.ManualFreeShippingFlag = False
                End If

            End With

            ' If the criteria fail but manual free shipping was set, the qualification is treated
            ' as met.
            If (Not ignoreManualFlagCheck) AndAlso (Not isACriteriaMet) AndAlso (Me.ManualFreeShippingFlag) Then
                isACriteriaMet = True
            End If

            Return isACriteriaMet
        End Function

        ''' <summary>
        ''' Function to get the total amount of all qualified lines from this shipment
        ''' </summary>
        Private Function GetQualifiedLineTotals() As Decimal
            ' For saved lines whose product is eligible, the line's qualified flag is refreshed
            ' from IsFreeShipViaCode. New lines keep whatever flag they already have. Amounts are
            ' summed in base currency, and the total is 0 when no line qualifies.
            Dim MemberOnlyTotal As Decimal = 0

            'Sum up A-lines that have been qualified for dynamic free shipping as the members only order total
            'these must be A lines, only if a C-line is moved to A line, we run IsFreeShipViaCode to sum even its a new line
            For Each oDetail As IOrderDetail In Me.Details
                If (Not oDetail.IsNewObjectFlag) AndAlso (oDetail.IsProductEligibleForFreeShipping) Then oDetail.LineQualifiedForFreeShipping = oDetail.IsFreeShipViaCode()

                If oDetail.LineQualifiedForFreeShipping Then
                    MemberOnlyTotal += oDetail.BaseExtendedAmount
                End If
            Next

            Return MemberOnlyTotal

        End Function

        ''' <summary>
        ''' Function to apply free shipping
        ''' </summary>
        ''' <param name="oDetail">Currently selected order detail being priced</param>
        ''' <param name="oShipping">The shipping charge object</param>
        Private Function ApplyFreeShipping(ByVal oDetail As IOrderDetail, ByVal oShipping As ShippingCharge) As Boolean
            ' Tries qualifications in a fixed priority: general ones first, then coupon-only, then
            ' market-code-only. Each stage looks only at the first qualification of its kind and
            ' runs only if no earlier stage applied. A return of False tells
            ' CalculateShippingForLine to charge normal shipping.
            Dim freeShippingApplied As Boolean

            Dim oQualification As IOrderFreeShipping =
                (From item In FreeShippingQualifications Let fItem = DirectCast(item, IOrderFreeShipping) Where Not fItem.CouponOnlyFlag AndAlso Not fItem.MarketCodeOnlyFlag Select fItem).FirstOrDefault

            'only apply free shipping if the order qualifies
            'attempt to apply free shipping (if one is available) 
            'only populate fields if qualification criteria is met
            If (oQualification IsNot Nothing) AndAlso FreeShippingQualificationCriteriaMet(oQualification, False) Then
                SetFreeShippingAmounts(oDetail, oShipping, "FREE_SHIPPING", oQualification.FreeShippingId)
                freeShippingApplied = True
            End If

            'if coupon code exists on order master look at coupon code free shipping if no order total based free shipping applied
            If (Not freeShippingApplied) AndAlso (CouponCode.Length > 0) Then
                oQualification =
                (From item In FreeShippingQualifications Let fItem = DirectCast(item, IOrderFreeShipping) Where fItem.CouponOnlyFlag Select fItem).FirstOrDefault

                If (oQualification IsNot Nothing) AndAlso FreeShippingQualificationCriteriaMet(oQualification, False) Then
                    SetFreeShippingAmounts(oDetail, oShipping, "COUPON", oQualification.FreeShippingId)
                    freeShippingApplied = True
                End If
            End If

            'if market code free shipping id exists and no other free shipping applied
            If (Not freeShippingApplied) AndAlso (MarketCodeFreeShippingId.Length > 0) Then
                oQualification =
                    (From item In FreeShippingQualifications Let fItem = DirectCast(item, IOrderFreeShipping) Where fItem.MarketCodeOnlyFlag Select fItem).FirstOrDefault

                If (oQualification IsNot Nothing) AndAlso FreeShippingQualificationCriteriaMet(oQualification, False) Then
                    ' An order without a market code takes the detail line's market code.
                    ' _PreventRecursion is raised during the assignment and then restored to its
                    ' earlier value, so the caller's setting is unchanged.
                    If MarketCode.Length = 0 Then
                        'want to prevent recursion issues in odtl
                        Dim prevRecursion As Boolean = _PreventRecursion
                        _PreventRecursion = True
                        MarketCode = oDetail.MarketCode
                        _PreventRecursion = prevRecursion
                    End If
                    SetFreeShippingAmounts(oDetail, oShipping, "MARKET_CODE", oQualification.FreeShippingId)
                    freeShippingApplied = True
                End If
            End If

            Return freeShippingApplied

        End Function
#End Region

#End Region

#End Region

    End Class
End Namespace

' Handles one order line's checks for moving a subscription to its other print or digital edition,
' finds the email address for digital delivery, and decides free shipping and which ship-via code
' it uses. It also derives lazily cached values: updateable member benefits, meeting location and
' room, and related lines. It sets discount requirements per subsystem and PayPal eligibility.
' IsAlternateEditionProductValid runs its checks in order and records each failure as a validation
' issue. IsRelatedAlternateProductExists caches the result of DoesAlternateProductExists per
' edition, and that query also stores the alternate product id. IsFreeShipViaCode uses
' GetFreeShipViaCode, which in turn depends on IsProductEligibleForFreeShipping.
Imports System.Text
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.FulfillmentInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Base.Extensions
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.Common
Imports CALNENIX.API.Base.MeetingInfo
Imports Milerel.DataServices.Common.Contracts.MeetingInfo
Imports Milerel.DataServices.Common.Contracts.OrderMasterData
Imports Milerel.DataServices.Contracts.Shared

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail

#Region "Digital Subscription Transfer"

        ''' <summary>
        ''' Runs the checks in a fixed order, and each one runs only while Result is still True, so
        ''' the first failure asserts its message and skips the rest. The later checks also
        ''' dereference ToProduct, which the existence check guards. A product id of zero or less is
        ''' never looked up, so it fails as a missing product. The issue key is read up front so it
        ''' can be removed at the end, but only when every check passed.
        ''' </summary>
        Public Overrides Function IsAlternateEditionProductValid(ProductIdToValidate As Long) As Boolean
            Dim Result As Boolean = True
            Dim ToProduct As IProduct = Nothing
            Dim InvalidTransferProductKey As String
            InvalidTransferProductKey = InvalidTransferProductSelectedIssue.GetKey(Me)

            ' GetProduct is only called for a positive id; otherwise ToProduct stays Nothing and
            ' the next check fails.
            If ProductIdToValidate > 0 Then
                ' this call automatically adds product to cache
                ToProduct = GetProduct(ProductIdToValidate)
            End If

            If ToProduct Is Nothing Then
                InvalidTransferProductSelectedIssue.Assert(True, Me, "Transfer to product does not exists")
                Result = False
            End If

            If Result AndAlso Not ToProduct.ValidFlag Then
                InvalidTransferProductSelectedIssue.Assert(True, Me, "The product to be transfered has not been validated.")
                Result = False
            End If

            ' Only status code "A" is accepted; any other status fails here. Otherwise the order
            ' date must fall inside the product's availability window. Example: with an available
            ' date of 1 March, an order dated 28 February fails. A later expiration date is
            ' enforced only when one is set.
            If Result AndAlso Not Utilities.StringsEqual(ToProduct.ProductStatusCodeString, "A") Then
                InvalidTransferProductSelectedIssue.Assert(True, Me, "Alternate product is discountied or not Active, transfer is not possible.")
                Result = False
            ElseIf Result Then
                ' check for Avail and Expiration dates
                If GetOrderDate() < ToProduct.AvailableDate OrElse (GetOrderDate() > ToProduct.ExpirationDate AndAlso CDate(CStr(ToProduct.ExpirationDate)) <> Nothing) Then
                    InvalidTransferProductSelectedIssue.Assert(True, Me, "Alternate edition product is not available for the order date.")
                    Result = False
                End If
            End If

            ' Currency is compared only when both the product and the order master carry a lock
            ' code. If either one is blank, the check is skipped.
            If Result AndAlso ToProduct.CurrencyLockCodeString.Length > 0 AndAlso Me.OrderMaster.LockedCurrency.Length > 0 AndAlso Not Utilities.StringsEqual(ToProduct.CurrencyLockCodeString, Me.OrderMaster.LockedCurrency) Then
                InvalidTransferProductSelectedIssue.Assert(True, Me, "Alternate edition product is locked to different currency , therfore cannot be trasfered at this time.")
                Result = False
            End If

            ' check for RateStructre/Rate Code with Valid Pricing record
            If Result AndAlso Utilities.StringsEqual(Subsystem, "MBR") AndAlso Utilities.StringsEqual(ToProduct.SubsystemString, "SUB") Then
                'Do Nothing
            ElseIf Result Then
                ' A membership line moving to a subscription product skips the rate check
                ' entirely. Every other pairing needs a matching rate code that still has current
                ' pricing.
                If Not IsTransferToProductHasValidRateCode(ToProduct) Then
                    InvalidTransferProductSelectedIssue.Assert(True, Me, "Alternate edition product does not have matching rate structure and rate code defined or pricing is not avalialble")
                    Result = False
                End If
            End If

            ' Clears any issue left by an earlier failed attempt, now that this product passed
            ' every check.
            If Result AndAlso Me.ValidationIssues.Contains(InvalidTransferProductKey) Then
                Me.ValidationIssues.Remove(InvalidTransferProductKey)
            End If

            Return Result
        End Function

        ''' <summary>
        ''' Finds the target product's rate code by this line's own RateStructure and RateCode
        ''' values. The result is True as soon as one pricing row has no end date
        ''' (DateTime.MinValue) or ends on or after the order date. Example: pricing rows ending on
        ''' 31 Jan and 30 Jun, with a 15 Mar order date, give True from the second row. No rate
        ''' codes, no match, or no pricing rows all give False.
        ''' </summary>
        Private Function IsTransferToProductHasValidRateCode(oProduct As IProduct) As Boolean
            Dim FoundValidtePrice As Boolean
            Dim Filters As ListDictionary
            Dim ocode As IProductRateCode = Nothing
            Filters = New ListDictionary
            FoundValidtePrice = False
            If oProduct.RateCodes.Count > 0 Then
                Filters.Add("RateStructure", RateStructureString)
                Filters.Add("RateCode", RateCodeString)
                ocode = oProduct.RateCodes.FindObject(Filters)
                If Not ocode Is Nothing AndAlso ocode.PricingList.Count > 0 Then
                    For Each oPricing As IProductPricing In ocode.PricingList
                        If Date.Equals(oPricing.PriceEndDate, DateTime.MinValue) OrElse oPricing.PriceEndDate >= Me.OrderDate Then
                            FoundValidtePrice = True
                            Exit For
                        End If
                    Next
                End If
            End If

            Return FoundValidtePrice
        End Function

        ''' <summary>
        ''' Memoizes the relation lookup separately for print and digital, so the database query
        ''' runs at most once per edition for this object. The result is stored even when it is
        ''' False. After that, the cached flags short-circuit the call, and
        ''' _AlternateSubscriptionProductIdToTransfer is not refreshed.
        ''' </summary>
        Private Function IsRelatedAlternateProductExists(IsPrintEditon As Boolean) As Boolean
            Dim ReturnValue As Boolean

            If IsPrintEditon AndAlso _IsCanTransferPrintSubscriptionValidated Then
                ReturnValue = Me._IsProductRelationExistsForPrint
            ElseIf Not IsPrintEditon AndAlso _IsCanTransferDigitalSubscriptionValidated Then
                ReturnValue = _IsProductRelationExistsForDigital
            Else
                ReturnValue = DoesAlternateProductExists(IsPrintEditon)

                If IsPrintEditon Then
                    _IsCanTransferPrintSubscriptionValidated = True
                    Me._IsProductRelationExistsForPrint = ReturnValue
                Else
                    _IsCanTransferDigitalSubscriptionValidated = True
                    _IsProductRelationExistsForDigital = ReturnValue
                End If
            End If

            Return ReturnValue
        End Function

        ''' <summary>
        ''' Queries for a live SUB_PRINT_DIGITAL relation in which this line's product is the
        ''' related product. The join applies the requested edition flag to this line's product
        ''' through SUB_PRODUCT. A relation counts when its expiration is on or after today's server
        ''' date, or when it has none. TOP 1 with START_DATE ascending picks the earliest-starting
        ''' relation. Its PRODUCT_ID becomes the alternate product to transfer to.
        ''' </summary>
        Private Function DoesAlternateProductExists(IsPrintEditon As Boolean) As Boolean
            Dim ReturnValue As Boolean = False
            Dim RequestDs As DataSet
            Dim oRequestSet As RequestSet
            Dim request As SimpleRequest
            Dim sQuery As StringBuilder = New StringBuilder
            oRequestSet = New RequestSet

            sQuery = New StringBuilder
            ' oStatement is only an alias for sQuery; setting it to Nothing afterwards leaves the
            ' built text in sQuery.
            Dim oStatement As StringBuilder = sQuery

            oStatement.Append("SELECT TOP 1  PR.PRODUCT_ID,PR.RELATED_PRODUCT_ID")
            oStatement.Append("  FROM PRODUCT_RELATION  PR ")
            oStatement.Append("   INNER JOIN  SUB_PRODUCT SP ON   SP.PRODUCT_ID  =PR.RELATED_PRODUCT_ID  ")
            If IsPrintEditon Then
                oStatement.Append("  AND SP.PRINT_EDITION_FLAG = 'Y' ")
            Else
                oStatement.Append("  AND SP.DIGITAL_EDITION_FLAG = 'Y' ")
            End If
            oStatement.Append(" WHERE PR.RELATED_PRODUCT_ID =")
            oStatement.Append(ProductId)
            oStatement.Append(" AND ( PR.EXPIRATION_DATE>=  ")
            oStatement.Append(CALNENIX.Common.Functions.QuoteString([Global].App.ServerDateTime.Date))
            oStatement.Append(" OR  PR.EXPIRATION_DATE IS NULL)  ")

            oStatement.Append("   AND  PR.RELATION_TYPE_CODE ='SUB_PRINT_DIGITAL' ")
            oStatement.Append(" ORDER BY PR.START_DATE ASC")
            oStatement = Nothing

            request = New SimpleRequest("AlternateProductExists", sQuery.ToString, Nothing)
            oRequestSet.Add(request)
            RequestDs = [Global].GetDataSet(oRequestSet)
            ' Any missing table or an empty result leaves the return value False and leaves the
            ' stored alternate product id untouched.
            If RequestDs IsNot Nothing AndAlso RequestDs.Tables.Count > 0 AndAlso RequestDs.Tables(0).Rows.Count > 0 Then
                ReturnValue = True
                _AlternateSubscriptionProductIdToTransfer = RequestDs.Tables(0).Rows(0)("PRODUCT_ID")
            End If
            Return ReturnValue
        End Function

#End Region

#Region " Public properties and methods "

        ''' <summary>
        ''' Recomputed on every read rather than taken from the backing field. Only SUB lines can be
        ''' digital, and for them the product's digital edition flag decides.
        ''' </summary>
        Public Overrides ReadOnly Property IsDigitalSubscription As Boolean
            Get
                _IsDigitalSubscription = False
                If Utilities.StringsEqual(Subsystem, "SUB") Then

                    _IsDigitalSubscription = Product.SubscriptionProduct.DigitalEditionFlag
                End If
                Return _IsDigitalSubscription
            End Get
        End Property

        ''' <summary>
        ''' Works as a trigger. Assigning True refills the ship customer's communications,
        ''' recomputes the digital email through GetEmailAddress, and then sets the base flag back
        ''' to False. Assigning False does nothing.
        ''' </summary>
        Public Overrides Property RefreshDigitalEmailAddress As Boolean
            Get
                Return MyBase.RefreshDigitalEmailAddress
            End Get
            Set(value As Boolean)
                If value Then
                    ShipCustomer.Communications.Fill(False, True, False)
                    DigitalSubscriptionEmailAddress = GetEmailAddress(Me)
                    MyBase.RefreshDigitalEmailAddress = False
                End If
            End Set
        End Property


        ''' <summary>
        ''' Raises a change notification on every set, even when the value has not changed.
        ''' </summary>
        Public Overrides Property DigitalSubscriptionEmailAddress As String
            Get
                Return _DigitalSubscriptionEmailAddress
            End Get
            Set(value As String)
                _DigitalSubscriptionEmailAddress = value
                NotifyPropertyChanged("DigitalSubscriptionEmailAddress")

            End Set
        End Property

        ''' <summary>
        ''' Returns an empty string unless the line is a SUB line with a digital-edition product and
        ''' a ship customer. Among EMAIL communications, the first one flagged for digital
        ''' subscriptions wins and ends the scan. Otherwise the primary EMAIL seen during the scan
        ''' is used; if several are flagged primary, the last one seen wins.
        ''' </summary>
        Private Function GetEmailAddress(oDetail As IOrderDetail) As String
            Dim DigitalEmailAddress As String = String.Empty
            Dim PrimaryEmailAddress As String = String.Empty

            If Utilities.StringsEqual(oDetail.Subsystem, "SUB") AndAlso oDetail.Product.SubscriptionProduct.DigitalEditionFlag AndAlso oDetail.ShipCustomer IsNot Nothing Then
                For Each oCommunication As ICustomerCommunication In oDetail.ShipCustomer.Communications
                    If oCommunication.CommTypeCodeString = "EMAIL" Then
                        If oCommunication.UseForDigitalSubscriptionFlag Then
                            DigitalEmailAddress = oCommunication.FormattedPhoneAddress
                            Exit For
                        End If
                        If oCommunication.PrimaryFlag Then
                            PrimaryEmailAddress = oCommunication.FormattedPhoneAddress
                        End If
                    End If
                Next

                If DigitalEmailAddress.Length > 0 Then
                    PrimaryEmailAddress = DigitalEmailAddress
                End If
            End If

            Return PrimaryEmailAddress
        End Function

        Public Overrides ReadOnly Property UpdateableBenefitsOnSave As System.Collections.Generic.List(Of System.Tuple(Of Long, Boolean, Boolean))
            Get
                If Not _updateableBenefitsRetrieved Then
                    If _UpdateableBenefitsOnSave Is Nothing Then
                        _UpdateableBenefitsOnSave = New List(Of Tuple(Of Long, Boolean, Boolean))
                    End If

                    Dim apiResult As String = CType(OrderMaster.Container, IOrderMasters).UpdateableMemberBenefitsString
                    If Not String.IsNullOrEmpty(apiResult) Then
                        Dim resultRows As List(Of String) = apiResult.Split("~").ToList()
                        Dim resultRowDetail As New List(Of String)
                        'Break each update benefit in its corresponding property.
                        For Each row In resultRows
                            resultRowDetail.AddRange(row.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).ToList())
                        Next
                        Dim filteredRows = resultRowDetail.Where(Function(x) Not String.IsNullOrEmpty(x)).ToList()

                        If filteredRows.Count > 0 Then
                            For Each data As String In filteredRows
                                Dim benefitProperty = data.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

                                If benefitProperty.Length > 4 AndAlso OrderLineNumber = CInt(benefitProperty(1)) Then
                                    _UpdateableBenefitsOnSave.Add(Tuple.Create(CLng(benefitProperty(2)), Convert.ToBoolean(benefitProperty(3)), Convert.ToBoolean(benefitProperty(4))))
                                End If
                            Next
                        End If
                    End If
                    ' The flag is set even when the string was empty, so an empty list is cached
                    ' and the container is not read again.
                    _updateableBenefitsRetrieved = True
                End If
                Return _UpdateableBenefitsOnSave
            End Get
        End Property

        ''' <summary>
        ''' Only MTG lines look up the primary location. A lookup that returns Nothing is not
        ''' cached, so it is retried on the next read.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryMeetingLocation As IMeetingProductLocation
            Get
                If _PrimaryMeetingLocation Is Nothing AndAlso Subsystem = "MTG" Then
                    _PrimaryMeetingLocation = Me.Product.MeetingProductLocations.FindObject("PrimaryLocationFlag", True)
                End If
                Return _PrimaryMeetingLocation
            End Get
        End Property

        ''' <summary>
        ''' Cached once it holds a non-empty value; an empty location keeps being re-read from the
        ''' primary location.
        ''' </summary>
        Public Overrides ReadOnly Property MeetingFacilityLocation As String
            Get
                If String.IsNullOrEmpty(_MeetingFacilityLocation) AndAlso PrimaryMeetingLocation IsNot Nothing Then
                    _MeetingFacilityLocation = PrimaryMeetingLocation.Location
                End If
                Return _MeetingFacilityLocation
            End Get
        End Property

        ''' <summary>
        ''' Takes the description of the first room schedule master only, and only when that entry
        ''' has a room.
        ''' </summary>
        Public Overrides ReadOnly Property MeetingRoomDescription As String
            Get
                If String.IsNullOrEmpty(_MeetingRoomDescription) AndAlso PrimaryMeetingLocation IsNot Nothing AndAlso PrimaryMeetingLocation.RoomScheduleMasters.Count > 0 AndAlso PrimaryMeetingLocation.RoomScheduleMasters(0).Room IsNot Nothing Then

                    _MeetingRoomDescription = Me.PrimaryMeetingLocation.RoomScheduleMasters(0).Room.Description

                End If

                Return _MeetingRoomDescription
            End Get
        End Property

        ''' <summary>
        ''' When Product is Nothing, the getter ends without a Return, so Visual Basic yields the
        ''' default value False.
        ''' </summary>
        Public Overrides ReadOnly Property IsMasterProductLine As Boolean
            Get
                If Product IsNot Nothing Then
                    Return Product.MasterProductFlag
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads once, and only on first access: the lines of the same order whose
        ''' RelatedLineNumber equals this line's number. Later changes to those lines are not
        ''' reflected in the cached collection.
        ''' </summary>
        Public Overrides ReadOnly Property RelatedLines As IOrderDetails
            Get
                If _RelatedLines Is Nothing Then
                    _RelatedLines = GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderDetails")

                    _RelatedLines.Filter.Add("OrderNumber", OrderNumber)
                    _RelatedLines.Filter.Add("RelatedLineNumber", OrderLineNumber)
                    _RelatedLines.Fill()
                End If

                Return _RelatedLines
            End Get
        End Property

        ''' <summary>
        ''' A new object, or a stored value, is returned as is. Otherwise the address detail is
        ''' looked up by ShipAddressId among the ship customer's addresses. When it is found and no
        ''' address change is in progress, the line's ship address type code is synced to it. If the
        ''' root has no pending changes, the line's container is also saved and refreshed at once.
        ''' If the root is dirty, the type code is only set.
        ''' </summary>
        Public Overrides ReadOnly Property ShipAddressDetailInfo As ICustomerAddressDetail
            Get
                Dim oResult As ICustomerAddressDetail = Getter("ShipAddressDetailInfo")

                If Not IsNewObjectFlag AndAlso oResult Is Nothing Then
                    ' find the address detail in the collection of customer info
                    oResult = ShipCustomer.AddressDetails.FindObject("CustomerAddressId", ShipAddressId)

                    ' the ShipAddressId has changed, but the ShipAddressTypeCode has not,
                    ' reset it to the ship address type code of the new shipping address record
                    If Not oResult Is Nothing AndAlso Not _AddressChangeInProgress Then
                        If RootObject.IsDirty Then
                            Me.ShipAddressTypeCode = oResult.AddressTypeCode
                        Else
                            ' do this in case the odetail object is saved differently (if all the property values are set individually)
                            Me.ShipAddressTypeCode = oResult.AddressTypeCode
                            ' save only order detail values
                            Container.Save()
                            ' refresh values for business object templates
                            Container.Refresh(False)
                        End If
                    End If
                End If
                Return oResult
            End Get
        End Property

#Region " Current organization unit settings "

        ''' <summary>
        ''' Subsystem codes that are not listed keep the default of True. Listed codes read the
        ''' matching flag from the cached settings of this line's organization unit.
        ''' </summary>
        Public Overrides Function IsDiscountForSubsystemRequired(Subsystem As String) As Boolean
            Dim ReturnValue As Boolean = True
            Select Case Subsystem
                Case "ADV"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForADV

                Case "MTG"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForMTG
                Case "MBR"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForMBR
                Case "SUB"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForSUB
                Case "FAC"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForFAC
                Case "ECD"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForECD
                Case "XBT"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForXBT
                Case "CRT"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForCRT
                Case "INV"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForINV
                Case "MISC"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForMISC
                Case "TRN"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForTRN
                Case "PCK"
                    ReturnValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CalculateDiscountForPCK
            End Select

            ' RequiresDiscountCalculation is read-only on insert. The flag is lifted just long
            ' enough to write the computed value and then restored. Without the lift, the
            ' assignment on a new line would not take.
            If Me.IsNewObjectFlag Then
                Me.Schema("RequiresDiscountCalculation").IsReadOnly.OnInsert = False
                RequiresDiscountCalculation = ReturnValue
                Me.Schema("RequiresDiscountCalculation").IsReadOnly.OnInsert = True
            End If

            Return ReturnValue
        End Function

#End Region

        ''' <summary>
        ''' Every condition must hold, or the result is False. The line must ship to the order's
        ''' ship address. An existing line must keep the order master's date. The product must be an
        ''' INV product flagged eligible on an eligible order. It must also be inventoried, with at
        ''' least one inventory detail.
        ''' </summary>
        Public Overrides ReadOnly Property IsProductEligibleForFreeShipping As Boolean
            Get
                If Me.ShipAddressId <> Me.OrderMaster.ShipAddressId OrElse
                    (Not Me.IsNewObjectFlag AndAlso Not OrderDate = Me.OrderMaster.OrderDate) OrElse
                    Product Is Nothing OrElse
                    Not Product.SubsystemString = "INV" OrElse
                    Not Product.EligibleForFreeShipping OrElse
                    Not Me.OrderMaster.IsOrderEligibleForFreeShipping OrElse
                    Product.InventoryProduct Is Nothing OrElse
                    Not Product.InventoryProduct.InventoriedFlag OrElse
                    Product.InventoryProduct.Details.Count <= 0 Then
                    Return False
                End If

                Return True
            End Get
        End Property

#Region "Free Shipping"

        ''' <summary>
        ''' Web orders use the organization unit's web domestic or foreign ship-via. If that code is
        ''' empty, or the order is not a web order, the internal domestic or foreign ship-via is
        ''' used instead. The code and its description are returned together.
        ''' </summary>
        Private Function GetDefaultShipVia(isDomesticAddress As Boolean) As Tuple(Of String, String)
            Dim ShipViaCodeString As String = String.Empty
            Dim ShipViaDescription As String = String.Empty

            Dim OrderMasterOrgUnit As IApplicationOrganizationUnit = OrderMaster.OrganizationUnitInfo

            If Me.OrderMaster.OrderMethodCodeString = "WEB" Then
                If isDomesticAddress Then
                    ShipViaCodeString = OrderMasterOrgUnit.WebDomesticShipViaString
                    ShipViaDescription = OrderMasterOrgUnit.WebDomesticShipVia.Description
                Else
                    ShipViaCodeString = OrderMasterOrgUnit.WebForeignShipViaString
                    ShipViaDescription = OrderMasterOrgUnit.WebForeignShipVia.Description
                End If

            End If

            If String.IsNullOrEmpty(ShipViaCodeString) Then
                If isDomesticAddress Then
                    ShipViaCodeString = OrderMasterOrgUnit.InternalDomesticShipViaString
                    ShipViaDescription = OrderMasterOrgUnit.InternalDomesticShipVia.Description
                Else
                    ShipViaCodeString = OrderMasterOrgUnit.InternalForeignShipViaString
                    ShipViaDescription = OrderMasterOrgUnit.InternalForeignShipVia.Description
                End If
            End If

            Return New Tuple(Of String, String)(ShipViaCodeString, ShipViaDescription)
        End Function

        ''' <summary>
        ''' Returns empty strings unless the line qualifies for free shipping. Web orders ignore the
        ''' isDomesticAddress argument and ask the order master instead. Non-web orders get nothing
        ''' when free shipping is online-only. A foreign address gets nothing when free shipping is
        ''' domestic-only. Example: a non-web domestic order with online-only off returns the
        ''' internal domestic ship-via.
        ''' </summary>
        Private Function GetFreeShipViaCode(isDomesticAddress As Boolean) As Tuple(Of String, String)
            Dim ShipViaCodeString As String = String.Empty
            Dim ShipViaDescription As String = String.Empty

            Dim FreeShippingOnlineOnly As Boolean = False
            Dim FreeShippingDomesticOnly As Boolean = False
            If IsProductEligibleForFreeShipping Then
                Dim OrderMasterOrgUnit As IApplicationOrganizationUnit = OrderMaster.OrganizationUnitInfo
                FreeShippingOnlineOnly = OrderMasterOrgUnit.FreeShippingOnlineOnly
                FreeShippingDomesticOnly = OrderMasterOrgUnit.FreeShippingDomesticOnly
                If Me.OrderMaster.OrderMethodCodeString = "WEB" Then
                    isDomesticAddress = OrderMaster.IsDomesticAddress()
                    If isDomesticAddress Then
                        ShipViaCodeString = OrderMasterOrgUnit.WebDomesticShipViaString
                        ShipViaDescription = OrderMasterOrgUnit.WebDomesticShipVia.Description
                    End If
                    If Not FreeShippingDomesticOnly Then
                        If Not isDomesticAddress Then
                            ShipViaCodeString = OrderMasterOrgUnit.WebForeignShipViaString
                            ShipViaDescription = OrderMasterOrgUnit.WebForeignShipVia.Description
                        End If
                    End If
                ElseIf Not FreeShippingOnlineOnly Then
                    If isDomesticAddress Then
                        ShipViaCodeString = OrderMasterOrgUnit.InternalDomesticShipViaString
                        ShipViaDescription = OrderMasterOrgUnit.InternalDomesticShipVia.Description
                    End If
                    If Not FreeShippingDomesticOnly Then
                        If Not isDomesticAddress Then
                            ShipViaCodeString = OrderMasterOrgUnit.InternalForeignShipViaString
                            ShipViaDescription = OrderMasterOrgUnit.InternalForeignShipVia.Description
                        End If
                    End If
                End If
            End If

            Return New Tuple(Of String, String)(ShipViaCodeString, ShipViaDescription)
        End Function

        ''' <summary>
        ''' Before comparing, fills a blank ship-via code on this line from GetShipViaCode, as long
        ''' as the line has a subsystem. AndAlso binds tighter than OrElse, so the test reads as "no
        ''' free code, or a free code that differs from the line's ship-via". Example: free code "A"
        ''' against line code "B" clears FreeShippingId and the qualification, and returns False.
        ''' Matching codes return True and change nothing.
        ''' </summary>
        Public Overrides Function IsFreeShipViaCode() As Boolean
            Dim ReturnValue As Boolean = True

            Dim FreeShipViaCodeData As Tuple(Of String, String)
            FreeShipViaCodeData = GetFreeShipViaCode(Me.OrderMaster.IsDomesticAddress)

            If Not String.IsNullOrEmpty(Subsystem) AndAlso String.IsNullOrEmpty(ShipViaCodeString) Then
                ShipViaCodeString = GetShipViaCode()
            End If

            If FreeShipViaCodeData.Item1.Length = 0 OrElse FreeShipViaCodeData.Item1.Length > 0 AndAlso FreeShipViaCodeData.Item1 <> ShipViaCodeString Then
                FreeShippingId = String.Empty
                Me.QualifiedForFreeShipping = False
                ReturnValue = False
            End If
            Return ReturnValue
        End Function

#End Region

        ''' <summary>
        ''' Applies only to INV lines whose coupon is order-scoped and flagged for free shipping
        ''' with a FreeShippingId. The order master records the coupon's free shipping id only when
        ''' SetFreeShippingQualifications accepts it. For web orders, the coupon code is also copied
        ''' to the order master.
        ''' </summary>
        Private Sub SetCouponQaulificationForFreeShipping(oDetail As IOrderDetail)
            ' find coupon in inventory line for order level coupons
            ' apply free shipping Id and control to detail line if qualify for free shipping
            If oDetail.Subsystem = "INV" AndAlso oDetail.Coupon IsNot Nothing Then

                If Utilities.StringsEqual(oDetail.Coupon.OrderScopeRuleCodeString, "ORDER") Then

                    If oDetail.Coupon.QualifiesForFreeShippingFlag AndAlso Not String.IsNullOrEmpty(oDetail.Coupon.FreeShippingId) Then

                        If OrderMaster.SetFreeShippingQualifications("COUPON", oDetail.Coupon.FreeShippingId) Then
                            Me.OrderMaster.CouponFreeShippingId = oDetail.Coupon.FreeShippingId
                            ' assign coupon code at order level so that it applies to all order lines
                            If Me.OrderMaster.OrderMethodCodeString = "WEB" Then
                                Me.OrderMaster.CouponCode = oDetail.Coupon.CouponCode
                            End If
                        End If
                    End If
                End If

            End If
        End Sub

        ''' <summary>
        ''' Returns an empty string when there is no ship customer, rather than Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property ShipCustomerLastFirstName As String
            Get
                Dim sResult As String = String.Empty
                If Me.ShipCustomer IsNot Nothing Then
                    sResult = ShipCustomer.LastFirstName
                End If
                Return sResult
            End Get
        End Property

        ''' <summary>
        ''' A deleted line with RenewToCCFlag set is ineligible from the start. Otherwise the rules
        ''' depend on the subsystem. ECD is blocked by a preorder date later than the available date
        ''' and still in the future. FND is blocked by pledges and by recurring cash gifts. INV is
        ''' blocked by line status "B", or by zero available stock with such a future preorder date.
        ''' Example: an INV product with 0 available, available on 1 May and preorder on 1 June, is
        ''' blocked until 1 June passes. Other subsystems stay eligible.
        ''' </summary>
        Public Overrides ReadOnly Property IsEligibleForPaypalPaymentOption As Boolean
            Get
                Dim IsEligible As Boolean = Not (ObjectState = BusinessObjectState.Deleted AndAlso RenewToCCFlag)
                If IsEligible Then
                    If Utilities.StringsEqual(Subsystem, "ECD") Then
                        If Product IsNot Nothing AndAlso Product.DCDProduct IsNot Nothing AndAlso Not Product.DCDProduct.PreorderAvailableDate = Nothing AndAlso Product.DCDProduct.PreorderAvailableDate > Product.AvailableDate Then
                            If Product.DCDProduct.PreorderAvailableDate > [Global].ServerDateTime.Date Then
                                IsEligible = False
                            End If
                        End If
                    ElseIf Utilities.StringsEqual(Subsystem, "FND") Then
                        If ProductTypeCodeString.ToUpper = "PLEDGE" OrElse (ProductTypeCodeString.ToUpper = "CASH" AndAlso OrderFundRaisingDetail IsNot Nothing AndAlso OrderFundRaisingDetail.RecurringGiftFlag) Then
                            IsEligible = False
                        End If
                    ElseIf Utilities.StringsEqual(Subsystem, "INV") Then
                        If LineStatusCodeString = "B" OrElse (Product IsNot Nothing AndAlso Product.InventoryProduct IsNot Nothing AndAlso Product.InventoryProduct.TotalAvailableQuantity = 0 AndAlso Not Product.InventoryProduct.PreorderAvailableDate = Nothing AndAlso Product.InventoryProduct.PreorderAvailableDate > Product.AvailableDate AndAlso Product.InventoryProduct.PreorderAvailableDate > [Global].ServerDateTime.Date) Then
                            IsEligible = False
                        End If
                    End If
                End If

                Return IsEligible
            End Get
        End Property

#End Region

    End Class

End Namespace

' Supplies order-line validation checks and exhibition booth sizing for an order detail by
' overriding members of the generated base class. The registration checks either scan the sibling
' lines in OrderMaster.Details, matching on the ship master and sub customer ids joined into one
' key, or query stored order detail rows. Some checks add to ValidationIssues as a side effect of
' being read. The rate code and price members fetch lazily and cache their results in private
' fields. The booth members read from and write through to the Productbooth record: the length,
' width and adjustment setters keep its square units in step and set IsBoothSizeChanged, which
' recomputes related order lines while change notification is paused.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.PricingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.ResourceInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.EntityInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.SellingPartyInfo
Imports CALNENIX.Common
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.EmailInfo

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Members"

#End Region

    ''' <summary>
    ''' True when another active line on the same order, shipped to the same customer, holds a
    ''' session whose time overlaps this one's. It also adds a ConflictOfEventsIssue naming the
    ''' clashing products, so each read of the property can record the issue again.
    ''' </summary>
    Public Overrides ReadOnly Property IsSessionConflictExists As Boolean
        Get
            ' Only subsystem "MTG" lines of product type "S" that are not in line status "C" are
            ' checked; every other line reports no conflict.
            If Subsystem <> "MTG" OrElse
            Not StringsEqual(ProductTypeCodeString, "S") OrElse
            StringsEqual(LineStatusCodeString, "C") Then
                Return False
            End If
            ' Lines on the "guest" rate code are exempt. Sibling lines with that rate code are
            ' also excluded in the loop below.
            If RateCode.Code.ToString.ToLower = "guest" Then Return False

            Dim oProdToCheck As IMeetingProduct
            Dim oProd As IMeetingProduct
            Dim bRetVal As Boolean  'make default false
            Dim key As String = String.Empty
            Dim details As IOrderDetail
            Dim sb As New System.Text.StringBuilder()
            Dim shippingKey As String

            ' The ship master and sub ids are joined into one key. Siblings are compared on that
            ' key, so only registrations for the same attendee can conflict.
            shippingKey = String.Concat(ShipMasterCustomerId, ShipSubCustomerId)
            oProdToCheck = Product.MeetingProduct

            For Each details In OrderMaster.Details
                ' Siblings qualify only if they have not been transferred to another order and
                ' pass the same subsystem, type, status and rate filters applied to this line
                ' above.
                If details.TransferToOrder.Length = 0 AndAlso StringsEqual(details.ProductTypeCodeString, "S") AndAlso StringsEqual(details.Subsystem, "MTG") AndAlso Not StringsEqual(details.LineStatusCodeString, "C") AndAlso Not StringsEqual(details.RateCodeString.ToLower, "guest") Then
                    Dim shipKey As String = String.Concat(details.ShipMasterCustomerId, details.ShipSubCustomerId)
                    ' The flag is reset for each sibling, so each overlapping product is appended
                    ' once and a match on an earlier sibling does not carry over.
                    bRetVal = False
                    oProd = details.Product.MeetingProduct
                    ' A sibling whose product allows session conflicts is skipped. Comparing
                    ' OrderLineNumber keeps this line from matching itself.
                    If Not oProd.AllowSessionConflictFlag AndAlso StringsEqual(shippingKey, shipKey) AndAlso details.OrderLineNumber <> OrderLineNumber Then
                        ' The three tests cover: this session starts inside the other; it ends
                        ' inside the other; it encloses the other. For example, this 10–12 against
                        ' another 11–13 fails the first test, because 10 is less than 11, and
                        ' passes the second, because 12 is greater than 11 and at most 13.
                        ' Touching ends such as 10–12 against 12–14 do not count, because the end
                        ' bound is strict.
                        If oProdToCheck.StartDate >= oProd.StartDate AndAlso oProdToCheck.StartDate < oProd.EndDate Then
                            bRetVal = True
                        Else
                            If oProdToCheck.EndDate > oProd.StartDate AndAlso
                            oProdToCheck.EndDate <= oProd.EndDate Then
                                bRetVal = True
                            Else
                                If oProdToCheck.StartDate <= oProd.StartDate AndAlso
                                    oProdToCheck.EndDate >= oProd.EndDate Then
                                    bRetVal = True
                                End If
                            End If
                        End If
                        If bRetVal Then
                            ' Conflicting product names are collected one per line. A non-empty
                            ' builder is the only signal used for both the issue and the return
                            ' value.
                            sb.AppendLine(oProd.ProductInfo.ShortName)
                        End If
                    End If
                End If
            Next

            If sb.Length > 0 Then

                key = ConflictOfEventsIssue.GetKey(Me)
                ValidationIssues.Add(New ConflictOfEventsIssue(Me, Product.ShortName, sb.ToString))
            End If

            Return sb.Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Derived entirely from RepeatedEventName, so it runs the same scan of the order's lines.
    ''' </summary>
    Public Overrides ReadOnly Property IsRepeatedProductExists As Boolean
        Get
            Return RepeatedEventName.Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Returns the short name of the first other non-"C" line on this order that has the same
    ''' ship-to customer and whose meeting product shares this product's repeated-event id. Returns
    ''' an empty string when there is no match or when this line is outside subsystem "MTG".
    ''' </summary>
    Public Overrides ReadOnly Property RepeatedEventName As String
        Get
            Dim stRepeatedEevent As String = String.Empty

            If StringsEqual(Subsystem, "MTG") Then
                Dim detail As IOrderDetail
                Dim platform As String = String.Concat(ShipMasterCustomerId, ShipSubCustomerId)
                Dim meetingRepeatedEventID As String = Product.MeetingProduct.RepeatedEventId
                For Each detail In OrderMaster.Details
                    Dim shipId As String
                    shipId = String.Concat(detail.ShipMasterCustomerId, detail.ShipSubCustomerId)
                    If platform = shipId AndAlso Not StringsEqual(detail.LineStatusCodeString, "C") AndAlso OrderLineNumber <> detail.OrderLineNumber Then
                        ' When this product has no repeated-event id, the check stops before the
                        ' sibling's product is read, so nothing can match.
                        If Not String.IsNullOrEmpty(meetingRepeatedEventID) AndAlso detail.Product.MeetingProduct.RepeatedEventId = meetingRepeatedEventID Then
                            stRepeatedEevent = detail.Product.ShortName
                            Exit For
                        End If

                    End If
                Next
            End If
            Return stRepeatedEevent

        End Get
    End Property


    ''' <summary>
    ''' Asks the database whether a stored order line on a different order already registers this
    ''' ship-to customer for this product. Lines in status "C" or "R", and lines with fulfill status
    ''' "X", are excluded.
    ''' </summary>
    Public Overrides ReadOnly Property IsMeetingAlreadyRegistered As Boolean

        Get
            'This property is specifically for SEO registration workflow
            Dim bIsMeetingRegistered As Boolean = False
            ' The request only tests for the existence of rows. The parameters added below are
            ' combined as equality or inequality filters on ORDER_DETAIL columns.
            Dim existRequest As New SqlObjects.ExistsRequest("ORDER_DETAIL")

            With existRequest
                .Tables.Add("ORDER_DETAIL")

                .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "P_PRODUCT_ID", ProductId, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal)
                .QueryParameters.Add("ORDER_DETAIL", "SHIP_MASTER_CUSTOMER_ID", "P_SHIP_MASTER_CUSTOMER_ID", ShipMasterCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal)
                .QueryParameters.Add("ORDER_DETAIL", "SHIP_SUB_CUSTOMER_ID", "P_SHIP_SUB_CUSTOMER_ID", ShipSubCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal)
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "P_LINE_STATUS_CODE1", "C", ParameterDirection.Input, SqlObjects.QueryOperatorType.NotEqual)
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "P_LINE_STATUS_CODE2", "R", ParameterDirection.Input, SqlObjects.QueryOperatorType.NotEqual)
                .QueryParameters.Add("ORDER_DETAIL", "FULFILL_STATUS_CODE", "P_FULFILL_STATUS_CODE", "X", ParameterDirection.Input, SqlObjects.QueryOperatorType.NotEqual)
                ' Excluding this order number means lines on the current order never count,
                ' including ones already saved.
                .QueryParameters.Add("ORDER_DETAIL", "ORDER_NO", "P_ORDER_NO", OrderNumber, ParameterDirection.Input, SqlObjects.QueryOperatorType.NotEqual)

            End With

            Dim result As SqlObjects.IQueryResult = App.Execute(existRequest)

            ' A failed query leaves the result False, so a database error reads the same as not
            ' registered.
            If result.Success Then
                bIsMeetingRegistered = result.DataSet.Tables(0).Rows.Count > 0
            End If

            Return bIsMeetingRegistered
        End Get

    End Property

    ''' <summary>
    ''' True when another line in this order, identified by Guid, has the same product and the same
    ''' ship master and sub customer, provided the given line has no original order number and the
    ''' other line was not transferred in from another order.
    ''' </summary>
    Private Function IsMeetingRegistrationExistsInCurrentOrder(CurrentDetail As IOrderDetail) As Boolean

        For Each detail As IOrderDetail In OrderMaster.Details
            If detail.Guid <> CurrentDetail.Guid AndAlso
                CurrentDetail.ProductId = detail.ProductId AndAlso
                CurrentDetail.ShipMasterCustomerId = detail.ShipMasterCustomerId AndAlso
                CurrentDetail.ShipSubCustomerId = detail.ShipSubCustomerId AndAlso
                CurrentDetail.OriginalOrderNumber.Length = 0 AndAlso
                detail.TransferFromOrder.Length = 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Looks up the product rate code row for this line's product, rate structure and rate code.
    ''' When the line has no structure or code yet, it fills them with defaults first, so reading
    ''' this property can change RateStructure and RateCode.
    ''' </summary>
    Public Overrides ReadOnly Property RateCodeItem As IProductRateCode
        Get
            ' Lines without a product (id 0) have no rate code.
            If ProductId = 0 Then Return Nothing
            Dim rateStructureCode As String = RateStructureString
            Dim rateCodeValue As String = RateCodeString
            If String.IsNullOrEmpty(RateStructureString) Then
                'This code is written because the rate structure on order level is only filled at the time of product selection
                rateStructureCode = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId).RateStructure
                ' The default structure is written back to the line as well as used for the lookup
                ' below.
                RateStructure = RateStructure.List(rateStructureCode).ToCodeObject()
            End If
            If String.IsNullOrEmpty(RateCodeString) Then
                'This code is written because the rate code on order level is only filled at the time of product selection, so the default rate code is fetched
                rateCodeValue = GetDefaultRateCode()
                RateCode = RateCode.List(rateCodeValue).ToCodeObject()
            End If
            ' The cached row is reused only while all three keys still match. Any change to
            ' product, structure or code drops the cache and forces a new fetch.
            If (_productratecode IsNot Nothing AndAlso _productratecode.ProductId = ProductId AndAlso _productratecode.RateStructureString = rateStructureCode AndAlso _productratecode.RateCodeString = rateCodeValue) Then
                Return _productratecode
            Else
                _productratecode = Nothing
            End If

            Dim productRateCodes = CType(GetCollectionReadOnly(Global.CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "ProductRateCodes"), IProductRateCodes)
            ' If several rows match, the first one wins. When none match, the property returns
            ' Nothing and nothing is cached, so the next read queries again.
            productRateCodes.Fill(ProductId, rateStructureCode, rateCodeValue)

            If productRateCodes.Count > 0 Then
                _productratecode = productRateCodes.Item(0)
            End If

            Return _productratecode
        End Get
    End Property

    ''' <summary>
    ''' The price is resolved once and cached in _PriceItem. Setting the property replaces the
    ''' cache, and setting it to Nothing lets the next read resolve the price again.
    ''' </summary>
    Public Overrides Property PriceItem As IProductPricing
        Get
            Dim useWebPrice As Boolean = False

            ' No lookup is made until both the rate structure and the rate code are filled, so
            ' reading the price too early returns Nothing and leaves the cache empty.
            If _PriceItem Is Nothing AndAlso RateStructureString.Length > 0 _
               AndAlso RateCodeString.Length > 0 Then

                ' Orders placed with order method "WEB" ask the pricing list for its web price.
                If StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                    useWebPrice = True
                End If

                _PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, useWebPrice)

                'Sometimes CTY is hard coded for the currency on the Product's price list because
                'the customer's currency is not known during the order process, therefore if the
                'price item is empty and the product's currency does not equal the order's currency,
                'the fetch the price for the product's currency and convert it to the order's currency
                'since the pricing object can handle conversion to the order's currency if necessary.
                If _PriceItem Is Nothing AndAlso _
                    Not StringsEqual(GetProductCurrency, OrderMaster.CurrencyCodeString) Then

                    ' This fallback call omits the rate code and passes the product's currency
                    ' instead of the order's.
                    _PriceItem = Product.PricingList.GetPrice(RateStructureString, CurrentOrderDate, GetProductCurrency, useWebPrice)

                End If

            End If

            Return _PriceItem
        End Get
        Set(ByVal value As IProductPricing)
            _PriceItem = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current memberships of the given customer. When an order master exists, it uses
    ''' the order's own ship-to or bill-to customer object, matched on master and sub id. A customer
    ''' that is neither yields Nothing. Without an order master, the object passed in is used
    ''' directly.
    ''' </summary>
    Private Function GetMembershipCurrent(oCustomerToCheck As ICustomer) As IOrderMembershipInfoViewList

        'We want to use the same customer object that is perhaps on the order
        'and if not on the order then just use the object to get the current membership
        'With that said, if the customer in question is the ship to or bill to customer
        'on the master order, then use the appropriate object from the master order object.
        Dim oCustomerToWorkWith As ICustomer = Nothing

        If OrderMaster IsNot Nothing Then
            If StringsEqual(oCustomerToCheck.MasterCustomerId, OrderMaster.ShipMasterCustomerId) AndAlso
              oCustomerToCheck.SubCustomerId = OrderMaster.ShipSubCustomerId Then
                oCustomerToWorkWith = OrderMaster.ShipToCustomer
            ElseIf StringsEqual(oCustomerToCheck.MasterCustomerId, OrderMaster.BillMasterCustomerId) AndAlso
                   oCustomerToCheck.SubCustomerId = OrderMaster.BillSubCustomerId Then
                oCustomerToWorkWith = OrderMaster.BillToCustomer
            End If
        Else
            oCustomerToWorkWith = oCustomerToCheck
        End If

        If oCustomerToWorkWith IsNot Nothing Then
            Return oCustomerToWorkWith.MembershipsCurrent
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' True if any line on the order belongs to subsystem "MBR", or if the ship-to customer already
    ''' has current memberships.
    ''' </summary>
    Public Overrides ReadOnly Property IsShipCustomerMember As Boolean
        Get
            Dim bIsMember As Boolean

            ' see if the order already has a membership being bought for the ship-to customer
            If OrderMaster.Details.FindObject("Subsystem", "MBR") Is Nothing Then
                ' no memberships being bought on this order, check customer object

                Dim customerMemberships As IOrderMembershipInfoViewList = GetMembershipCurrent(ShipCustomer)
                ' A null or empty membership list means the customer is not a member.
                bIsMember = CBool(If(customerMemberships IsNot Nothing AndAlso _
                                     customerMemberships.Count > 0, 1, 0))

            Else
                ' customer has already bought a membership on this order
                bIsMember = True
            End If

            Return bIsMember

        End Get
    End Property

    ''' <summary>
    ''' True when the ship-to customer already holds a current membership for this product that
    ''' overlaps this line's cycle and was bought on another order or on another line of this order.
    ''' Products of type "CAC" are never reported.
    ''' </summary>
    Public Overrides ReadOnly Property IsMemberShipAlreadyPurchased As Boolean
        Get
            If StringsEqual(Product.ProductTypeCodeString, "CAC") Then Return False
            Dim bReturn As Boolean
            Dim detail As IOrderMaster
            Dim customer As ICustomer
            ' The parent is used as the order master so that the order's own ship-to or bill-to
            ' customer object is searched when the ids match; otherwise the line's ShipCustomer is
            ' used.
            detail = ParentObject
            customer = Nothing
            If detail IsNot Nothing Then
                If StringsEqual(ShipMasterCustomerId, detail.ShipMasterCustomerId) AndAlso
            ShipSubCustomerId = detail.ShipSubCustomerId Then
                    customer = detail.ShipToCustomer
                ElseIf StringsEqual(ShipMasterCustomerId, detail.BillMasterCustomerId) AndAlso
            ShipSubCustomerId = detail.BillSubCustomerId Then
                    customer = detail.BillToCustomer
                Else
                    customer = ShipCustomer
                End If
            Else
                customer = ShipCustomer
            End If


            'get associated membership on order
            Dim oMemberships As IBusinessObject()

            oMemberships = customer.MembershipsCurrent.FindAll("ProductId", ProductId)

            Dim oMembership As IOrderMembershipInfoView
            For Each oMembership In oMemberships
                ' A line with an original order number skips every membership, so the result is
                ' always False for such lines.
                If OriginalOrderNumber.Length <> 0 Then
                    Continue For
                End If
                ' A membership counts when this cycle's begin or end date falls within its cycle.
                ' For example, a cycle of 5–15 against a membership of 10–20 passes through its
                ' end date, 15. A cycle of 1–4 against 10–20 is skipped.
                If CycleBeginDate >= oMembership.CycleBeginDate AndAlso
                    CycleBeginDate <= oMembership.CycleEndDate Then
                Else
                    If CycleEndDate >= oMembership.CycleBeginDate AndAlso
                        CycleEndDate <= oMembership.CycleEndDate Then
                    Else
                        Continue For
                    End If
                End If
                ' A match on a different order, or on a different line of the same order, is a
                ' repeat purchase. A match on this very line is ignored.
                If OrderNumber <> oMembership.OrderNumber Then
                    bReturn = True
                    Exit For
                Else
                    If OrderNumber = oMembership.OrderNumber AndAlso
                          OrderLineNumber <> oMembership.OrderLineNumber Then
                        bReturn = True
                        Exit For
                    End If
                End If
            Next

            Return bReturn

        End Get
    End Property

    ''' <summary>
    ''' Only subsystem "ADV" lines are checked, and only sales rep rows added since the last load.
    ''' Existing rows are never re-validated.
    ''' </summary>
    Public Overrides ReadOnly Property IsSalesRepValid As Boolean
        Get
            Dim retval As Boolean = True

            If Subsystem <> "ADV" Then Return True

            For Each detailSalesRep As IOrderDetailSalesRep In SalesReps
                If detailSalesRep.SourceRow.RowState = DataRowState.Added AndAlso InvalidSalesRepExists(detailSalesRep) Then
                    retval = False
                    Exit For
                End If
            Next

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Queries stored order details for an active (line status "A") line with this product and
    ''' ship-to customer. Unsaved lines on the current order are not part of the query.
    ''' </summary>
    Public Overrides ReadOnly Property IsExhibitionAlreadyRegistered As Boolean
        Get
            Dim orderDetailList As IOrderDetails = GetCollection(NamespaceEnum.OrderInfo, "OrderDetails")
            orderDetailList.FillMode = CollectionFillModeEnum.Filter

            orderDetailList.Filter.Add("ProductId", CStr(ProductId))
            orderDetailList.Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
            orderDetailList.Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
            orderDetailList.Filter.Add("LineStatusCode", "A")
            orderDetailList.Fill()

            If orderDetailList.Count > 0 Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' True when at least one booth record for this product has no order number.
    ''' </summary>
    Public Overrides ReadOnly Property IsBoothAvailable As Boolean
        Get
            Dim exhibitionproductbooth As IExhibitionProductBooths = GetCollection(NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")
            exhibitionproductbooth.FillMode = CollectionFillModeEnum.FilterSort

            exhibitionproductbooth.Filter.Add("ProductId", CStr(ProductId))
            exhibitionproductbooth.Filter.Add("OrderNumber", QueryOperatorEnum.Null, "")
            exhibitionproductbooth.Fill()
            If exhibitionproductbooth.Count > 0 Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The getter returns a booth number only for "BOOTH" or "SHARE" lines that have a booth
    ''' location. For these it loads the number from Productbooth on first read, but only while the
    ''' object is unmodified or save-pending. Every other line gets and stores an empty string.
    ''' </summary>
    Public Overrides Property BoothNumber As String
        Get
            Dim st() As String = {"BOOTH", "SHARE"}
            ' Don't set non-booth products
            If Utilities.StringInArr(Me.ProductTypeCodeString, st) AndAlso
            BoothLocation.Length > 0 Then

                ' Check to see if it has been set.  
                If _BoothNumber.Length = 0 Then

                    ' Only retrieve if in base state.
                    If ObjectState = BusinessObjectState.Unmodified OrElse ObjectState = BusinessObjectState.ReadWriteSavePending Then
                        _BoothNumber = Productbooth.BoothNumber
                        ' Returns straight away after loading, so a booth record with an empty
                        ' number leaves the field empty and it is loaded again on the next read.
                        Return _BoothNumber
                    End If

                End If

                If _BoothNumber.Length = 0 Then
                    _BoothNumber = ""
                End If

            Else

                _BoothNumber = ""

            End If

            Return _BoothNumber

        End Get
        Set(Value As String)
            'set booth number only if the value is not the same
            If _BoothNumber <> Value Then
                ' The previous value is kept so that a rejected number can be restored and so that
                ' SetBoothInfo receives both the new and the old number.
                _BoothNumberBeforeChange = _BoothNumber
                _BoothNumber = Value

                ' Only "BOOTH" lines with a location and a non-empty value are validated. "SHARE"
                ' lines and cleared values are stored without any check.
                If ProductTypeCodeString = "BOOTH" AndAlso BoothLocation.Length > 0 AndAlso Value.Length <> 0 Then
                    If Not IsBoothValid() Then
                        'set the boothnumber as the value which was previously held
                        _BoothNumber = _BoothNumberBeforeChange
                        'Setting the ProductBooth BoothNumber to the previous value
                        If Productbooth IsNot Nothing Then
                            ' The shared booth record is rolled back too, so the line and the
                            ' record stay consistent after a rejected number.
                            Productbooth.BoothNumber = _BoothNumberBeforeChange
                        End If
                    Else
                        ' For a valid number, SetBoothInfo receives both the new and the old booth
                        ' number.
                        SetBoothInfo(_BoothNumber, _BoothNumberBeforeChange)
                    End If
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this to True triggers an immediate recompute of related order lines. The flag is
    ''' then cleared, so the getter reads False once the setter returns.
    ''' </summary>
    Public Overrides Property IsBoothSizeChanged() As Boolean
        Get
            Return _IsBoothSizeChanged
        End Get
        Set(ByVal value As Boolean)

            _IsBoothSizeChanged = value
            'Use the BoothNumber OR product code when calling RecomputeOrderLines. When we use Product code we miss orderLines of
            'others with different booth numbers.-Enable notify changes off to prevent the order total from recomputing on every detail lines.
            If _IsBoothSizeChanged Then
                ' Notifications are paused on both the container and the order master so that
                ' recomputing many lines does not recalculate the order total after each line.
                ' They are turned back on only after the recompute.
                Container.DisableNotifyPropertyChange(True)
                If ParentObject IsNot Nothing Then ParentObject.DisableNotifyPropertyChange = True
                ' Related lines are matched by booth number when there is one. Otherwise they are
                ' matched by booth length.
                If Not String.IsNullOrEmpty(BoothNumber) Then
                    OrderMaster.RecomputeOrderLines(NameOf(BoothLength), BoothNumber, OrderLineNumber)
                Else
                    OrderMaster.RecomputeOrderLines(NameOf(BoothLength), BoothLength, OrderLineNumber)
                End If
                _IsBoothSizeChanged = False
                Container.DisableNotifyPropertyChange(False)
                If ParentObject IsNot Nothing Then ParentObject.DisableNotifyPropertyChange = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' For "BOOTH" and "SHARE" lines, picks the first product booth that has a booth number. If
    ''' none has one, it falls back to the booth tied to this order line number. The result is
    ''' cached in _ProductBooth, and other product types get whatever is already cached.
    ''' </summary>
    Public Overrides ReadOnly Property Productbooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
        Get
            Dim st() As String = {"BOOTH", "SHARE"}
            If Utilities.StringInArr(Me.ProductTypeCodeString, st) Then
                Dim booth As IExhibitionProductBooth

                For Each booth In ProductBooths
                    If Not String.IsNullOrEmpty(booth.BoothNumber) Then
                        _ProductBooth = booth
                        Exit For
                    End If
                Next

                If _ProductBooth Is Nothing Then
                    'This code is to fetch null Booth Number
                    _ProductBooth = ProductBooths.FindObject("OrderLineNumber", OrderLineNumber)
                End If

            End If
            Return _ProductBooth
        End Get
    End Property

    ''' <summary>
    ''' Applies only to "BOOTH" and "SHARE" lines whose exhibition product does not enforce
    ''' inventory. Other lines return the stored field unchanged.
    ''' </summary>
    Public Overrides Property BoothLength As Decimal
        Get
            Dim st() As String = {"BOOTH", "SHARE"}
            If Utilities.StringInArr(Me.ProductTypeCodeString, st) AndAlso
            Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.
                If ObjectState = BusinessObjectState.ReadWriteSavePending OrElse
                ObjectState = BusinessObjectState.Unmodified AndAlso _BoothLength = 0 Then
                    ' Booth Length
                    _BoothLength = Productbooth.Length
                End If

            End If

            Return _BoothLength

        End Get
        Set(Value As Decimal)

            ' Only "BOOTH" lines without inventory enforcement accept a length. Any other line,
            ' including "SHARE", has its length reset to 0.
            If StringsEqual(ProductTypeCodeString, "BOOTH") _
    AndAlso Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.  Or, whether it should be recalculated.
                ' Only update the product booth's squareunits and adjustmentsquareunits
                ' if in base state.
                Value = Currency.Round(Value, CurrencyCode)

                ' _RecalcBoothSizeForNonInvBooths forces the update even when the rounded value
                ' has not changed.
                If Value <> _BoothLength OrElse _RecalcBoothSizeForNonInvBooths Then

                    _BoothLength = Value

                    ' A zero or negative length is kept on the line but is not pushed to the booth
                    ' record.
                    If _BoothLength > 0 Then

                        Productbooth.Length = _BoothLength

                        If BoothWidth > 0 Then
                            ' Check if the square units are in sync with the booth length and width
                            If Productbooth.SquareUnits <> (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits Then
                                ' Square units are length times width minus adjustment. For
                                ' example, a 10 by 8 booth with an adjustment of 5 gives 75 square
                                ' units.
                                Productbooth.SquareUnits = (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits
                            End If
                            'Setting the Free Badge as per The square unit
                            Productbooth.FreeBadges = TotalFreeBadge
                            ' Setting this flag recomputes the related order lines at once (see
                            ' IsBoothSizeChanged).
                            IsBoothSizeChanged = True

                        End If


                    End If

                End If

                ' Add space reduction fee if applicable
                CalculateSpaceReductionFee()

            Else

                ' The reset applies to every line that is not a "BOOTH" line. The space reduction
                ' fee above is calculated on every "BOOTH" set, even when the value is unchanged.
                _BoothLength = 0

            End If

        End Set
    End Property


    ''' <summary>
    ''' Mirrors BoothLength. Unlike the length getter, this getter reloads from the booth record on
    ''' every read while the object is unmodified or save-pending, whatever the field holds.
    ''' </summary>
    Public Overrides Property BoothWidth As Decimal
        Get
            Dim st() As String = {"BOOTH", "SHARE"}
            If Utilities.StringInArr(Me.ProductTypeCodeString, st) AndAlso
            Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.
                If ObjectState = BusinessObjectState.ReadWriteSavePending OrElse
                ObjectState = BusinessObjectState.Unmodified Then

                    ' Booth 
                    _BoothWidth = Productbooth.Width
                End If

            End If

            Return _BoothWidth

        End Get
        Set(Value As Decimal)

            If StringsEqual(ProductTypeCodeString, "BOOTH") _
    AndAlso Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.  Or, whether it should be recalculated.
                ' Only update the product booth's squareunits and adjustmentsquareunits
                ' if in base state.
                Value = Currency.Round(Value, CurrencyCode)
                ' The same rounding and forced-recalculation rules as the length setter apply.
                ' Square units and free badges are only rebuilt once both dimensions are positive.
                If Value <> _BoothWidth OrElse _RecalcBoothSizeForNonInvBooths Then

                    _BoothWidth = Value

                    If _BoothWidth > 0 Then

                        Productbooth.Width = _BoothWidth

                        If BoothLength > 0 Then
                            ' Check if the square units are in sync with the booth length and width
                            If Productbooth.SquareUnits <> (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits Then
                                Productbooth.SquareUnits = (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits
                            End If
                            Productbooth.FreeBadges = TotalFreeBadge
                            ' This recomputes the related order lines immediately, as with the
                            ' length.
                            IsBoothSizeChanged = True

                        End If


                    End If

                End If

                ' Add space reduction fee if applicable
                CalculateSpaceReductionFee()


            Else

                ' Lines that are not "BOOTH" lines, or that enforce inventory, never keep a width.
                _BoothWidth = 0

            End If


        End Set
    End Property



    ''' <summary>
    ''' The square units subtracted from length times width when computing the booth's square units.
    ''' This getter reloads from the booth record under the same states as BoothWidth.
    ''' </summary>
    Public Overrides Property BoothAdjustmentSqUnits As Decimal
        Get
            Dim st() As String = {"BOOTH", "SHARE"}
            If Utilities.StringInArr(Me.ProductTypeCodeString, st) AndAlso
            Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.
                If ObjectState = BusinessObjectState.ReadWriteSavePending OrElse
                ObjectState = BusinessObjectState.Unmodified Then

                    _BoothAdjustmentSqUnits = Productbooth.AdjustmentSquareUnits

                End If

            End If

            Return _BoothAdjustmentSqUnits

        End Get
        Set(Value As Decimal)

            If StringsEqual(ProductTypeCodeString, "BOOTH") _
    AndAlso Not Product.ExhibitionProduct.EnforceInventoryFlag Then

                ' Check to see if it has been set.  Or, whether it should be recalculated.
                ' Only update the product booth's squareunits and adjustmentsquareunits
                ' if in base state.
                Value = Currency.Round(Value, CurrencyCode)
                If Value <> _BoothAdjustmentSqUnits OrElse _RecalcBoothSizeForNonInvBooths Then

                    _BoothAdjustmentSqUnits = Value

                    ' Comparing with the last value that was applied lets a change back to 0 still
                    ' reach the booth record, while an unchanged 0 is skipped.
                    If _BoothAdjustmentSqUnits > 0 OrElse _PrevBoothAdjustmentSqUnits <> _BoothAdjustmentSqUnits Then

                        Productbooth.AdjustmentSquareUnits = _BoothAdjustmentSqUnits

                        If BoothLength > 0 AndAlso BoothWidth > 0 Then
                            ' Check if the square units are in sync with the booth length and width
                            If Productbooth.SquareUnits <> (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits Then
                                Productbooth.SquareUnits = (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits
                            End If
                            Productbooth.FreeBadges = TotalFreeBadge
                            ' The line recompute and the update of _PrevBoothAdjustmentSqUnits
                            ' happen only when both dimensions are positive. Otherwise a later set
                            ' to the same value is pushed through again.
                            IsBoothSizeChanged = True
                            'To recalculate only if the value of BoothAdjustmentSquareUnits changes for order detail
                            _PrevBoothAdjustmentSqUnits = _BoothAdjustmentSqUnits
                        End If

                    End If

                End If

                ' Add space reduction fee if applicable
                CalculateSpaceReductionFee()

            Else

                ' Lines that are not "BOOTH" lines, or that enforce inventory, never keep an
                ' adjustment.
                _BoothAdjustmentSqUnits = 0

            End If
        End Set
    End Property

    ''' <summary>
    ''' Only subsystem "XBT" lines have a show product. When the parent line is an "EXHIBITION"
    ''' line, its product is reused. Otherwise the product is looked up by this line's product code.
    ''' </summary>
    Public Overrides ReadOnly Property ShowProduct As IProduct
        Get
            If Not StringsEqual(Subsystem, "XBT") Then Return Nothing
            If Not StringsEqual(ParentDetail.ProductTypeCodeString, "EXHIBITION") Then
                Dim p As IProduct = GetParentProduct(ProductCode, ProductCode)
                If p Is Nothing Then
                    ' A failed lookup records an invalid-product issue on this line and still
                    ' returns Nothing.
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.InvalidProduct)
                End If
                Return p
            Else
                Return ParentDetail.Product
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the receipt collection once per detail, filtered on this order and line number.
    ''' _RecieptFetched keeps later reads from adding the filters again.
    ''' </summary>
    Public Overrides ReadOnly Property Receipts As CALNENIX.API.AccountingInfo.IARReceipts
        Get
            If _RecieptFetched = False Then
                _Receipts = GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")
                _Receipts.Filter.Add("OrderNumber", OrderNumber)
                _Receipts.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
                _RecieptFetched = True
            End If
            Return _Receipts
        End Get
    End Property

End Class
End Namespace

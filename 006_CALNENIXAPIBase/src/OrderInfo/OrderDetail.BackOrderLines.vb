Imports CALNENIX.Common.Utilities
Imports CALNENIX.Classes
Imports CALNENIX.Common
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Base.InventoriedProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.API.InventoriedProductInfo

Namespace OrderInfo

    Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Methods"

    ' This procudure is called when a detail is forced to B (back order) because
    ' inventory is not available.  The user may have asked for partial quantity to
    ' be shipped/invoiced.  The detail will be ''B'' back ordered automatically
    ' for the remainder.  Therefore, all the values for the detail need to
    ' be prorated so that partial values are correct.  For example, if only 1 out of 3
    ' is available then the extended total, tax and ship amounts need to be prorated for
    ' the 1, not the full 3.
    Private Sub ProrateLineForAvailableQuantity(ByVal Quantity As Integer, _
    Optional ByVal strWareHouseId As String = "", _
    Optional ByVal strBinLocation As String = "")
        ' Disable all updates.
        SetPropertyAccess(False)
        PreventRecursion = True

        ' Must run before the amounts below, which scale by the prorate quantity rather than the
        ' raw argument.
        Quantity = GetProrateQuantity(Quantity)

        ' extended total and net amounts should be prorated amounts
        If BaseTotalAmount > 0 Then
            ' The per-unit share times the new quantity, rounded to the currency. Example: tax
            ' 9.00 on OrderQuantity 3, Quantity 1 gives 3.00. IIf evaluates both branches, so the
            ' division by OrderQuantity runs even when the amount is zero.
            BaseTaxAmount = Currency.Round(CType(IIf(BaseTaxAmount = 0, 0, (BaseTaxAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            BaseShipAmount = Currency.Round(CType(IIf(BaseShipAmount = 0, 0, (BaseShipAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            BaseAdjustment = Currency.Round(CType(IIf(BaseAdjustment = 0, 0, (BaseAdjustment / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            ' Rebuilt from unit values rather than prorated. BaseCouponAmount is read here before
            ' it is prorated further down, so moving that step above this one changes the extended
            ' amount.
            BaseExtendedAmount = Currency.Round((BaseUnitPrice * Quantity) - (BaseUnitDiscount * Quantity) - (AgencyUnitDiscount * Quantity) - (BaseCouponAmount * Quantity), CurrencyCode)
            ' Uses the prorated tax, ship and adjustment from just above, so it must follow them.
            ' Space credit, trade-for-service and cancellation amounts are added unprorated.
            BaseTotalAmount = Currency.Round(BaseExtendedAmount + BaseAdjustment - BaseSpaceCreditAmount - BaseTradeForServiceAmount + BaseTaxAmount + BaseShipAmount + BaseCancellationAmount, CurrencyCode)

            BaseShipTaxAmount = Currency.Round(CType(IIf(BaseShipTaxAmount = 0, 0, (BaseShipTaxAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            BaseSalesTaxAmount = Currency.Round(CType(IIf(BaseSalesTaxAmount = 0, 0, (BaseSalesTaxAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            BaseVatTaxAmount = Currency.Round(CType(IIf(BaseVatTaxAmount = 0, 0, (BaseVatTaxAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)
            BaseCouponAmount = Currency.Round(CType(IIf(BaseCouponAmount = 0, 0, (BaseCouponAmount / OrderQuantity) * Quantity), Decimal), CurrencyCode)

            ' Actual amounts are the already prorated base amounts times Xrate, so they must come
            ' after every base amount.
            ActualExtendedAmount = Currency.Round(CType(IIf(BaseExtendedAmount = 0, 0, (BaseExtendedAmount * Xrate)), Decimal), CurrencyCode)
            ActualAdjustment = Currency.Round(CType(IIf(BaseAdjustment = 0, 0, (BaseAdjustment * Xrate)), Decimal), CurrencyCode)
            ActualTotalAmount = Currency.Round(CType(IIf(BaseTotalAmount = 0, 0, (BaseTotalAmount * Xrate)), Decimal), CurrencyCode)
            ActualTaxAmount = Currency.Round(CType(IIf(BaseTaxAmount = 0, 0, (BaseTaxAmount * Xrate)), Decimal), CurrencyCode)
            ActualShipAmount = Currency.Round(CType(IIf(BaseShipAmount = 0, 0, (BaseShipAmount * Xrate)), Decimal), CurrencyCode)
            ActualShipTaxAmount = Currency.Round(CType(IIf(BaseShipTaxAmount = 0, 0, (BaseShipTaxAmount * Xrate)), Decimal), CurrencyCode)
            ActualSalesTaxAmount = Currency.Round(CType(IIf(BaseSalesTaxAmount = 0, 0, (BaseSalesTaxAmount * Xrate)), Decimal), CurrencyCode)
            ActualCouponAmount = Currency.Round(CType(IIf(BaseCouponAmount = 0, 0, (BaseCouponAmount * Xrate)), Decimal), CurrencyCode)
            ActualVatTaxAmount = Currency.Round(CType(IIf(BaseVatTaxAmount = 0, 0, (BaseVatTaxAmount * Xrate)), Decimal), CurrencyCode)
        End If
        ' Assigned only after all amounts, since every proration above divides by the old
        ' OrderQuantity.
        OrderQuantity = Quantity

        ' RequestedQuantity is read-only on update; the flag is lifted just long enough to mirror
        ' OrderQuantity, then restored.
        DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Item("RequestedQuantity").IsReadOnly.OnUpdate = False
        RequestedQuantity = OrderQuantity
        DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Item("RequestedQuantity").IsReadOnly.OnUpdate = True

        ' Warehouse and bin change only when a warehouse id is passed. IsWarehouseManuallyChanged
        ' ends True either way.
        If strWareHouseId <> "" Then
            IsWarehouseManuallyChanged = False
            WarehouseId.Code = strWareHouseId
            BinLocation = strBinLocation
            IsWarehouseManuallyChanged = True
        End If

        PreventRecursion = False
        ' Enable updates.
        SetReadOnlyPropertiesOnUpdate()
    End Sub

    ' Updating details from the Preserved Properties Collection
    Private Sub CopyDetailBack(ByVal oCopyFromDetail As OrderPreserve, ByVal oCopyToDetail As CALNENIX.API.OrderInfo.IOrderDetail)
        Dim i As Short
        Dim strProporty As String
        Dim oPropertyInfo As IValuePropertyInfo

        ' Add date default and operator alias
        For i = 0 To oCopyToDetail.Schema.ValueProperties.Count - 1
            oPropertyInfo = oCopyToDetail.Schema.ValueProperties.Item(i)
            If Not oPropertyInfo.ColumnName Is Nothing Then
                strProporty = oCopyToDetail.Schema.GetColumnToPropertyMap.Item(oPropertyInfo.ColumnName)
                Select Case oPropertyInfo.ColumnName
                    ' Modification operator and date are left as they are on the target.
                    Case "MODOPER"
                    Case "MODDATE"
                    Case "ADDOPER"
                        oCopyToDetail.SourceRow.Item(oPropertyInfo.ColumnName) = Me.AddModOperatorAlias.ToUpper
                    Case "ADDDATE"
                        ' Add date is the server date with no time part.
                        oCopyToDetail.SourceRow.Item(oPropertyInfo.ColumnName) = App.ServerDateTime.Date
                    Case "CONCURRENCY_ID"
                        ' A copied row starts with concurrency id 0.
                        oCopyToDetail.SourceRow.Item(oPropertyInfo.ColumnName) = 0
                    Case Else
                        ' Values are read for this detail's line number, and only properties
                        ' present in the preserved collection are copied.
                        If oCopyFromDetail.ContainsKey(strProporty, Me.OrderLineNumber) Then
                            oCopyToDetail.SourceRow.Item(oPropertyInfo.ColumnName) = oCopyFromDetail.GetValue(strProporty, Me.OrderLineNumber, True)
                        End If
                End Select
            End If
        Next
    End Sub

    Private Sub CopyDetail(ByVal oCopyFromDetail As IBusinessObject, ByVal oCopyToDetail As IBusinessObject, ByVal NewLineStatusCode As String)
        Dim i As Short
        Dim strColName As String

        ' Does nothing when either object is Nothing.
        If oCopyFromDetail Is Nothing OrElse oCopyToDetail Is Nothing Then Exit Sub

        ' Add date default and operator alias
        For i = 0 To oCopyFromDetail.Schema.ValueProperties.Count
            ' Columns are matched by position, so both rows must share the same column order.
            strColName = oCopyFromDetail.SourceRow.Table.Columns(i).ColumnName.ToUpper

            Select Case strColName
                Case "MODOPER"
                Case "MODDATE"
                ' Order and line numbers of the target are kept so the new line keeps its own
                ' identity.
                Case "ORDER_NO"
                Case "ORDER_LINE_NO"
                Case "ADDOPER"
                    oCopyToDetail.SourceRow.Item(i) = Me.AddModOperatorAlias.ToUpper
                Case "ADDDATE"
                    oCopyToDetail.SourceRow.Item(i) = App.ServerDateTime.Date
                Case "CONCURRENCY_ID"
                    oCopyToDetail.SourceRow.Item(i) = 0
                Case "LINE_STATUS_CODE"
                    ' An empty status code keeps the source line's status.
                    If Not String.IsNullOrEmpty(NewLineStatusCode) Then
                        oCopyToDetail.SourceRow.Item(i) = NewLineStatusCode
                    Else
                        oCopyToDetail.SourceRow.Item(i) = oCopyFromDetail.SourceRow.Item(i)
                    End If

                Case "FULFILL_STATUS_CODE"
                    ' A copied line always starts as not fulfilled.
                    oCopyToDetail.SourceRow.Item(i) = "N"
                Case Else
                    oCopyToDetail.SourceRow.Item(i) = oCopyFromDetail.SourceRow.Item(i)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns False for a non-stock product or when no inventory details are found. Otherwise
    ''' returns True whether or not lines were split.
    ''' </summary>
    Public Overrides Function CreateBackOrderLine() As Boolean
        Dim oInvProdDetails As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails
        Dim blnIsPOSWarehouse As Boolean
        blnIsPOSWarehouse = False

        ' Do not create any lines if the product is not a stock item.
        If Product.InventoryProduct Is Nothing Then Return False

        If OrderMaster.PosFlag Then
            ' Fetch the inventory details for the POS warehouse
            ' and return from this check itself if the value is NULL
            oInvProdDetails = FetchInventoryDetails(ProductId, OrderMaster.PosFlag)
            blnIsPOSWarehouse = True
        Else
            oInvProdDetails = FetchInventoryDetails(ProductId, False)
        End If
        If oInvProdDetails Is Nothing Then Return False

        ' If the POS warehouse has no available quantity,
        ' then use the inventory details of the non-POS warehouses.
        If blnIsPOSWarehouse AndAlso Me.AvailableQuantity = 0 Then
            oInvProdDetails = FetchInventoryDetails(ProductId, False)
            blnIsPOSWarehouse = False
        End If


        CreateAdditionalOrderLinesForInv(oInvProdDetails, blnIsPOSWarehouse)

        Return True
    End Function


    Private Sub CreateAdditionalOrderLinesForInv(ByVal oInvProdDetails As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails, ByVal IsPOSWarehouse As Boolean)

        Dim blnIsFetchNonPosWarehouse As Boolean = False
        Dim i As Integer
        Dim strKey As String
        Dim intTotalQuantityUsedInInvPos As Long = 0

        ' Products not flagged as inventoried are left untouched.
        If Product.InventoryProduct.InventoriedFlag = False Then Exit Sub

        ' Backorder as many quantities as we can from MDB table.
        If Not Me.ManualWarehouseFlag Then

            'DO not return this line if the remaining AvailableQuantity <= 0
            ' For POS warehouse check if the items were used in current order and deduct it from AvailableQuantity
            ' If the item is found with a quantity, the remaining Available quantity is calculated
            If Me.OrderMaster.UsedInventoryDetails IsNot Nothing Then
                For Each strKey In Me.OrderMaster.UsedInventoryDetails.Keys
                    ' Compare the numeric product id, converted to a string, with the first position of the indexed key.
                    If strKey.StartsWith(String.Format("{0}|", ProductId)) Then
                        intTotalQuantityUsedInInvPos += Me.OrderMaster.UsedInventoryDetails.Item(strKey)
                    End If
                Next
            End If

            ' With nothing left, the whole line goes to back order at the first detail's
            ' warehouse/bin, which requires at least one detail record.
            If AvailableQuantity - intTotalQuantityUsedInInvPos <= 0 AndAlso Product.InventoryProduct.InventoriedFlag = True Then
                PreventRecursion = True
                If OrderMaster.PosFlag Then
                    If IsPOSWarehouse Then
                        oInvProdDetails = FetchInventoryDetails(ProductId, False)
                    End If
                End If
                'Fetching for only non pos warehouse records
                IsWarehouseManuallyChanged = False
                ' The flag is cleared while the code sets the warehouse and bin, and ends True.
                WarehouseId.Code = oInvProdDetails(0).WarehouseId
                BinLocation = oInvProdDetails(0).BinLocation
                IsWarehouseManuallyChanged = True
                LineStatusCode.Code = "B"
                ' This line has to go to back order because there are no more quantities left.
                ' until we look through all the other quantities available.  Therefore the status
                ' reason code will be changed temporarily.
                If CommitInventoryOnPerformaFlag AndAlso _
                    StringsEqual(CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber), String), "P") _
                    AndAlso _
                    StringsEqual(LineStatusCodeString, "B") Then
                    ' PROBACK applies only when inventory is committed on proforma and the
                    ' preserved status was "P".
                    LineStatusReasonCode = LineStatusReasonCode.List.Item("PROBACK").ToCodeObject
                End If
                RequestedQuantity = OrderQuantity
                FulfillStatusCode.Code = "N"
                PreventRecursion = False
                Exit Sub

            Else

                ' Note the available quantity has already been bumped by the quantity on this
                ' order, which should not be subtracted for this analysis
                AvailableQuantity = AvailableQuantity - intTotalQuantityUsedInInvPos
                ' Available quantities are returned in order by MDB, only modifiable, then secondary
                ' This line will ship from the highest preference source that provides all of the quantites
                ' at once, if possible.
                ' Substracting the quantity requested from the UsedInvProdDetails
                If AvailableQuantity >= OrderQuantity Then
                    For i = 0 To oInvProdDetails.Count - 1
                        strKey = String.Format("{0}|{1}|{2}", oInvProdDetails(i).ProductId, oInvProdDetails(i).WarehouseId, oInvProdDetails(i).BinLocation)
                        ' A bin qualifies only if its net available less what this order already
                        ' used covers the whole quantity. The first qualifying bin in list order
                        ' wins.
                        If (oInvProdDetails(i).NetAvailableQuantity - Me.OrderMaster.UsedInventoryDetails.Item(strKey) >= OrderQuantity) Then
                            PreventRecursion = True
                            IsWarehouseManuallyChanged = False
                            If (IsWarehouseManuallyChanged AndAlso IsPOSWarehouse) Then
                                SetBinLocationAndInventoryValues(String.Empty)
                            Else
                                WarehouseId.Code = oInvProdDetails(i).WarehouseId
                                BinLocation = oInvProdDetails(i).BinLocation
                            End If

                            IsWarehouseManuallyChanged = True
                            RequestedQuantity = OrderQuantity

                            ' Mark the line as posted when the quantity comes from a POS warehouse
                            If OrderMaster.PosFlag = True Then
                                If IsPOSWarehouse = True Then
                                    InvoicePostedFlag = True
                                End If
                            End If


                            PreventRecursion = False

                            'Adding the quantity to the list of the UsedInvProdDetails
                            SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + OrderQuantity))
                            ' A single bin covered the line, so no split is needed.
                            Exit Sub
                        End If
                    Next
                End If
            End If
        Else
            'If User Overwrite the primary warehouse then also check if the qty is available and acquire the available qty from user selected warehouse
            Dim oProdInfov As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
            ' With a manual warehouse, the first detail is the user-selected warehouse/bin.
            oProdInfov = oInvProdDetails(0)
            strKey = String.Format("{0}|{1}|{2}", oProdInfov.ProductId, oProdInfov.WarehouseId, oProdInfov.BinLocation)
            'If [User Overwritten Warehouse Available Quantity] - [Quantity Used in POS Invoice] >= [Quantity required against this Detail] then Consider it As available 
            If oProdInfov.NetAvailableQuantity - Me.OrderMaster.UsedInventoryDetails.Item(strKey) >= Me.GetQtyForProductInOrder(Me.OrderLineNumber) Then
                'Adding the quantity to the list of the UsedInvProdDetails
                SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + Me.OrderQuantity))
                Exit Sub
            End If
        End If
        ' If we got to here then there was no warehouse/bin line that would
        ' cover the whole entire order by itself.  There was a warehouse/bin with
        ' the SOME of the quantity so now look for the warehouses with the next
        ' highest preference that cover the remainder.
        If OrderMaster.PosFlag = True Then
            If IsPOSWarehouse = True Then
                blnIsFetchNonPosWarehouse = True
            End If
        End If
        GenerateNewInvDetails(oInvProdDetails, blnIsFetchNonPosWarehouse)
    End Sub

    'Ref# 5.a.
    Private Sub GenerateNewInvDetails(ByVal oInvProdDetails As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails, ByVal IsFetchNonPosWarehouse As Boolean)
        Dim blnIsMoreThanOneInvLine As Boolean
        Dim intTotalQuantityOrdered As Integer
        Dim intOriginalQuantityOrdered As Integer

        Dim strKey As String = String.Empty
        Dim blnIsNonLeaseLine As Boolean
        Dim oProdInfov As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
        Dim intAllocationQty As Integer
        Dim intRegQtyAvailable As Integer
        Dim intTempCeilingQty As Integer

        Dim intSplitQty As Integer
        Dim intPrimaryWarehouseQuantity As Integer
        Dim intAvailableQtyFromBin As Integer
        Dim i As Integer

        ' case new line or pickslip line which is not created initially
        If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Update Then

            'PO receipts in backorder detail line and warehouse change can cause part of a backorder line to be fulfilled by
            'a PO receipt, part to be inventoried again.  A backorder line is a virgin order line - it should act like a visgin
            'order line and any warehouse change should be acted on during Sales order entry.  The original quantity is zero until
            'a warehouse has been picked for the line.
            If StringsEqual(Subsystem, "INV") AndAlso _
                StringsEqual(LineStatusCodeString, "A") AndAlso _
                ((StringsEqual(CType(GetOriginalPropertyValue("LineStatusCode"), String), "P") AndAlso Not CommitInventoryOnPerformaFlag) OrElse _
                StringsEqual(CType(GetOriginalPropertyValue("LineStatusCode"), String), "H")) Then
                blnIsNonLeaseLine = True
            Else
                blnIsNonLeaseLine = False
            End If

            If blnIsNonLeaseLine Then
                intOriginalQuantityOrdered = CInt(OrderQuantity)
            Else
                intOriginalQuantityOrdered = CInt(OrderQuantity - CInt(GetOriginalPropertyValue("OrderQuantity")))
            End If
            intTotalQuantityOrdered = intOriginalQuantityOrdered
        Else
            ' A new line takes its quantity from the preserved order details.
            intOriginalQuantityOrdered = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("OrderQuantity", Me.OrderLineNumber), Integer)
            intTotalQuantityOrdered = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("OrderQuantity", Me.OrderLineNumber), Integer)
        End If

        If ManualWarehouseFlag Then
            oProdInfov = oInvProdDetails(0)

            ' Negative net availability is treated as zero.
            If oProdInfov.NetAvailableQuantity > 0 Then
                intAvailableQtyFromBin = CInt(oProdInfov.NetAvailableQuantity)
            Else
                intAvailableQtyFromBin = 0
            End If

            strKey = String.Format("{0}|{1}|{2}", _
                oProdInfov.ProductId, _
                oProdInfov.WarehouseId, _
                oProdInfov.BinLocation)

            'Subtract Availalbe from bin by qty already used in pos
            If Me.OrderMaster.UsedInventoryDetails IsNot Nothing AndAlso Me.OrderMaster.UsedInventoryDetails.ContainsKey(strKey) Then
                ' Bin availability is reduced by what this order already used from it.
                intRegQtyAvailable = CInt(intAvailableQtyFromBin - Me.OrderMaster.UsedInventoryDetails.Item(strKey))
            Else
                intRegQtyAvailable = intAvailableQtyFromBin
            End If
            If intRegQtyAvailable < 0 Then
                intRegQtyAvailable = 0
            End If

            ' This line keeps what the bin can supply; the rest becomes a "B" line in the same
            ' warehouse/bin.
            ProrateLineForAvailableQuantity(intRegQtyAvailable, oProdInfov.WarehouseId, oProdInfov.BinLocation)
            'Adding the quantity to the list of the UsedInvProdDetails
            SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + intRegQtyAvailable))
            SplitDetailLine(intOriginalQuantityOrdered - intRegQtyAvailable, "B", oProdInfov.WarehouseId, oProdInfov.BinLocation)

        Else ' is not Manual Warehouse 

            ' Fetch Warehouses which are not POS warehouses in case Primary warehouse was pos type
            ' - if called for warehouse for pos order entry, and previously fetched primary warehouse was pos typeWare House.
            If IsFetchNonPosWarehouse Then
                ' Only non-POS details are used, and the line is reset to not fulfilled.
                oInvProdDetails = FetchInventoryDetails(ProductId, False)
                FulfillStatusCode.Code = "N"
            End If

            ' For the rest of the quantity look for records with the next level of preference
            intPrimaryWarehouseQuantity = intOriginalQuantityOrdered

            ' Details are walked in the order returned, highest preference first.
            For i = 0 To oInvProdDetails.Count - 1

                'Accumulate the items used by Pos Current Invoice in strUsedInvProdDetails collection
                'get available qty of Primary Warehouse from oProdInfov

                intAvailableQtyFromBin = CInt(oInvProdDetails(i).NetAvailableQuantity)

                strKey = String.Format("{0}|{1}|{2}", _
                    oInvProdDetails(i).ProductId, _
                    oInvProdDetails(i).WarehouseId, _
                    oInvProdDetails(i).BinLocation)

                'Subtract Availalbe from bin by qty already used in pos
                If Me.OrderMaster.UsedInventoryDetails IsNot Nothing AndAlso Me.OrderMaster.UsedInventoryDetails.ContainsKey(strKey) Then
                    intRegQtyAvailable = CInt(intAvailableQtyFromBin - Me.OrderMaster.UsedInventoryDetails.Item(strKey))
                Else
                    intRegQtyAvailable = intAvailableQtyFromBin
                End If

                ' process positive qty issue 
                If Not IsFetchNonPosWarehouse OrElse (IsFetchNonPosWarehouse AndAlso Not oInvProdDetails(i).WarehouseInfo.PosFlag) Then

                    If intRegQtyAvailable > 0 AndAlso AvailableQuantity > 0 Then
                        ' Bin availability is capped by the remaining order-level
                        ' AvailableQuantity.
                        If intRegQtyAvailable > AvailableQuantity Then
                            intRegQtyAvailable = AvailableQuantity
                        End If

                        ' Allocation is the smaller of the still unallocated quantity and the
                        ' capped bin quantity. Example: 5 needed, bin has 3, allocate 3, leaving
                        ' 2.
                        If intPrimaryWarehouseQuantity < intRegQtyAvailable Then
                            intAllocationQty = intPrimaryWarehouseQuantity
                        Else
                            intAllocationQty = intRegQtyAvailable
                        End If

                        intPrimaryWarehouseQuantity -= intAllocationQty
                        intTempCeilingQty = intRegQtyAvailable
                        ' Reduced by the whole capped bin quantity, not by the allocation.
                        AvailableQuantity -= intRegQtyAvailable

                        RequestedQuantity = intOriginalQuantityOrdered

                        If intTotalQuantityOrdered > 0 AndAlso _
                            intAllocationQty > 0 AndAlso _
                            intTempCeilingQty > 0 Then

                            'add this condition to check if this originally not a non lease line and has been split from a non lease line then does not update the used inv prod details
                            If Not StringsEqual(CType(Me.OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", Me.OrderLineNumber), String), oInvProdDetails(i).WarehouseId) OrElse _
                            Not StringsEqual(CType(Me.OrderMaster.PreservedOrderDetails.GetValue("BinLocation", Me.OrderLineNumber), String), oInvProdDetails(i).BinLocation) Then
                                blnIsMoreThanOneInvLine = True
                            Else
                                blnIsMoreThanOneInvLine = False
                            End If

                            'Disregarding blnIsMoreThanOneInvLine when blnIsNonLeaseLine flag is on
                            'would leave residual back order lines when multiple warehouses are created due to manual change.
                            If IsNewObjectFlag OrElse blnIsNonLeaseLine Then
                                If blnIsMoreThanOneInvLine AndAlso Not (intTotalQuantityOrdered = intOriginalQuantityOrdered) Then
                                    blnIsMoreThanOneInvLine = True
                                Else
                                    blnIsMoreThanOneInvLine = False
                                End If
                            End If

                            If blnIsMoreThanOneInvLine Then
                                ' The split line keeps the preserved line status of the original
                                ' line.
                                SplitDetailLine(intAllocationQty, CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber)), oInvProdDetails(i).WarehouseId, oInvProdDetails(i).BinLocation)
                                intSplitQty += intAllocationQty
                                'Adding the quantity to the list of the UsedInvProdDetails
                                SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + intAllocationQty))
                            Else
                                ProrateLineForAvailableQuantity(intAllocationQty, oInvProdDetails(i).WarehouseId, oInvProdDetails(i).BinLocation)
                                'Adding the quantity to the list of the UsedInvProdDetails
                                SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + GetProrateQuantity(intAllocationQty)))

                            End If
                        End If

                        ' The loop stops once the quantity is fully allocated. Continue For skips
                        ' the zero-stock handling below for a bin that supplied quantity.
                        intTotalQuantityOrdered -= intAllocationQty
                        If intTotalQuantityOrdered = 0 Then
                            Exit For
                        Else
                            Continue For
                        End If
                    End If
                End If
                ' end process positive qty issue

                If Not IsFetchNonPosWarehouse OrElse (IsFetchNonPosWarehouse AndAlso Not oInvProdDetails(i).WarehouseInfo.PosFlag) Then
                    ' May be we should remove the first two negation from this condition.  In that case the prorated
                    ' quantity on the negative line unforseen may be off, but it will correct when the line is inventoried.
                    ' This same situation can also occur when a product with classifications allowing all quantities to be
                    ' backordered is used and by NOT removing the negative condition, the resulting line would be a
                    ' backorder with an overbroadcast quantity, which is the same problem.
                    If oInvProdDetails(i).NetAvailableQuantity = 0 AndAlso Not IsNewObjectFlag AndAlso Not blnIsNonLeaseLine Then

                        'add this condition to check if this originally not a non lease line and has been split from a non lease line then does not update the used inv prod details
                        If Not StringsEqual(CType(Me.OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", Me.OrderLineNumber), String), oInvProdDetails(i).WarehouseId) OrElse _
                             Not StringsEqual(CType(Me.OrderMaster.PreservedOrderDetails.GetValue("BinLocation", Me.OrderLineNumber), String), oInvProdDetails(i).BinLocation) Then

                            ProrateLineForAvailableQuantity(0, oInvProdDetails(i).WarehouseId, oInvProdDetails(i).BinLocation)
                            'Adding the quantity to the list of the UsedInvProdDetails
                            SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + GetProrateQuantity(0)))

                        End If
                    End If
                End If

            Next 'oInventoryProduct Inventories

            ' Everything went to split lines, so this line is prorated to zero at its preserved
            ' warehouse/bin.
            If intSplitQty = intOriginalQuantityOrdered AndAlso intPrimaryWarehouseQuantity = 0 Then
                strKey = String.Format("{0}|{1}|{2}", _
                Me.OrderMaster.PreservedOrderDetails.GetValue("ProductId", Me.OrderLineNumber), _
                Me.OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", Me.OrderLineNumber), _
                Me.OrderMaster.PreservedOrderDetails.GetValue("BinLocation", Me.OrderLineNumber))

                ProrateLineForAvailableQuantity(0, _
                CType(Me.OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", Me.OrderLineNumber), String), _
                CType(Me.OrderMaster.PreservedOrderDetails.GetValue("BinLocation", Me.OrderLineNumber), String))

                'Adding the quantity to the list of the UsedInvProdDetails
                SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + GetProrateQuantity(0)))
            End If

            'The residual back order splitting is outside of the inventory FOR loop.  This consolidates the back ordered quantity
            'for the product from multiple warehouses into one back ordered line assigned to the product's primary warehouse.
            If intPrimaryWarehouseQuantity > 0 Then
                ' The first detail is taken as the primary warehouse, so the list must not be
                ' empty here.
                strKey = String.Format("{0}|{1}|{2}", oInvProdDetails(0).ProductId, oInvProdDetails(0).WarehouseId, oInvProdDetails(0).BinLocation)
                SplitDetailLine(intPrimaryWarehouseQuantity, "B", oInvProdDetails(0).WarehouseId, oInvProdDetails(0).BinLocation)

                'Add back ordered quantity to the accumulating dictionary for the primary warehouse in case a lease line was split during inventory.
                'Leases are bypassed by the inventory engine when available P availability does not satisfy the requested quantity.
                SetUsedInventoryQuantity(strKey, CInt(Me.OrderMaster.UsedInventoryDetails.Item(strKey) + intPrimaryWarehouseQuantity))
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns intQty unchanged, except for an INV line being updated. There the original
    ''' OrderQuantity is added, so prorating works on the cumulative quantity. Example: original 4,
    ''' intQty 2 gives 6. The exception is a line now "A" that was "P" (without inventory committed
    ''' on proforma) or "H". This is the exact negation of the blnIsNonLeaseLine test in
    ''' GenerateNewInvDetails, so the two must change together.
    ''' </summary>
    Private Function GetProrateQuantity(ByVal intQty As Integer) As Integer

        GetProrateQuantity = intQty
        If ObjectState = BusinessObjectState.Update AndAlso StringsEqual(Subsystem, "INV") Then
            'Changes for Ref# 5.a.
            If Not StringsEqual(LineStatusCodeString, "A") OrElse _
            ((Not StringsEqual(CType(GetOriginalPropertyValue("LineStatusCode"), String), "P") OrElse CommitInventoryOnPerformaFlag) AndAlso _
            Not StringsEqual(CType(GetOriginalPropertyValue("LineStatusCode"), String), "H")) Then
                GetProrateQuantity = CInt(GetOriginalPropertyValue("OrderQuantity")) + intQty
            End If
        End If
    End Function

#End Region

End Class

End Namespace

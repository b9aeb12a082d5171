' Applies an order-line return to order quantities, warehouse inventory and refunds.
' UpdateOrderQuantityForCurrentComponentOnly adjusts the returned line, and
' UpdateOrderQuantityForComponentLines spreads the return to the lines related to it. Both pass
' each changed line to UpdateInventoryDetails, which books a receipt transaction costed from the
' original shipment and moves warehouse detail quantities. The members _ActualQuantityReturned,
' IsReturnToInventory and CanShowReturnToInventory carry state between these methods: callers set
' or clamp the quantity before UpdateInventoryDetails reads it, and
' UpdateInventoryInfoForComponentLines sets the return-to-inventory flags from the group's
' inventory component lines. CreateRefundTxn turns receipt refund amounts into AR refund vouchers
' once the card refund step succeeds.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CreditCardInfo
Imports System.ComponentModel
Imports CALNENIX.API.Base.Common
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.Common
Imports System.Collections.Specialized
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
    Partial Public Class OrderReturn
        Implements IReturn

        Private Sub UpdateInventoryInfoForComponentLines()
            Dim lngMinRelatedLineNo As Integer = _LineToBeReturned

            Dim lngLineCount As Integer
            Dim lngPrevLineLevel As Integer = 0
            Dim lngReferenceRelatedLineNoForOriginalLine As Integer = 0
            Dim lngPreviousLineLevelReferenceLine As Integer = 0
            ' Both reference trackers start at 0. While they are unchanged, a line whose
            ' RelatedLineNumber is 0 also passes the reference test.
            Dim lngGrandParentLineNumber As Integer

            For Each oDetail As IOrderDetail In _OrderDetails
                ' VB gives And higher precedence than Or, and neither operator short-circuits. The
                ' test therefore reads as four alternatives: the returned line itself while still
                ' at level 0, a direct child of it, a child of the reference line at a level no
                ' lower than the last, or a child of the grandparent at a level no lower than the
                ' last.
                If lngMinRelatedLineNo = oDetail.OrderLineNumber And lngPrevLineLevel = 0 Or _
                    lngMinRelatedLineNo = oDetail.RelatedLineNumber Or _
                    (oDetail.RelatedLineNumber = lngReferenceRelatedLineNoForOriginalLine And oDetail.LineLevel >= lngPrevLineLevel Or _
                    oDetail.RelatedLineNumber = lngGrandParentLineNumber And oDetail.LineLevel >= lngPrevLineLevel) Then

                    lngMinRelatedLineNo = IIf(oDetail.RelatedLineNumber = lngMinRelatedLineNo, oDetail.RelatedLineNumber, lngMinRelatedLineNo)

                    ' The trackers stay unchanged only when this line is related to the current
                    ' reference line and sits at the same level as it. In every other case this
                    ' line becomes the new reference.
                    If (oDetail.RelatedLineNumber <> lngReferenceRelatedLineNoForOriginalLine) Or _
                        (oDetail.LineLevel <> lngPrevLineLevel) Then

                        ' When the new level is not exactly one below the recorded level, the old
                        ' reference line is saved as the grandparent along with its level. Later
                        ' deeper lines can then still match through the grandparent test.
                        If lngPreviousLineLevelReferenceLine <> oDetail.LineLevel - 1 Then
                            lngGrandParentLineNumber = lngReferenceRelatedLineNoForOriginalLine
                            lngPreviousLineLevelReferenceLine = lngPrevLineLevel
                        End If

                        lngPrevLineLevel = oDetail.LineLevel
                        lngReferenceRelatedLineNoForOriginalLine = oDetail.OrderLineNumber

                    End If

                    lngLineCount += 1

                    ' The flags are reset and set again for each matching inventory component
                    ' line, so the last such line in the group decides. A group with no IC/INV
                    ' line leaves the flags as they were. Both flags become True only when the
                    ' product has warehouse detail rows and is marked inventoried.
                    If StringsEqual(oDetail.LineTypeCodeString, "IC") AndAlso StringsEqual(oDetail.Subsystem, "INV") Then
                        IsReturnToInventory = False
                        IsReturnToOriginalWarehouse = False
                        If (oDetail.Product.InventoryProduct.Details.Count > 0) AndAlso (oDetail.Product.InventoryProduct.InventoriedFlag) Then
                            IsReturnToInventory = True
                            IsReturnToOriginalWarehouse = True
                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Finds the SHIP transaction recorded for this exact order line, warehouse, bin, parent
        ''' product and product code, and returns its CurrentAverageCost. It returns 0 when nothing
        ''' matches. UpdateInventoryDetails uses the result as the unit cost of the return receipt,
        ''' so returned goods come back at the cost they left with.
        ''' </summary>
        Private Function GetShipInventoryTransaction(ByVal oDetail As OrderDetail) As Decimal
            Dim oSearchCriteria As New ListDictionary
            Dim oTxn As IInventoryTransaction = Nothing
            Dim TxnCost As Decimal = 0

            With oSearchCriteria
                .Add("OrderNumber", oDetail.OrderNumber)
                .Add("OrderLineNumber", oDetail.OrderLineNumber)
                .Add("TransactionTypeCode", "SHIP")
                .Add("WarehouseId", oDetail.WarehouseIdString)
                .Add("BinLocation", oDetail.BinLocation)
                .Add("ParentProduct", oDetail.ParentProduct)
                .Add("ProductCode", oDetail.ProductCode)
            End With

            oTxn = CType(oDetail.Product.InventoryProduct.Transactions.FindObject(oSearchCriteria), IInventoryTransaction)
            If Not oTxn Is Nothing Then
                TxnCost = oTxn.CurrentAverageCost
            End If

            Return TxnCost

        End Function

        ''' <summary>
        ''' Fills a fresh inventory product collection for the id and returns the item only when
        ''' exactly one row comes back. Zero or several rows give Nothing, as does a Nothing
        ''' collection.
        ''' </summary>
        Private Function GetInventoryProduct(ByVal lngProductId As Long) As IInventoryProduct
            Dim oInvItems As IInventoryProducts = GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryProducts")
            Dim dCurrentCost As Decimal = 0
            Dim oInventoryItem As IInventoryProduct = Nothing

            If Not oInvItems Is Nothing Then
                oInvItems.Fill(lngProductId)
                If oInvItems.Count = 1 Then
                    oInventoryItem = oInvItems(0)
                End If
            End If
            Return oInventoryItem
        End Function

        ''' <summary>
        ''' Weighted average: existing quantity times current average cost, plus transaction
        ''' quantity times transaction cost, divided by the new total quantity. Example: 10 on hand
        ''' at 5.00 plus 2 returned at 8.00 gives (50 + 16) / 12 = 5.50. When the new total is zero
        ''' or negative it returns 0 instead of dividing, as with -3 on hand plus 2 returned.
        ''' </summary>
        Private Function CalculateNewAverageCost(ByVal lngCurrentTotalQty As Long, ByVal dTxnQty As Decimal, ByVal dCurrentAverageCost As Decimal, ByVal dTxnCost As Decimal) As Decimal
            Dim dNewTotalCost As Double
            Dim dNewTotalCostAndTxnQty As Double
            Dim dNewAverageCost As Decimal = 0
            Dim lngNewCurrentTotalQty As Integer

            'We should use the current average cost directly for the start value. 
            'The total quantity and total cost should always be linked in the transaction table 

            lngNewCurrentTotalQty = Convert.ToInt32(lngCurrentTotalQty + dTxnQty)
            dNewTotalCost = Convert.ToDouble((lngCurrentTotalQty * dCurrentAverageCost))

            ' The new quantity comes from Convert.ToInt32, which rounds a fractional sum to the
            ' nearest integer (ties to even) and throws OverflowException outside the Int32 range.
            ' This guard keeps the division below from dividing by zero.
            If lngNewCurrentTotalQty > 0 Then
                dNewTotalCostAndTxnQty = (dNewTotalCost + Convert.ToDouble(dTxnQty * dTxnCost))
                ' The Double result is converted to Decimal on assignment without rounding.
                ' Callers round it to 2 or 5 places themselves.
                dNewAverageCost = (dNewTotalCostAndTxnQty / lngNewCurrentTotalQty)
            End If

            Return dNewAverageCost

        End Function

        ''' <summary>
        ''' Records the return of one order line in inventory in two parts. The first is a RCPT
        ''' transaction with cost data when the line had been packed or shipped. The second adjusts
        ''' the matching warehouse/bin detail rows, adding a row if none match. Both parts run only
        ''' when IsReturnToInventory is set or CanShowReturnToInventory is false. All quantities use
        ''' _ActualQuantityReturned as the caller left it.
        ''' </summary>
        Private Sub UpdateInventoryDetails(ByVal oDetail As OrderDetail)

            Dim bLocationFound As Boolean
            Dim oTransaction As IInventoryTransaction
            Dim oDetailRow As IInventoryProductDetail
            Dim oInventoryItem As IInventoryProduct
            Dim sDefaultCostMethod As String
            Dim strWarehouseId As String = SelectedWareHouse
            Dim strBinLocation As String = SelectedBinLocation

            ' When the return-to-inventory choice is hidden and no warehouse was selected, an
            ' inventoried product (or one with detail rows) goes back to the warehouse and bin the
            ' line was filled from. In any other case an empty selection stays empty.
            If (Not CanShowReturnToInventory) AndAlso String.IsNullOrEmpty(strWarehouseId) Then
                If (oDetail.Product.InventoryProduct.InventoriedFlag) OrElse (oDetail.Product.InventoryProduct.Details.Count > 0) Then 'only internal product should update the warehouse inventory
                    strWarehouseId = oDetail.WarehouseIdString
                    strBinLocation = oDetail.BinLocation
                End If
            End If

            If StringInArr(CStr(oDetail.GetOriginalPropertyValue("FulfillStatusCode")), "P", "S") Then 'PACKING SLIP, SHIPPED ONLY
                If (IsReturnToInventory) OrElse (Not CanShowReturnToInventory) Then
                    If (oDetail.Product.InventoryProduct.InventoriedFlag) OrElse (oDetail.Product.InventoryProduct.Details.Count > 0) Then 'only internal product should update the warehouse inventory
                        oDetail.SetInventoryValues()

                        'create receipt transaction
                        oTransaction = oDetail.Product.InventoryProduct.Transactions.AddNew
                        With oTransaction
                            .ProductId = oDetail.ProductId
                            .WarehouseId = strWarehouseId
                            .BinLocation = strBinLocation
                            .OrganizationId = oDetail.OrganizationId
                            .OrganizationUnitId = oDetail.OrganizationUnitId
                            .ParentProduct = oDetail.ParentProduct
                            .ProductCode = oDetail.ProductCode

                            ' The transaction date follows the open financial batch of the current
                            ' organization and unit, unless that batch is an ADJUSTMENT batch.
                            ' Without such a batch it falls back to the server's date with the
                            ' time dropped.
                            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode <> "ADJUSTMENT" Then
                                .TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                            Else
                                .TransactionDate = App.ServerDateTime.Date
                            End If

                            .TransactionTypeCode.Code = "RCPT"

                            ' This branch is reached with IsReturnToInventory false only when
                            ' CanShowReturnToInventory is false. Such returns are booked as
                            ' damaged receipts with adjustment code DAMAGED.
                            If Not IsReturnToInventory Then
                                .Comments = "Damaged Returns"
                                .AdjustmentCode.Code = "DAMAGED"
                            Else
                                .Comments = "Returns"
                            End If

                            ' Unit cost is the average cost from the line's original SHIP
                            ' transaction, or 0 when that transaction cannot be found.
                            .UnitCost = GetShipInventoryTransaction(oDetail)
                            .OrderNumber = oDetail.OrderNumber
                            .OrderLineNumber = oDetail.OrderLineNumber

                            ' The quantity and average cost before the receipt come from a
                            ' separately loaded product record. If that record cannot be loaded
                            ' uniquely, these two fields are not set here.
                            oInventoryItem = GetInventoryProduct(.ProductId)
                            If Not oInventoryItem Is Nothing Then
                                .CurrentTotalInventoryQuantity = oInventoryItem.GetCurrentTotalInventoryQuantity()
                                .CurrentAverageCost = oInventoryItem.AverageUnitCostExtended
                            End If

                            sDefaultCostMethod = oDetail.Product.InventoryProduct.CostMethodCodeString
                            ' Under average costing, the receipt's new average blends the returned
                            ' quantity at ship cost into the on-hand average. The product's cost
                            ' fields are rewritten only when the result rounded to 2 places
                            ' differs from the current average. Otherwise NewAverageCost keeps its
                            ' unrounded value.
                            If StringsEqual(sDefaultCostMethod, AVG_COST_METHOD) Then
                                'assuming that the average cost from the first return txn will be applied to all the returns
                                .NewAverageCost = CalculateNewAverageCost(.CurrentTotalInventoryQuantity, Me._ActualQuantityReturned, .CurrentAverageCost, .UnitCost)
                                'Ensure average unit cost has not changed based on first return getting done
                                'when second return goes to EvaluateUpdate it checks with the cost with average unit cost, in case of return after 1st it will skip average unit cost update
                                If Math.Round(.NewAverageCost, 2) <> .CurrentAverageCost Then
                                    ' AverageUnitCost and CostDate are read-only outside this
                                    ' block. They are unlocked just for these writes and locked
                                    ' again right after, so the order of these lines must be kept.
                                    ' Extended cost keeps 5 places, and unit cost is 2 places
                                    ' taken from it, e.g. 5.498768 becomes 5.49877 and then 5.50.
                                    oDetail.Product.InventoryProduct.[ReadOnly]("AverageUnitCost") = False
                                    oDetail.Product.InventoryProduct.Schema("CostDate").IsReadOnly.OnUpdate = False
                                    oDetail.Product.InventoryProduct.AverageUnitCostExtended = Math.Round(.NewAverageCost, 5)
                                    oDetail.Product.InventoryProduct.AverageUnitCost = Math.Round(oDetail.Product.InventoryProduct.AverageUnitCostExtended, 2)
                                    oDetail.Product.InventoryProduct.CostDate = .TransactionDate
                                    oDetail.Product.InventoryProduct.[ReadOnly]("AverageUnitCost") = True
                                    oDetail.Product.InventoryProduct.Schema("CostDate").IsReadOnly.OnUpdate = True
                                    .NewAverageCost = Math.Round(.NewAverageCost, 2)
                                End If
                            ElseIf StringsEqual(sDefaultCostMethod, MANUAL_COST_METHOD) Then
                                ' The manual cost method copies the product's stored unit cost.
                                ' Any other cost method leaves NewAverageCost unset here.
                                .NewAverageCost = oDetail.Product.InventoryProduct.AverageUnitCost
                            End If

                            ' Example: a unit cost of 8.00 with 2 returned gives TotalCost 16.00.
                            .TotalCost = (.UnitCost * Me._ActualQuantityReturned)
                            .TransactionQuantity = Me._ActualQuantityReturned
                        End With
                    End If
                End If
            End If

            'update the detail table
            If Not StringsEqual(oDetail.LineStatusCodeString, "C") Then
                ' Detail rows are touched only when the line is not closed ("C"), and only under
                ' the same return-to-inventory condition as the receipt. Lines that a caller has
                ' just set to "C" therefore skip this part.
                If (IsReturnToInventory) OrElse (Not CanShowReturnToInventory) Then
                    ' Every row matching the target warehouse and bin is adjusted, because the
                    ' loop does not stop at the first match.
                    For Each oDetailRow In oDetail.Product.InventoryProduct.Details
                        If StringsEqual(oDetailRow.WarehouseId, strWarehouseId, True) AndAlso oDetailRow.BinLocation = strBinLocation Then
                            bLocationFound = True
                            'everyone should update the detail table since each org has his own detail table
                            oDetailRow.CanSkipUpdateCheck = True
                            ' Shipped or packed lines put the quantity back on the books, on the
                            ' shelf and into availability. Other lines release what they had
                            ' reserved instead. That is backorder for line status B,
                            ' committed-with-packing-slip for fulfill status L, or
                            ' committed-without-packing-slip for fulfill status N when the line
                            ' was A, or P in an organization unit that commits inventory.
                            If StringInArr(CStr(oDetail.GetOriginalPropertyValue("FulfillStatusCode")), "P", "S") Then 'PACKING SLIP, SHIPPED ONLY
                                oDetailRow.OnBooksQuantity += _ActualQuantityReturned
                                oDetailRow.AvailableQuantity += _ActualQuantityReturned
                                oDetailRow.OnShelfQuantity += _ActualQuantityReturned
                            Else
                                'update detail table for rest of the case
                                If StringsEqual(CStr(oDetail.GetOriginalPropertyValue("LineStatusCode")), "B") Then
                                    oDetailRow.BackorderedQuantity -= _ActualQuantityReturned
                                ElseIf StringsEqual(CStr(oDetail.GetOriginalPropertyValue("FulfillStatusCode")), "L") Then
                                    oDetailRow.CommittedQtyWithPackingSlip -= _ActualQuantityReturned
                                ElseIf StringsEqual(CStr(oDetail.GetOriginalPropertyValue("FulfillStatusCode")), "N") Then
                                    If StringsEqual(CStr(oDetail.GetOriginalPropertyValue("LineStatusCode")), "A") OrElse (StringsEqual(CStr(oDetail.GetOriginalPropertyValue("LineStatusCode")), "P") AndAlso CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(oDetail.OrganizationId, oDetail.OrganizationUnitId).CommitInventoryFlag) Then
                                        oDetailRow.CommittedQtyWithNoPackingSlip -= _ActualQuantityReturned
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' With no matching row, a new row is added at priority 1, but only for an
                    ' inventoried product or one that already has rows. It gets the returned
                    ' quantity as on-books, on-shelf and available when returning to inventory,
                    ' and zeros otherwise. All reservation counts start at zero.
                    If Not bLocationFound Then
                        If (oDetail.Product.InventoryProduct.InventoriedFlag OrElse oDetail.Product.InventoryProduct.Details.Count > 0) Then 'only internal product should update the warehouse inventory
                            oDetailRow = oDetail.Product.InventoryProduct.Details.AddNew
                            With oDetailRow
                                .ProductId = oDetail.ProductId
                                .WarehouseId = strWarehouseId
                                .BinLocation = strBinLocation
                                .PrioritySeq = 1
                                .CanSkipUpdateCheck = True
                                If Not IsReturnToInventory Then
                                    .OnBooksQuantity = 0
                                    .OnShelfQuantity = 0
                                    .AvailableQuantity = 0
                                Else
                                    .OnBooksQuantity = Me._ActualQuantityReturned
                                    .OnShelfQuantity = Me._ActualQuantityReturned
                                    .AvailableQuantity = Me._ActualQuantityReturned
                                End If

                                .ShippedNumberInventoryQuantity = 0
                                .CommittedQtyWithPackingSlip = 0
                                .CommittedQtyWithNoPackingSlip = 0
                                .BackorderedQuantity = 0
                                .AdjustedQuantity = 0
                            End With
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies the return to the returned line itself. This happens only when the line is an
        ''' inventory component (IC/INV), neither closed nor returned, and shipped or packed.
        ''' PreventRecursion stays set across every edit, including the inventory update.
        ''' </summary>
        Private Sub UpdateOrderQuantityForCurrentComponentOnly(ByVal oDetail As IOrderDetail)
            If StringsEqual(oDetail.LineTypeCodeString, "IC") AndAlso StringsEqual(oDetail.Subsystem, "INV") Then
                If Not StringsEqual(oDetail.LineStatusCodeString, "C") AndAlso Not StringsEqual(oDetail.LineStatusCodeString, "R") Then
                    If StringsEqual(oDetail.FulfillStatusCodeString, "S") OrElse StringsEqual(oDetail.FulfillStatusCodeString, "P") Then

                        oDetail.PreventRecursion = True
                        ' The order quantity changes only if it has not already dropped by exactly
                        ' the returned amount. Example: with original 5 and current 5, returning 3
                        ' leaves 2. Returning 7 instead marks the line "R" and clamps
                        ' _ActualQuantityReturned to 5. With original 5 and current 2, returning 3
                        ' changes nothing.
                        If oDetail.GetOriginalPropertyValue("OrderQuantity") - oDetail.OrderQuantity <> _ActualQuantityReturned Then
                            If ((oDetail.OrderQuantity) - _ActualQuantityReturned) <= 0 Then
                                oDetail.LineStatusCode.Code = "R"
                                Me._ActualQuantityReturned = CInt(oDetail.OrderQuantity)
                            Else
                                oDetail.OrderQuantity = oDetail.OrderQuantity - Me._ActualQuantityReturned
                            End If
                        End If

                        ' ReturnedQuantity must be unlocked before it can be written. It grows by
                        ' the possibly clamped amount, and that same value then drives
                        ' UpdateInventoryDetails, so the clamp above has to come first.
                        oDetail.[ReadOnly]("ReturnedQuantity") = False
                        oDetail.ReturnedQuantity += _ActualQuantityReturned
                        Me.SetLineStatusDate(oDetail, App.ServerDateTime.Date)

                        UpdateInventoryDetails(oDetail)

                        oDetail.PreventRecursion = False
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Spreads the return to the other lines of the returned line's group, using the same
        ''' RelatedLineNumber/LineLevel walk as UpdateInventoryInfoForComponentLines. Inventory
        ''' component lines lose the returned quantity, or are returned or closed outright when the
        ''' returned line is fully returned. Each of them gets a return comment and an inventory
        ''' update. Non-inventory component lines are only closed.
        ''' </summary>
        Private Sub UpdateOrderQuantityForComponentLines(ByVal oDetails As IOrderDetails)

            Dim lngMinRelatedLineNo As Integer

            Dim lngLineCount As Integer
            Dim lngPrevLineLevel As Integer = 0
            Dim lngReferenceRelatedLineNoForOriginalLine As Integer = 0
            Dim lngPreviousLineLevelReferenceLine As Integer = 0
            Dim lngGrandParentLineNumber As Integer

            Dim strReturnComments As String

            Dim lngQtyRemained As Integer = 0

            lngMinRelatedLineNo = Me._LineToBeReturned

            For Each oDetail As IOrderDetail In oDetails

                ' The quantity is reset for every line because the previous line may have replaced
                ' it with that line's whole order quantity.
                Me._ActualQuantityReturned = QuantityReturned
                lngQtyRemained = 0

                If lngMinRelatedLineNo = oDetail.OrderLineNumber And lngPrevLineLevel = 0 Or _
                        lngMinRelatedLineNo = oDetail.RelatedLineNumber Or _
                        (oDetail.RelatedLineNumber = lngReferenceRelatedLineNoForOriginalLine And oDetail.LineLevel >= lngPrevLineLevel Or _
                        oDetail.RelatedLineNumber = lngGrandParentLineNumber And oDetail.LineLevel >= lngPrevLineLevel) Then

                    lngMinRelatedLineNo = IIf(oDetail.RelatedLineNumber = lngMinRelatedLineNo, oDetail.RelatedLineNumber, lngMinRelatedLineNo)

                    If (oDetail.RelatedLineNumber <> lngReferenceRelatedLineNoForOriginalLine) Or _
                        (oDetail.LineLevel <> lngPrevLineLevel) Then

                        If lngPreviousLineLevelReferenceLine <> oDetail.LineLevel - 1 Then
                            lngGrandParentLineNumber = lngReferenceRelatedLineNoForOriginalLine
                            lngPreviousLineLevelReferenceLine = lngPrevLineLevel
                        End If

                        lngPrevLineLevel = oDetail.LineLevel
                        lngReferenceRelatedLineNoForOriginalLine = oDetail.OrderLineNumber

                    End If

                    lngLineCount += 1

                    'skip the current component which needs to be returned
                    'the change to the current component was already handled in the previous code.
                    'so processing of upper quantity handling code will affect it because the line already be set as related returns
                    If oDetail.OrderLineNumber <> Me._Detail.OrderLineNumber Then

                        If StringsEqual(oDetail.LineTypeCodeString, "IC") Then
                            If StringsEqual(oDetail.Subsystem, "INV") Then
                                If Not StringInArr(oDetail.LineStatusCodeString, "C", "R") Then
                                    oDetail.PreventRecursion = True
                                    oDetail.CanRecalculatePrice = True
                                    ' When the returned line is fully returned ("R"), a shipped or
                                    ' packed component also becomes "R", with its whole order
                                    ' quantity counted as returned and none remaining. An
                                    ' unshipped component is closed ("C") and keeps the requested
                                    ' quantity as returned. In the partial case, the component's
                                    ' order quantity is reduced and the remainder is reported.
                                    If StringsEqual(Me._Detail.LineStatusCodeString, "R") Then
                                        'when the item being return the line status = "R", the main component line status should be equivallent
                                        If StringInArr(oDetail.FulfillStatusCodeString, "P", "S") Then 'shipped only, packing slip
                                            oDetail.LineStatusCode.Code = "R"
                                            Me._ActualQuantityReturned = CInt(oDetail.OrderQuantity)
                                            lngQtyRemained = 0
                                        Else
                                            oDetail.LineStatusCode.Code = "C"
                                        End If
                                        Me.SetLineStatusDate(oDetail, App.ServerDateTime.Date)
                                    Else
                                        oDetail.OrderQuantity = oDetail.OrderQuantity - Me._ActualQuantityReturned
                                        lngQtyRemained = oDetail.OrderQuantity
                                    End If
                                    oDetail.[ReadOnly]("ReturnedQuantity") = False
                                    oDetail.ReturnedQuantity += Me._ActualQuantityReturned
                                    oDetail.IsCommentsUpdateRequired = True

                                    ' The default text is used when the user's comments are blank
                                    ' or equal the default. Otherwise the user's comment comes
                                    ' first, followed by the default. Example: "Return of Order
                                    ' No.1001 Line No. 3 (Returned Quantity: 2 - Remaining
                                    ' Quantity: 4)", where the line number is the component's own.
                                    If String.IsNullOrEmpty(Me.Comments) OrElse Me.Comments = _DefaultComments Then
                                        strReturnComments = String.Format("Return of Order No.{0} Line No. {1} (Returned Quantity: {2} - Remaining Quantity: {3})", oDetail.OrderNumber, oDetail.OrderLineNumber, Me._ActualQuantityReturned, lngQtyRemained)
                                    Else
                                        strReturnComments = String.Format("{0} - {1} (Returned Quantity: {2} - Remaining Quantity: {3})", Me.Comments, _DefaultComments, Me._ActualQuantityReturned, lngQtyRemained)
                                    End If
                                    oDetail.ReturnComments = strReturnComments

                                    ' Runs after the quantity and status edits, so it sees the
                                    ' adjusted returned quantity. Its detail-row update is skipped
                                    ' for lines just set to "C".
                                    UpdateInventoryDetails(oDetail)
                                    oDetail.PreventRecursion = False
                                End If
                            End If
                            ' Non-inventory component lines in status B, A or P are closed only
                            ' when the returned line is "R". Their quantities are left untouched.
                            If Not StringsEqual(oDetail.Subsystem, "INV") Then
                                If (StringInArr(oDetail.LineStatusCodeString, "B", "A", "P")) Then
                                    oDetail.PreventRecursion = True
                                    If StringsEqual(Me._Detail.LineStatusCodeString, "R") Then
                                        oDetail.LineStatusCode.Code = "C"
                                        Me.SetLineStatusDate(oDetail, App.ServerDateTime.Date)
                                    End If
                                    oDetail.PreventRecursion = False
                                End If
                            End If

                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Refunds each receipt that has refund amounts. It runs the card refund step first. Then,
        ''' per receipt, it builds per-line refund arrays and card details, and creates and
        ''' validates AR refund vouchers through the payor customer's ARVouchers. It returns False
        ''' on a failed card refund or any voucher issue.
        ''' </summary>
        Private Function CreateRefundTxn() As Boolean
            Dim decTxnTotal As Decimal
            Dim decAmtAvailableForAllLinesOnPerPayment As Decimal(),
                decIndividualAmountForAllLinesOnPerPayment As Decimal(),
                intIndividualOrderLinesOnPerPayment As Integer()
            Dim oARVouchers As IARVouchers = Nothing,
                oARVoucher As IARVoucher,
                oARVoucherCollection As New ArrayList
            Dim oARTransaction As IARTransaction = Nothing
            Dim oSearchCriteria As ListDictionary
            Dim oReceiptDetail As ReceiptDetail
            Dim oCreditCard As ICCProcessingInterface.ICreditCard
            Dim strCheckNotes As String,
                strAutoCheckNotes As String
            Dim decCurrentCheckAmount As Decimal = 0
            Dim sAllErrMsgs As String = String.Empty
            Dim decCurrentCheckAmountBaseCurrency As Decimal = 0D

            If Not ProcessCreditCardRefund() Then Return False

            For Each oReceiptDetail In ReceiptDetails
                ' The arrays are sized per receipt to its order-detail count, so positions line up
                ' with ReceiptOrderDetails. Slots for lines with a zero refund keep order line
                ' number 0 and amount 0.
                ReDim intIndividualOrderLinesOnPerPayment(oReceiptDetail.ReceiptOrderDetails.Count - 1)
                ReDim decIndividualAmountForAllLinesOnPerPayment(oReceiptDetail.ReceiptOrderDetails.Count - 1)
                ReDim decAmtAvailableForAllLinesOnPerPayment(oReceiptDetail.ReceiptOrderDetails.Count - 1)
                decTxnTotal = 0

                For i As Integer = 0 To oReceiptDetail.ReceiptOrderDetails.Count - 1
                    With oReceiptDetail.ReceiptOrderDetails(i)
                        If .ActualRefundAmount <> 0 Then
                            intIndividualOrderLinesOnPerPayment(i) = .OrderLineNumber
                            decIndividualAmountForAllLinesOnPerPayment(i) = .ActualRefundAmount
                            decAmtAvailableForAllLinesOnPerPayment(i) = .ActualAmountAvailable
                            decTxnTotal += .ActualRefundAmount
                        End If
                    End With
                Next

                ' Receipts whose refunds total zero or less are skipped entirely and produce no
                ' vouchers.
                If decTxnTotal > 0 Then
                    oCreditCard = New CCProcessingInterface.CreditCard
                    ' Card number, expiry and token fields are filled only for card receipts.
                    ' PayPal receipts pass the billing name, address and original authorization
                    ' reference. Other receipts pass an empty card object.
                    If oReceiptDetail.IsCCReceipt OrElse oReceiptDetail.IsPayPalReceipt Then
                        With oCreditCard
                            If oReceiptDetail.IsCCReceipt Then 'credit card receipts
                                .CardNumber = oReceiptDetail.CreditCardNo
                                .ExpirationDate = oReceiptDetail.CCExpDate
                                .CVV2Number = CStr(oReceiptDetail.CCSecurityNumber)
                                .OriginalCCAuthToken = oReceiptDetail.OriginalCCAuthToken    'received by cybersource, upay
                                .IssuerNumber = oReceiptDetail.CCIssuerNumber
                                .StartDate = oReceiptDetail.CCStartDate
                            End If
                            .NameOnCard = oReceiptDetail.CCName
                            .Address = oReceiptDetail.CCAddress
                            .City = oReceiptDetail.CCCity
                            .State = oReceiptDetail.CCState
                            .Zip = oReceiptDetail.CCPostalCode
                            .CountryCode = oReceiptDetail.CCCountryCode
                            .OriginalCCAuthReference = oReceiptDetail.OriginalCCAuthReference  'received by all payment processor
                            .OriginalCCAuthRequestType = oReceiptDetail.OriginalCCAuthRequestType
                        End With
                    End If

                    oSearchCriteria = New ListDictionary
                    oSearchCriteria.Add("ReceiptNumber", oReceiptDetail.ReceiptNo)
                    oSearchCriteria.Add("TransactionTypeCode", "1")
                    ' Looks up the receipt's AR transaction of type "1" first and falls back to
                    ' type "3". Its payor customer creates the vouchers.
                    oARTransaction = CType(_OrderMaster.Transactions.FindObject(oSearchCriteria), IARTransaction)

                    If oARTransaction Is Nothing Then
                        oSearchCriteria = New ListDictionary
                        oSearchCriteria.Add("ReceiptNumber", oReceiptDetail.ReceiptNo)
                        oSearchCriteria.Add("TransactionTypeCode", "3")
                        oARTransaction = CType(_OrderMaster.Transactions.FindObject(oSearchCriteria), IARTransaction)
                    End If

                    decCurrentCheckAmount = oReceiptDetail.PaymentAmount
                    ' When the receipt currency differs from the order's, the payment amount goes
                    ' to base currency by dividing by the receipt's exchange rate. It is then
                    ' converted to order currency with the order's rate, rounding at each step.
                    ' Example: 110 at rate 1.10 gives 100.00 base, and at order rate 0.90 that
                    ' becomes 90.00.
                    If Not StringsEqual(oReceiptDetail.CurrencyCode, _OrderMaster.CurrencyCodeString) Then
                        decCurrentCheckAmountBaseCurrency = Currency.Round(oReceiptDetail.PaymentAmount / oReceiptDetail.ExchangeRate, _OrderMaster.BaseCurrency)       'get base amount
                        decCurrentCheckAmount = Currency.Round(decCurrentCheckAmountBaseCurrency * _OrderMaster.Xrate, _OrderMaster.CurrencyCodeString) 'get txn amount
                    End If

                    oARVouchers = oARTransaction.ReceiptInfo.PayorCustomer.ARVouchers.CreateRefundForSingleReceiptAndMultipleOrderLines(CInt(oReceiptDetail.ReceiptNo), _OrderMaster.OrderNumber, intIndividualOrderLinesOnPerPayment, decIndividualAmountForAllLinesOnPerPayment, oReceiptDetail.IsPayByCheck, oReceiptDetail.IsPresettled, oCreditCard, decCurrentCheckAmount, decAmtAvailableForAllLinesOnPerPayment)

                    ' If the collection Create Refund does not have error issues at com level, only then run the collection verify for any the rules failures.
                    ' When refund amount equal Zero( only Taxes) the issue is raised with error condition. So avoiding Collection Verify for any Com level errors, to enable the save of Taxes only Refund.
                    If oARVouchers.ValidationIssues.ErrorCount() = 0 Then
                        oARVouchers.Validate()
                    End If

                    ' Every issue message is joined into one string, and InvalidRefundIssue is
                    ' asserted on the order when that string is not empty.
                    For Each oIssue As IIssue In oARVouchers.ValidationIssues
                        sAllErrMsgs &= oIssue.Message & NewLine()
                    Next

                    InvalidRefundIssue.Assert(Not String.IsNullOrEmpty(sAllErrMsgs), _OrderMaster, sAllErrMsgs)

                    ' Any issue at all, not only errors, ends the method with False before later
                    ' receipts are processed.
                    If oARVouchers.ValidationIssues.Count = 0 Then
                        strAutoCheckNotes = "Refund for order " & _OrderMaster.OrderNumber
                        strCheckNotes = String.Empty
                        ' Check notes drop the automatic "Refund for order N" text, and whatever
                        ' remains is prefixed to the first voucher's comments. Example: "Refund
                        ' for order 500 - per request" leaves " - per request". Notes equal to the
                        ' automatic text add nothing.
                        If Not StringsEqual(oReceiptDetail.CheckNotes, strAutoCheckNotes) Then
                            If oReceiptDetail.CheckNotes.Contains(strAutoCheckNotes) Then
                                strCheckNotes = oReceiptDetail.CheckNotes.Replace(strAutoCheckNotes, "")
                            Else
                                strCheckNotes = oReceiptDetail.CheckNotes
                            End If
                        End If

                        If strCheckNotes.Length > 0 Then 'and it produces a difference note
                            'the first voucher contains the refund transaction, the rest contain taxes
                            oARVouchers(0).Comments = strCheckNotes & " - " & oARVouchers(0).Comments
                        End If

                        'move all objects from the _refundVouchers collection (belonging to the base object) to the oReceipt.ReceiptInfo.PayorCustomer.ARVouchers collection
                        For Each oARVoucher In oARVouchers
                            ' Only new vouchers on non-card receipts paid with a pre-cut check get
                            ' status PRINTED and the receipt's check number.
                            If oARVoucher.IsNewObjectFlag AndAlso Not oReceiptDetail.IsCCReceipt Then
                                If oReceiptDetail.IsCheckPreCut Then
                                    'Set voucher status to "Printed" if it is created through pre-cut check option
                                    oARVoucher.VoucherStatusCode = oARVoucher.VoucherStatusCode.List("PRINTED").ToCodeObject()
                                    oARVoucher.CheckNumber = oReceiptDetail.CheckNumber
                                End If
                            End If
                            ' Vouchers are collected here rather than added right away, so a later
                            ' receipt that fails returns before any voucher is attached.
                            oARVoucherCollection.Add(oARVoucher)
                        Next
                    Else
                        Return False
                    End If
                End If
            Next

            ' All collected vouchers go to the ARVouchers of the AR transaction found for the last
            ' receipt that reached voucher creation. If no receipt had a positive total, nothing
            ' is added and the method returns True.
            For Each oARVoucher In oARVoucherCollection
                oARTransaction.ReceiptInfo.PayorCustomer.ARVouchers.Add(oARVoucher)
            Next

            Return True
        End Function


    End Class

End Namespace

' Checks whether an order line's product can be supplied from stock and, for subscription
' products, works out the line's start and end issues and dates. FetchInventoryDetails loads the
' active inventory rows for the product and sets AvailableQuantity net of backorders.
' DetermineWarehouse takes such a collection, sets the line's warehouse from its first row and
' compares the stock with the product's demand across the whole order from
' GetQtyForProductInOrder. When stock falls short it raises a ProductOutOfStockIssue through
' AddOutOfStockIssue, whose recorded response decides whether the line is cancelled, cut to the
' available quantity or turned into a back order. Every check reports through the line's
' ValidationIssues collection, keyed per line by each issue type's GetKey.
' SetSubscriptionEndDateAndIssue builds on the StartIssue, and on the start-issue problem, left by
' SetSubscriptionStartDateAndIssue, so the start method runs first.
Imports CALNENIX.API.Core.ExceptionManagement
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Business
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.GlobalConstants
Imports CALNENIX.Enumerations

Namespace OrderInfo
''' <summary>
''' The Order Detail Class
''' </summary>
Partial Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail
#Region "Properties"


#End Region

#Region "Order Detail Validation Methods"

    ''' <summary>
    ''' Raises an out-of-stock issue for this line and returns whether the line may go ahead. It
    ''' returns False at once when back orders aren't allowed and no partial quantity exists, or
    ''' when a back-orderable line is already modified and holds committed stock. Otherwise the
    ''' issue's response picks the outcome, and only a Cancel response turns the True result to
    ''' False. IntAvailableQuantity, when above zero, overrides the line's AvailableQuantity as the
    ''' partial quantity offered.
    ''' </summary>
    Private Function AddOutOfStockIssue(Optional ByVal IsPartialQuanityAvailable As Boolean = False, Optional ByVal FromPosWareHouse As Boolean = False, Optional ByVal IntAvailableQuantity As Integer = 0) As Boolean
        Dim BolContinueWithOrder As Boolean
        Dim BolPreviousTriggerValue As Boolean
        Dim OutOfStockIssue As ProductOutOfStockIssue = Nothing
        ' Key identifies this line's out-of-stock issue in ValidationIssues; after each Add it is
        ' used to look up the stored issue and to remove it once answered.
        Dim Key As String = ProductOutOfStockIssue.GetKey(Me)
        BolContinueWithOrder = True
        OutOfStockIssue = New ProductOutOfStockIssue(Me, Product.ShortName, If(Product.InventoryProduct IsNot Nothing, Product.InventoryProduct.IsPreOrder, False))
        OutOfStockIssue.OrderLineNo = OrderLineNumber
        ' With no back orders and no partial stock, the line can't be ordered at all. An IC line
        ' is flagged dirty, and an issue already answered is removed at once, but the result is
        ' False either way.
        If Not Product.InventoryProduct.AllowBackordersFlag AndAlso Not IsPartialQuanityAvailable Then
            OutOfStockIssue.CanOrder = False
            If LineTypeCodeString = "IC" Then
                IsLineDirty = True
            End If
            ValidationIssues.Add(OutOfStockIssue)
            If ValidationIssues(Key).Responded Then
                ValidationIssues.Remove(Key)
            End If
            Return False
        ElseIf Product.InventoryProduct.AllowBackordersFlag Then
            ' A line that is being modified and already holds committed stock can't switch to a
            ' back order. Only a proforma line (status P) that didn't commit inventory on proforma
            ' escapes this and falls through to CanBackOrder.
            If Me.ObjectState = BusinessObjectState.Modified Then
                If Not (LineStatusCodeString = "P" AndAlso Not Me.CommitInventoryOnPerformaFlag) Then
                    OutOfStockIssue.CommittedLineExists = True
                    ValidationIssues.Add(OutOfStockIssue)
                    If ValidationIssues(Key).Responded Then
                        ValidationIssues.Remove(Key)
                    End If
                    Return False
                End If
            End If
            OutOfStockIssue.CanBackOrder = True
        Else
            OutOfStockIssue.CanBackOrder = False
        End If
        ' With partial stock, Reference carries the quantity the line will be cut to if the user
        ' continues, e.g. 2 of 5 ordered.
        If IsPartialQuanityAvailable Then
            If IntAvailableQuantity > 0 Then
                OutOfStockIssue.AvailableQuantity = IntAvailableQuantity
                OutOfStockIssue.Reference = IntAvailableQuantity
            Else
                OutOfStockIssue.AvailableQuantity = AvailableQuantity
                OutOfStockIssue.Reference = AvailableQuantity
            End If

            OutOfStockIssue.OrderedQuantity = CInt(OrderQuantity)
            ' An uncommitted proforma line whose product allows back orders is marked to be
            ' backordered rather than offered the partial quantity.
            If Not Me.CommitInventoryOnPerformaFlag AndAlso LineStatusCodeString = "P" AndAlso
                Product.InventoryProduct.AllowBackordersFlag Then
                OutOfStockIssue.ShouldBackOrder = True
            Else
                OutOfStockIssue.PartQuantityAvailable = True
            End If
        Else
            ' An uncommitted proforma line is marked ShouldBackOrder, which keeps the Continue
            ' response below from turning it into a B line.
            If Not Me.CommitInventoryOnPerformaFlag AndAlso LineStatusCodeString = "P" Then
                OutOfStockIssue.ShouldBackOrder = True
            End If
        End If

        ' The validation event is switched on only around this Add, so handlers can see and answer
        ' the issue, and then the caller's setting is restored. The earlier Adds in this method
        ' use whatever setting is current.
        BolPreviousTriggerValue = ValidationIssues.TriggerValidationIssueEvent
        ValidationIssues.TriggerValidationIssueEvent = True
        ValidationIssues.Add(OutOfStockIssue)
        ValidationIssues.TriggerValidationIssueEvent = BolPreviousTriggerValue
        ' A response already recorded on the stored issue decides the outcome, and the issue is
        ' removed afterward so it doesn't stay pending for this line.
        If ValidationIssues(Key).Responded Then
            Dim intPartQtyAvailable As Integer
            Dim longStandardQty As Long = 0
            If OutOfStockIssue.Response.StandardResponseValue = StandardResponseEnum.Cancel Then
                BolContinueWithOrder = False
                If LineTypeCodeString = "IC" Then
                    IsLineDirty = True
                End If
            ElseIf OutOfStockIssue.Response.StandardResponseValue = StandardResponseEnum.Continue Then 'Back Order allowed
                If OutOfStockIssue.PartQuantityAvailable Then
                    ' Continuing on partial stock lowers OrderQuantity to the offered amount; e.g.
                    ' Reference 2 on an order of 5 leaves the line at 2.
                    intPartQtyAvailable = CInt(OutOfStockIssue.Reference)
                    OrderQuantity = intPartQtyAvailable
                    BolContinueWithOrder = True
                ElseIf OutOfStockIssue.CanBackOrder AndAlso Not OutOfStockIssue.ShouldBackOrder Then
                    LineStatusCode.Code = "B"
                    If (IsNewObjectFlag) _
                        AndAlso OrderMaster.PosFlag AndAlso _
                        StringsEqual(FulfillStatusCodeString, "S") Then
                        FulfillStatusCode.Code = "N"
                    End If

                    'Back order line
                    If Me.CommitInventoryOnPerformaFlag AndAlso _
                        LineStatusCodeString = "B" Then
                        LineStatusReasonCode = LineStatusReasonCode.List("PROBACK").ToCodeObject()
                    End If
                    BolContinueWithOrder = True
                End If

            ElseIf OutOfStockIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then ' Add/Place Order
                BolContinueWithOrder = True
            End If
            ValidationIssues.Remove(Key)
        ElseIf OutOfStockIssue.CanBackOrder AndAlso Me.CommitInventoryOnPerformaFlag Then
            LineStatusCode.Code = "B"
            If (IsNewObjectFlag) _
                AndAlso OrderMaster.PosFlag AndAlso _
                StringsEqual(FulfillStatusCodeString, "S") Then
                FulfillStatusCode.Code = "N"
            End If

            'Back order line
            If (Me.CommitInventoryOnPerformaFlag AndAlso _
                LineStatusCodeString = "B") Then
                LineStatusReasonCode = LineStatusReasonCode.List("PROBACK").ToCodeObject()
            End If
        Else
            ' For new WEB lines that can be backordered, the runtime OutOfStockBackOrderSplitFlag
            ' decides the status. When it is set, the line keeps its status and only the POS
            ' fulfill code is adjusted; when it is cleared, the line becomes a B line like the
            ' paths above.
            If StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                If Me.IsNewObjectFlag Then
                    If OutOfStockIssue.CanBackOrder Then
                        If App.ApplicationRuntimeParameters.OutOfStockBackOrderSplitFlag = True Then
                            If (IsNewObjectFlag) _
                                AndAlso OrderMaster.PosFlag AndAlso _
                                 StringsEqual(FulfillStatusCodeString, "S") Then
                                FulfillStatusCode.Code = "N"
                            End If
                        ElseIf App.ApplicationRuntimeParameters.OutOfStockBackOrderSplitFlag = False Then
                            LineStatusCode.Code = "B"
                            If (IsNewObjectFlag) _
                                AndAlso OrderMaster.PosFlag AndAlso _
                                StringsEqual(FulfillStatusCodeString, "S") Then
                                FulfillStatusCode.Code = "N"
                            End If

                            'Back order line
                            If Me.CommitInventoryOnPerformaFlag AndAlso _
                                LineStatusCodeString = "B" Then
                                LineStatusReasonCode = LineStatusReasonCode.List("PROBACK").ToCodeObject()
                            End If
                        End If
                    End If
                End If
            Else
                ' Outside WEB orders an unanswered issue leaves the line as it is, and the line
                ' proceeds.
                If Not Me.CommitInventoryOnPerformaFlag AndAlso LineStatusCodeString = "P" Then
                    Return True
                End If
            End If
        End If

        Return BolContinueWithOrder
    End Function

    ''' <summary>
    ''' Loads the active inventory rows for ProductId that this line may draw from and sets
    ''' AvailableQuantity to their total available minus total backordered, never below zero. It
    ''' records each row in the order's UsedInventoryDetails and returns the sorted rows, or Nothing
    ''' when none match. For POS lines the filter is the POS warehouse of the current org unit's
    ''' financial batch, if one exists. A manually chosen warehouse with a bin limits the filter to
    ''' that bin; otherwise all rows with PrioritySeq of zero or more are taken.
    ''' </summary>
    Public Overrides Function FetchInventoryDetails(ByVal ProductId As Long, ByVal IsPosFlag As Boolean) As IInventoryProductDetails
        Dim Counter As Short = 0
        Dim OInventoryProductDetails As IInventoryProductDetails
        OInventoryProductDetails = GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryProductDetails")
        OInventoryProductDetails.Filter.Add("ProductId", CStr(ProductId))
        OInventoryProductDetails.Filter.Add("ActiveFlag", "Y")
        OInventoryProductDetails.IsFilled = False

        If IsPosFlag AndAlso [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
            OInventoryProductDetails.Filter.Add("WarehouseId", [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosWarehouseID)
        Else
            If ManualWarehouseFlag AndAlso WarehouseIdString.Length > 0 AndAlso BinLocation.Length > 0 Then
                OInventoryProductDetails.Filter.Add("WarehouseId", WarehouseIdString)
                OInventoryProductDetails.Filter.Add("BinLocation", BinLocation)
            Else
                OInventoryProductDetails.Filter.Add("PrioritySeq", QueryOperatorEnum.IsGreaterThanOrEqual, CStr(0))
            End If
        End If

        OInventoryProductDetails.Fill()
        ' The sort order decides which row is Item(0), the row DetermineWarehouse takes the
        ' warehouse and bin from.
        OInventoryProductDetails.Sort({"PrioritySeq", "WarehouseId", "AvailableQuantity"})
        ' Outside POS and manual selection, rows of POS warehouses are dropped. The walk runs from
        ' the last index down so RemoveAt never shifts a row not yet checked.
        If Not ManualWarehouseFlag AndAlso Not IsPosFlag Then
            Counter = OInventoryProductDetails.Count - 1
            While Counter >= 0
                If OInventoryProductDetails.Item(Counter).WarehouseInfo.PosFlag Then
                    OInventoryProductDetails.RemoveAt(Counter)
                End If
                Counter = Counter - 1
            End While
        End If
        Dim qtyAvailable As Integer = 0
        Dim qtyBackordered As Integer = 0

        ' With no rows the line has no stock: AvailableQuantity is zeroed and Nothing is returned,
        ' so callers must check before using the result.
        If OInventoryProductDetails.Count = 0 Then
            Me.AvailableQuantity = 0
            Return Nothing
        Else
            For counter = 0 To OInventoryProductDetails.Count - 1
                ' POS lines and lines with a full manual warehouse and bin count every row. Others
                ' count only rows outside POS warehouses, which also covers a manual flag with no
                ' warehouse or bin, where the removal loop above was skipped.
                If IsPosFlag OrElse (ManualWarehouseFlag AndAlso WarehouseIdString.Length > 0 AndAlso BinLocation.Length > 0) Then
                    qtyAvailable = qtyAvailable + OInventoryProductDetails.Item(counter).AvailableQuantity
                    qtyBackordered = qtyBackordered + OInventoryProductDetails.Item(counter).BackorderedQuantity
                    ' Each row's key is ProductId|WarehouseId|BinLocation. It is registered with 0
                    ' only if not yet present, so a quantity already stored for it is kept.
                    SetUsedInventoryQuantity(String.Format("{0}|{1}|{2}", OInventoryProductDetails.Item(counter).ProductId, OInventoryProductDetails.Item(counter).WarehouseId, OInventoryProductDetails.Item(counter).BinLocation))
                ElseIf Not OInventoryProductDetails.Item(counter).WarehouseInfo.PosFlag Then
                    qtyAvailable = qtyAvailable + OInventoryProductDetails.Item(counter).AvailableQuantity
                    qtyBackordered = qtyBackordered + OInventoryProductDetails.Item(counter).BackorderedQuantity
                    SetUsedInventoryQuantity(String.Format("{0}|{1}|{2}", OInventoryProductDetails.Item(counter).ProductId, OInventoryProductDetails.Item(counter).WarehouseId, OInventoryProductDetails.Item(counter).BinLocation))
                End If

            Next counter
            ' Backordered stock is netted off and the result floored at zero; e.g. 10 available
            ' and 4 backordered give 6, while 3 and 5 give 0.
            If qtyAvailable - qtyBackordered > 0 Then
                AvailableQuantity = qtyAvailable - qtyBackordered
            Else
                AvailableQuantity = 0
            End If

            ' Lines with fulfill status P or S get a ship date: the financial batch date when the
            ' org unit has a batch, otherwise the server's current date.
            If FulfillStatusCode.Code = "P" OrElse FulfillStatusCode.Code = "S" Then
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    ShipDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                Else
                    ShipDate = App.ServerDateTime.Date
                End If
            End If
            Return OInventoryProductDetails
        End If

    End Function

    ''' <summary>
    ''' Registers a used-inventory key with quantity 0 unless it is already there; nothing happens
    ''' when the order has no UsedInventoryDetails.
    ''' </summary>
    Private Sub SetUsedInventoryQuantity(ByVal strKey As String)
        If Me.OrderMaster.UsedInventoryDetails IsNot Nothing AndAlso Not Me.OrderMaster.UsedInventoryDetails.ContainsKey(strKey) Then
            Me.OrderMaster.UsedInventoryDetails.Add(strKey, 0)
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the quantity of an already registered key; a key that was not registered first is
    ''' ignored rather than added.
    ''' </summary>
    Private Sub SetUsedInventoryQuantity(ByVal strKey As String, ByVal qty As Integer)
        If Me.OrderMaster.UsedInventoryDetails IsNot Nothing AndAlso Me.OrderMaster.UsedInventoryDetails.ContainsKey(strKey) Then
            Me.OrderMaster.UsedInventoryDetails(strKey) = qty
        End If
    End Sub

    ''' <summary>
    ''' Sets the line's warehouse from the first inventory row and checks the passed available
    ''' quantity against this product's demand across the order. It returns False only when
    ''' AddOutOfStockIssue does. The collection must hold at least one row whenever the line is new,
    ''' since Item(0) is then read without a count check.
    ''' </summary>
    Private Function DetermineWarehouse(ByVal oInvProdDetails As IInventoryProductDetails, ByVal intAvailableQuantity As Integer) As Boolean
        Dim BolContinueWithOrder As Boolean = True
        Dim BolIsPartialQuanityAvailable As Boolean = False
        Dim intOrderQuantityThisDetail As Integer = 0
        Dim Key As String = ProductOutOfStockIssue.GetKey(Me)
        ' Any earlier out-of-stock issue for this line is cleared first, so the check below raises
        ' a fresh one from current quantities.
        If ValidationIssues.Contains(Key) Then
            ValidationIssues.Remove(Key.ToString)
        End If
        ' Passing 0 sums the product's quantity over every line of the order, not just this one.
        intOrderQuantityThisDetail = GetQtyForProductInOrder(0)
        ' Non-inventoried products take the first row's warehouse and bin without any stock check.
        If Me.Product.InventoryProduct.InventoriedFlag = False AndAlso oInvProdDetails.Count > 0 Then
            IsWarehouseManuallyChanged = False
            WarehouseId.Code = oInvProdDetails.Item(0).WarehouseId
            BinLocation = oInvProdDetails.Item(0).BinLocation
            IsWarehouseManuallyChanged = True
        Else
            If Me.IsNewObjectFlag Then
                IsWarehouseManuallyChanged = False
                WarehouseId.Code = oInvProdDetails.Item(0).WarehouseId
                BinLocation = oInvProdDetails.Item(0).BinLocation
                IsWarehouseManuallyChanged = True
            End If
            ' Stock counts as short only against the order-wide demand, and lines already in
            ' status B are not checked again.
            If intAvailableQuantity < intOrderQuantityThisDetail Then
                If Not StringsEqual(LineStatusCodeString, "B") Then
                    If Not intAvailableQuantity <= 0 AndAlso intAvailableQuantity - (intOrderQuantityThisDetail - OrderQuantity) > 0 Then
                        BolIsPartialQuanityAvailable = True
                    Else
                        BolIsPartialQuanityAvailable = False
                    End If

                    ' The remainder is passed even when it isn't positive. AddOutOfStockIssue
                    ' reads it only for a partial quantity and falls back to AvailableQuantity
                    ' when it is not above zero.
                    If Not Me.AddOutOfStockIssue(BolIsPartialQuanityAvailable, False, CInt(intAvailableQuantity - (intOrderQuantityThisDetail - OrderQuantity))) Then
                        BolContinueWithOrder = False
                    End If
                End If

            End If
        End If
        Return BolContinueWithOrder
    End Function

    ''' <summary>
    ''' Get quantity for this product across all order detail lines of which this detail is a part of
    ''' </summary>
    ''' <param name="intLineNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetQtyForProductInOrder(ByVal intLineNo As Integer) As Integer
        Dim intQty As Integer
        Dim intTotalQty As Integer
        ' With intLineNo 0, or any non-INV subsystem, the quantity is summed over all lines for
        ' the same product. An INV line number instead reads that single line.
        If intLineNo = 0 OrElse Not StringsEqual(Me.Subsystem, "INV") Then
            For Each OrderDet As IOrderDetail In OrderMaster.Details
                If Me.ProductId = OrderDet.ProductId Then
                    ' Added lines count in full and modified lines normally by the change from
                    ' their original quantity. Lines in any other row state add nothing, since
                    ' intQty is reset to 0 after each line. E.g. a line changed from 3 to 5 adds 2
                    ' and a new line of 4 adds 4, giving 6.
                    Select Case OrderDet.SourceRow.RowState
                        Case DataRowState.Modified
                            ' These cases count the modified line's whole quantity. This line's
                            ' subsystem and current status are checked together with the other
                            ' line's original status. They cover inventory lines that were
                            ' proforma (P) without commitment on proforma, and meeting lines
                            ' moving to A from P without meeting commitment or from W.
                            If StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(Me.LineStatusCodeString, "A") AndAlso StringsEqual(OrderDet.GetOriginalPropertyValue("LineStatusCode"), "P") AndAlso Not Me.CommitInventoryOnPerformaFlag Then
                                intQty = CInt(OrderDet.OrderQuantity)
                            ElseIf StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(Me.LineStatusCodeString, "P") AndAlso StringsEqual(OrderDet.GetOriginalPropertyValue("LineStatusCode"), "P") AndAlso Not Me.CommitInventoryOnPerformaFlag Then
                                intQty = CInt(OrderDet.OrderQuantity)
                            ElseIf StringsEqual(Me.Subsystem, "MTG") AndAlso StringsEqual(Me.LineStatusCodeString, "A") AndAlso StringsEqual(OrderDet.GetOriginalPropertyValue("LineStatusCode"), "P") AndAlso Not Me.CommitMeetingOnPerformaFlag Then
                                intQty = CInt(OrderDet.OrderQuantity)
                            ElseIf StringsEqual(Me.Subsystem, "MTG") AndAlso StringsEqual(Me.LineStatusCodeString, "A") AndAlso StringsEqual(OrderDet.GetOriginalPropertyValue("LineStatusCode"), "W") Then
                                intQty = CInt(OrderDet.OrderQuantity)
                            Else
                                intQty = CInt(OrderDet.OrderQuantity - CInt(OrderDet.GetOriginalPropertyValue("OrderQuantity")))
                            End If


                        Case DataRowState.Added
                            intQty = CInt(OrderDet.OrderQuantity)
                    End Select
                    intTotalQty = intTotalQty + intQty
                    intQty = 0
                End If
            Next
        ElseIf intLineNo > 0 AndAlso StringsEqual(Me.Subsystem, "INV") Then
            ' A single INV line is looked up by OrderLineNumber, whatever its row state. It counts
            ' in full when it moved from P to A without commitment on proforma, otherwise by the
            ' change in its quantity.
            Dim OrderDet As IOrderDetail = OrderMaster.Details.FindObject("OrderLineNumber", intLineNo)

            If StringsEqual(OrderDet.Subsystem, "INV") AndAlso StringsEqual(OrderDet.LineStatusCodeString, "A") AndAlso StringsEqual(OrderDet.GetOriginalPropertyValue("LineStatusCode"), "P") AndAlso Not Me.CommitInventoryOnPerformaFlag Then
                intTotalQty = CInt(OrderDet.OrderQuantity)
            Else
                intTotalQty = CInt(OrderDet.OrderQuantity - CInt(OrderDet.GetOriginalPropertyValue("OrderQuantity")))
            End If
        End If

        Return intTotalQty
    End Function

    ''' <summary>
    ''' Sets the end issue and cycle end date from the start issue and the rate code's
    ''' NumberOfUnits. It returns False when the issue definition is invalid, or when no end issue
    ''' can be found, after raising an invalid end-date issue for the latter.
    ''' </summary>
    Private Function SetSubscriptionEndDateAndIssue() As Boolean
        Dim IssueDate As Date
        Dim VolumeNumber As Long
        Dim TempSubscriptionIssue As ISubscriptionIssue = Nothing
        Dim ProductIssues As ISubscriptionIssues = Nothing
        Dim SingleCopySaleIssue As ISubscriptionIssue = Nothing
        Dim Counter As Integer = 0
        Dim IsEndDateIssueFound As Boolean
        ProductIssues = Product.SubscriptionProduct.Issues

        If Not IsIssueDefinitionValid Then
            Return False
        End If

        'If either start date or start issue is invalid then no need to validate end date.
        Dim key As String = InvalidSubscriptionStartIssueCodeIssue.GetKey(Me)
        ' When a start-issue problem is already recorded, the end-date issue is raised alongside
        ' it and the method goes on to the supplement reset and returns True.
        If ValidationIssues.Contains(key) Then
            AddInvalidSubscriptionEndDateIssue()
        Else
            If IsSingleCopySaleIssue Then
                'Start IssueSeq and EndIssueSeq will be same for Single copy sale.
                'We will pick a maximum issue cycle having issues.

                For Each productIssue As ISubscriptionIssue In ProductIssues
                    ' IssueDate starts as the empty Date, so the first issue with a fulfill date
                    ' and enough stock is taken and then replaced by any later one. Stock must
                    ' exceed OrderQuantity strictly.
                    If productIssue.FulfillDate > IssueDate AndAlso productIssue.AvailableQuantity > OrderQuantity Then
                        IssueDate = productIssue.FulfillDate
                        SingleCopySaleIssue = productIssue
                    End If
                Next

                ' When no issue qualifies, the start fields stay as set before and the end is
                ' taken from the start issue.
                If IssueDate <> Nothing Then
                    Me.StartIssue = SingleCopySaleIssue.IssueSeq
                    Me.CycleBeginDate = SingleCopySaleIssue.IssueDate
                End If

                If SingleCopySaleIssue Is Nothing Then
                    SingleCopySaleIssue = ProductIssues.FindObject("IssueSeq", Me.StartIssue)
                End If

                Me.EndIssue = SingleCopySaleIssue.IssueSeq
                Me.CycleEndDate = Me.GetSingleCopySaleEndIssueDate(SingleCopySaleIssue)
                Me.GraceDate = SingleCopySaleIssue.IssueEndDate

                ' IsEndDateIssueFound marks this branch as resolved so the not-found check below
                ' doesn't fire, even though TempSubscriptionIssue is never set here.
                IsEndDateIssueFound = True

            ElseIf Me.Product.SubscriptionProduct.FulfillmentTypeCodeString = "ISSUE" Then
                'Fulfillment type = Issue. Get issue with IssueSeq=Start IssueSeq + rate code - 1.
                '  Eg. Start issue=2; rate = 18 months; 
                '  end date of issue seq should be = end date of issue 19.
                VolumeNumber = (StartIssue + Me.RateCodeItem.NumberOfUnits) - 1
                ' The end needs the issue that follows the last one, so a subscription that would
                ' reach the last defined issue fails here.
                TempSubscriptionIssue = ProductIssues.FindObject("IssueSeq", Long.Parse(CStr(VolumeNumber + 1)))
                'Cycle end date should be prior date of issue sequence of (VolumeNumber + 1).
                If Not TempSubscriptionIssue Is Nothing Then
                    Me.CycleEndDate = DateAdd("d", -1, TempSubscriptionIssue.IssueDate)
                    Me.EndIssue = VolumeNumber
                Else
                    'Endissue not found add invalid end date error.
                    AddInvalidSubscriptionEndDateIssue()
                    Return False
                End If
            Else
                '---Start: Volume Logic---

                ' EndDate = (Ratecode * 12 months) + StartDate where fulfillment=Volume
                TempSubscriptionIssue = ProductIssues.FindObject("IssueSeq", Me.StartIssue)
                If Not TempSubscriptionIssue Is Nothing Then
                    ' The end volume counts the start volume itself; e.g. a start issue in volume
                    ' 3 with NumberOfUnits 2 gives volume 4, whose end issue supplies EndIssue and
                    ' CycleEndDate.
                    VolumeNumber = (TempSubscriptionIssue.Volume) + (Me.RateCodeItem.NumberOfUnits) - 1

                    TempSubscriptionIssue = Me.GetEndIssueForVolume(CInt(VolumeNumber))
                    If Not TempSubscriptionIssue Is Nothing Then
                        Me.EndIssue = TempSubscriptionIssue.IssueSeq
                        Me.CycleEndDate = TempSubscriptionIssue.IssueEndDate
                    End If
                End If
                '---End: Volume Logic---
            End If

            ' Reached with TempSubscriptionIssue as Nothing when the volume path couldn't find the
            ' start issue or the end issue of the computed volume.
            If Not IsEndDateIssueFound AndAlso TempSubscriptionIssue Is Nothing Then
                'EndIssue not found add invalid end date error
                AddInvalidSubscriptionEndDateIssue()
                Return False
            End If
        End If

        'Temporary setting it to ZERO - To avoid further change due to align / refactoring!
        Me.StartSupplement = 0
        Me.EndSupplement = 0

        Return True
    End Function

    ''' <summary>
    ''' Raises the invalid end-date issue for this line and returns the instance stored under its
    ''' key, or Nothing when it was already answered and therefore removed.
    ''' </summary>
    Private Function AddInvalidSubscriptionEndDateIssue() As InvalidSubscriptionEndDateIssue
        Dim oInvalidEndDateIssue As InvalidSubscriptionEndDateIssue
        Dim key As String
        key = InvalidSubscriptionEndDateIssue.GetKey(Me)
        oInvalidEndDateIssue = New InvalidSubscriptionEndDateIssue(Me, Me.Product.ShortName)

        ValidationIssues.Add(oInvalidEndDateIssue)
        If ValidationIssues(key).Responded Then
            ValidationIssues.Remove(key)
            Return Nothing
        End If
        Return CType(ValidationIssues(key), InvalidSubscriptionEndDateIssue)
    End Function

    ''' <summary>
    ''' Returns the invalid-subscription issue already stored for this line, so further flags add to
    ''' it, or else a new one. Either way ProductName is refreshed, and the caller must add the
    ''' issue to ValidationIssues itself.
    ''' </summary>
    Private Function GetInvalidSubscriptionIssue() As InvalidSubscriptionIssue
        Dim key As String
        Dim IsValid As Boolean
        Dim oInvalidSubscriptionIssue As InvalidSubscriptionIssue = Nothing
        key = InvalidSubscriptionIssue.GetKey(Me)
        If ValidationIssues.Contains(key) Then
            oInvalidSubscriptionIssue = CType(ValidationIssues(key), InvalidSubscriptionIssue)
            IsValid = True
        Else
            oInvalidSubscriptionIssue = New InvalidSubscriptionIssue(Me)
        End If
        oInvalidSubscriptionIssue.ProductName = Product.ShortName
        Return oInvalidSubscriptionIssue
    End Function

    ''' <summary>
    ''' Picks the start issue and cycle begin date from the product's issues. It returns False when
    ''' the product has no issues or, for ISSUE fulfillment, no start issue code.
    ''' </summary>
    Private Function SetSubscriptionStartDateAndIssue() As Boolean
        Dim Counter As Integer = 0
        Dim OSuberiff As ISubscriptionIssue
        Dim oSubPear As ISubscriptionIssues
        Dim TempSubscriptionIssue As ISubscriptionIssue = Nothing
        Dim VolumeIssue As ISubscriptionIssue = Nothing
        Dim Key As String
        Key = InvalidSubscriptionIssue.GetKey(Me)

        ' A product with no issues gets the IssuesNotDefined flag on the line's
        ' invalid-subscription issue.
        If Product.SubscriptionProduct.Issues.Count = 0 Then
            Dim oInvalidIssue As InvalidSubscriptionIssue
            oInvalidIssue = GetInvalidSubscriptionIssue()
            oInvalidIssue.IssuesNotDefined = True
            ValidationIssues.Add(oInvalidIssue)
            If ValidationIssues(Key).Responded Then
                ValidationIssues.Remove(Key)
            End If
            Return False
        End If

        oSubPear = Product.SubscriptionProduct.Issues

        ' Issues are scanned in collection order, and the first one without a fulfill date that is
        ' not a supplement is the candidate. Counter counts the issues passed before it, and
        ' TempSubscriptionIssue holds the one just before it. When no issue qualifies, no start is
        ' set but the method still returns True.
        For Each OSuberiff In oSubPear
            If OSuberiff.FulfillDate = Nothing AndAlso OSuberiff.SupplementSeq = 0 Then
                If StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "ISSUE") AndAlso Product.SubscriptionProduct.StartIssueCodeString.Length = 0 Then
                    AddInvalidSubscriptionStartIssueCodeIssue()
                    Return False
                ElseIf Me.IsSingleCopySaleIssue Then
                    'In Single Copy Sale, start and end issue will be same and start and end date will be issue date of start issue.
                    Me.StartIssue = OSuberiff.IssueSeq
                    Me.CycleBeginDate = OSuberiff.IssueDate
                ElseIf StringsEqual(Me.Product.SubscriptionProduct.FulfillmentTypeCodeString, "ISSUE") AndAlso Me.RateCodeItem.BackIssuesFlag = False Then
                    Me.StartIssue = OSuberiff.IssueSeq
                    Me.CycleBeginDate = OSuberiff.IssueDate
                ElseIf StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "ISSUE") Then
                    ' Start issue codes other than NEXT and CURRENT leave StartIssue and
                    ' CycleBeginDate as they were.
                    Select Case Product.SubscriptionProduct.StartIssueCodeString
                        Case "NEXT"
                            'Get First Issue where Supplement flag is not on and start issue=next.
                            'For e.g Sub started from Mar'15 and its yearly cycle. On Oct'15, order comes, it should start from Masr'16.
                            Me.StartIssue = OSuberiff.IssueSeq
                            Me.CycleBeginDate = OSuberiff.IssueDate

                        Case "CURRENT"
                            'Get First Issue where issue date <=current Date where Supplement flag is not on and start issue = current.
                            'For e.g Sub started from Mar'15 and its yearly cycle. On Oct'15, order comes, it should start from Oct'15.
                            'Rename cycle begin date to current issue date.
                            If Product.SubscriptionProduct.FulfillmentTypeCodeString = "ISSUE" Then
                                ' The candidate is used only when it is the first issue. Otherwise
                                ' the start moves to the issue before it, taking that issue's date
                                ' and the candidate's IssueSeq minus one.
                                If Counter = 0 Then
                                    Me.StartIssue = OSuberiff.IssueSeq
                                    Me.CycleBeginDate = OSuberiff.IssueDate
                                Else
                                    Me.StartIssue = OSuberiff.IssueSeq - 1
                                    Me.CycleBeginDate = TempSubscriptionIssue.IssueDate
                                End If
                            End If
                    End Select
                Else
                    ' Volume fulfillment hands a candidate that has earlier issues to
                    ' GetVolumeIssueForCutoffDate; the first issue in the collection is used
                    ' directly.
                    If Counter > 0 Then
                        VolumeIssue = GetVolumeIssueForCutoffDate(OSuberiff)
                    Else
                        VolumeIssue = OSuberiff
                    End If
                    Me.StartIssue = VolumeIssue.IssueSeq
                    Me.CycleBeginDate = VolumeIssue.IssueDate
                End If
                Exit For
            End If
            Counter = Counter + 1
            TempSubscriptionIssue = OSuberiff
        Next
        ' Any invalid-subscription issue still held for this line is removed once the start has
        ' been handled without error.
        If ValidationIssues.Contains(Key) Then
            ValidationIssues.Remove(Key)
        End If
        Return True

    End Function
#End Region

End Class
End Namespace

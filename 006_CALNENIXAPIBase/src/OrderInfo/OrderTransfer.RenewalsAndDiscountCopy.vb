' Handles the clean-up and copy steps of an order line transfer. It cancels lines on the source
' order and moves a transferred line's renewal onto the destination order, including receipts and
' line status. It then cancels or deletes the old renewal, flags any pending hotel reservation,
' and decides whether the market code and discount can be copied before copying them. The state is
' shared through the _TransferredFromOrderMaster, _TransferToOrderMaster,
' _MainTransferredOrderDetailLine and _OriginalOrderLines fields, plus a cached _SourceDiscount.
' Every collection comes from GetCollection, which takes its business context from Container or,
' when that is Nothing, from _OrderMaster's container.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExceptionHandling
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.SqlObjects

Namespace OrderInfo

    Partial Public Class OrderTransfer
        Implements IOrderTransfer
        Implements INotifyPropertyChanged

#Region " Class UDT declarations "

#End Region

        ''' <summary>
        ''' Fills a fresh OrderMasters collection by order number, cancels the given line and saves
        ''' only the first cancellation against that master. The order number must load at least one
        ''' master, because masters(0) is read without a count check.
        ''' </summary>
        Private Sub CancellOrderLinesPreReq(ByVal orderNo As String, ByVal orderLineNo As Integer)
            Dim masters As IOrderMasters = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
            Dim cancellations1 As ICancellations
            With masters
                .Fill(orderNo)
            End With
            cancellations1 = masters(0).CancelOrder(orderLineNo)
            If cancellations1.Count > 0 Then
                cancellations1(0).SaveCancellationTransactions(masters(0))
            End If
            masters = Nothing
            cancellations1 = Nothing

        End Sub

        ''' <summary>
        ''' Works on the in-memory source master rather than reloading it from the database. If no
        ''' detail has the given line number, cancellationsMond stays Nothing and nothing is
        ''' cancelled or saved.
        ''' </summary>
        Private Function CancellOrderLinesRequired(ByVal morderLineNo As Integer) As Boolean
            Dim cancellationsMond As ICancellations = Nothing
            ' The loop stops at the first detail whose line number matches, so at most one line is
            ' cancelled per call.
            For i As Integer = 0 To _TransferredFromOrderMaster.Details.Count - 1
                If _TransferredFromOrderMaster.Details(i).OrderLineNumber = morderLineNo Then
                    cancellationsMond = _TransferredFromOrderMaster.CancelOrder(_TransferredFromOrderMaster.Details(i).OrderLineNumber)
                    Exit For
                End If
            Next
            ' The Nothing check covers the case where no line matched. Only the first cancellation
            ' in the result is saved.
            If cancellationsMond IsNot Nothing AndAlso cancellationsMond.Count > 0 Then
                cancellationsMond(0).SaveCancellationTransactions(_TransferredFromOrderMaster)
            End If
        End Function

        ''' <summary>
        ''' Runs the renewal check once for each line recorded in _OriginalOrderLines.
        ''' </summary>
        Private Sub CheckForTransferredLineRenewals()
            For Each transferredOrderLine As IOrderDetail In _OriginalOrderLines
                CheckForTransferredLineRenewals(transferredOrderLine)
            Next
        End Sub

        ''' <summary>
        ''' Looks for a renewal line whose original order and line point at the transferred line,
        ''' then loads the renewal's order. When AddNewProductToRenewal is set and the destination
        ''' line exists, it renews the destination line and moves receipts and status onto the new
        ''' renewal line. It then cancels the old renewal unless that renewal is already cancelled.
        ''' If no renewal row is found, the method does nothing.
        ''' </summary>
        Private Sub CheckForTransferredLineRenewals(ByRef transferredDetail As IOrderDetail)
            Dim qry As CALNENIX.DataAccess.SelectRequest
            Dim qryResult As DataSet = Nothing
            Dim dr As DataRow
            Dim RenewedDetail As IOrderMaster = Nothing
            Dim RenewalOrderLine As IOrderDetail = Nothing
            Dim RenewedLine As IOrderDetail = Nothing
            Dim NewRenewalLine As IOrderDetail = Nothing
            Dim PaymentsExistForOriginalRenewalLine As Boolean
            Dim masters As IOrderMasters
            Dim orderNumber As String = String.Empty
            Dim orderLineNumber As String = String.Empty

            qry = New CALNENIX.DataAccess.SelectRequest()
            With qry
                .AddColumn("*")
                .AddTable("Order_Detail")
                ' The order number is quoted through Functions.QuoteString. The line number is
                ' concatenated directly because it is an Integer.
                .AddCondition("original_order_no = " & Functions.QuoteString(transferredDetail.OrderNumber))
                .AddCondition("original_order_line_no = " & transferredDetail.OrderLineNumber)
            End With

            qryResult = ReturnDataTableQuery(qry)
            ' Only the first matching row is used, even when several renewal lines name the same
            ' original line.
            If qryResult.Tables.Count > 0 AndAlso qryResult.Tables(0).Rows.Count > 0 Then
                dr = qryResult.Tables(0).Rows(0)
                ' A new collection is filled by the ORDER_NO of the renewal row, so the renewal's
                ' order is worked on separately from the source and destination masters.
                masters = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                Dim orderNumberFilterValue As String = Convert.ToString(dr("ORDER_NO"))
                masters.Fill(orderNumberFilterValue)
                If masters(0).Details.Count > 0 Then

                    ' The renewal line is located inside the loaded master by the ORDER_LINE_NO
                    ' read from the same row.
                    RenewalOrderLine = CType(masters(0).Details.FindObject("OrderLineNumber", CInt(dr("ORDER_LINE_NO"))), IOrderDetail)
                    Dim lineStatus = Convert.ToString(dr("LINE_STATUS_CODE"))
                    'CALNENIX-5111-During a cross company transformation payments would not be in Transaction table of the RenewalOrder Master
                    ' Check if the payments exists on the Original Renewal Line
                    PaymentsExistForOriginalRenewalLine = PaymentsExist(masters(0), RenewalOrderLine)
                    ' These numbers are kept for the Renew call and the later cancellation.
                    ' orderLineNumber is a String, so it is converted back to Integer when passed
                    ' at 139.
                    orderNumber = RenewalOrderLine.OrderNumber
                    orderLineNumber = RenewalOrderLine.OrderLineNumber

                    If AddNewProductToRenewal Then

                        ' The destination line is found through the transferred line's
                        ' TransferToOrderLineNumber. If it is not there, NewRenewalLine stays
                        ' Nothing, which also skips the cancellation at 133.
                        NewRenewalLine = CType(_TransferToOrderMaster.Details.FindObject("OrderLineNumber", transferredDetail.TransferToOrderLineNumber), IOrderDetail)
                        If NewRenewalLine IsNot Nothing Then
                            ' When a renewal order number was captured, it is passed to the
                            ' three-argument Renew. Otherwise the two-argument overload is used
                            ' with only the line number and NewEndDate.
                            If Not (orderNumber = String.Empty) Then
                                RenewedDetail = _TransferToOrderMaster.Renew(NewRenewalLine.OrderLineNumber, NewEndDate, orderNumber)
                            Else
                                RenewedDetail = _TransferToOrderMaster.Renew(NewRenewalLine.OrderLineNumber, NewEndDate)
                            End If

                            ' If the transferred out Renewal line is Active or there are Payments done for this Renewal line
                            If Not RenewedDetail Is Nothing And (lineStatus = "A" Or PaymentsExistForOriginalRenewalLine) Then
                                ' Calculate and transfer receipts applied to new Renewal line
                                RenewedLine = CType(RenewedDetail.Details.FindObject("OriginalOrderLineNumber", transferredDetail.TransferToOrderLineNumber), IOrderDetail)

                                'CALNENIX-5111-During a cross company transformation payments would not be in Transaction table of the RenewalOrder Master
                                'CalculateAndTransferReceipts takes care of tranferring the payments from the Original Renewal Master to the new Renewal Master
                                CalculateAndTransferReceipts(RenewalOrderLine, RenewedLine, -RenewalOrderLine.LineBalanceAmount, _
                                                    RenewedLine.LineBalanceAmount, True)

                                'CALNENIX-10962-In case the original and dup Renewal lines are both cancelled and a cross company order is transferred, then the validation error
                                'occurs on the line update for the new Renewal master, since the new Renewal line is created with Active status, thus its status need to be updated
                                'to cancel
                                If Not RenewedLine.LineStatusCodeString = lineStatus Then
                                    ' The ReadOnly flag on LineStatusCode is cleared first so that
                                    ' the status assignment on the next line is accepted.
                                    RenewedLine.[ReadOnly]("LineStatusCode") = False
                                    RenewedLine.LineStatusCode.Code = lineStatus
                                End If

                                ' The original renewal master is saved before the new renewal
                                ' container. Each Save runs only if its dataset holds changes.
                                If masters.Dataset.HasChanges Then
                                    masters.Save()
                                End If

                                If RenewedDetail.Container.Dataset.HasChanges Then
                                    RenewedDetail.Container.Save()
                                End If
                            End If
                        End If
                    End If

                    ' NewRenewalLine is only set inside the AddNewProductToRenewal branch, so
                    ' without that flag the old renewal is never cancelled here. A line status of
                    ' "C" also skips the cancel. A freshly filled collection is used, so the
                    ' cancellation starts from what is now in the database, including anything
                    ' saved at 123.
                    If Not NewRenewalLine Is Nothing AndAlso lineStatus <> "C" Then
                        'CALNENIX-5111-During a cross company transformation payments would not be in Transaction table of the RenewalOrder Master
                        'Inactivate OriginalRenewalMaster and save
                        masters = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)

                        masters.Fill(orderNumberFilterValue)
                        CancelTransferredLineActiveRenewal(masters(0), orderLineNumber)
                    End If
                End If
                dr = Nothing
            End If
            qry = Nothing
            masters = Nothing

        End Sub

        ''' <summary>
        ''' Scans the master's AR transactions and returns True at the first one with transaction
        ''' type code "1" on the given line number. It returns False when none match, including when
        ''' there are no transactions. Both conditions are evaluated on every pass because And does
        ''' not short-circuit.
        ''' </summary>
        Private Function PaymentsExist(ByRef originalRenewalMaster As IOrderMaster, ByRef originalRenewalLine As IOrderDetail) As Boolean
            For Each transaction As CALNENIX.API.Base.AccountingInfo.ARTransaction In originalRenewalMaster.Transactions
                If transaction.TransactionTypeCodeString = "1" And transaction.OrderLineNumber = originalRenewalLine.OrderLineNumber Then
                    Return True
                End If
            Next
            Return False
        End Function

        Private Sub DeleteTransferredLineProformaRenewal(ByRef orderMasterToDeleteFrom As IOrderMaster, ByRef originalRenewalLine As IOrderDetail)

            Dim renewalLineNumber As Integer = originalRenewalLine.OrderLineNumber
            ' This counts the lines other than the renewal line.
            Dim lineItemCountAfterCurLineDelete As Integer = (From orderDet As IOrderDetail In orderMasterToDeleteFrom.Details
                                     Where orderDet.OrderLineNumber <> renewalLineNumber
                                     Select orderDet).Count

            If lineItemCountAfterCurLineDelete > 1 Then
                orderMasterToDeleteFrom.Delete(originalRenewalLine.OrderLineNumber)
                CType(orderMasterToDeleteFrom, IBusinessObject).Container.Save()
            Else
                DeleteProformaRenewal(originalRenewalLine.OrderNumber, originalRenewalLine.OrderLineNumber)
            End If
        End Sub

        ''' <summary>
        ''' Only the first cancellation returned by CancelOrder is tagged with reason "Xfer Out" and
        ''' NoRefund, then saved against the given master. If CancelOrder returns none, nothing is
        ''' saved.
        ''' </summary>
        Private Sub CancelTransferredLineActiveRenewal(ByRef OrderMasterFromWhichToCancel As IOrderMaster, ByVal orderLineNumber As Integer)
            Dim cancellations As ICancellations

            cancellations = OrderMasterFromWhichToCancel.CancelOrder(orderLineNumber)
            If cancellations.Count > 0 Then
                cancellations(0).ChangeReasonCode = "Xfer Out"
                cancellations(0).RefundCancelMode = RefundCancelMode.NoRefund
                cancellations(0).SaveCancellationTransactions(OrderMasterFromWhichToCancel)
            End If
            cancellations = Nothing
        End Sub

        ''' <summary>
        ''' Deletes the ORDER_DETAIL row matching both the order number and the line number through
        ''' a parameterized delete request, without going through the business objects. The query
        ''' result is not inspected.
        ''' </summary>
        Private Sub DeleteProformaRenewal(ByVal orderNumber As String, ByVal orderLineNumber As Integer)

            Dim qry As IDeleteRequest = New DeleteRequest("ORDER_DETAIL")
            qry.Parameters.Add("ORDER_DETAIL", "ORDER_NO", "ORDER_NO_P", orderNumber)
            qry.Parameters.Add("ORDER_DETAIL", "ORDER_LINE_NO", "ORDER_LINE_NO_P", orderLineNumber)

            Dim results As IQueryResult = [Global].App.Execute(qry)

        End Sub

        ''' <summary>
        ''' Searches for a PENDING reservation on the main transferred line. If one is found, it
        ''' records a HotelReservationCancellationNeeded issue on that line, naming the reservation,
        ''' and sets the first reservation's status code to CANCELLED in memory. The collection is
        ''' stored in the _HotelReservationMasters field rather than a local variable, so the
        ''' changed status outlives this call.
        ''' </summary>
        Private Sub CancellHotelRoomReservation()

            _HotelReservationMasters = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "HotelReservationMasters"), IHotelReservationMasters)
            If _HotelReservationMasters IsNot Nothing Then
                _HotelReservationMasters.Filter.Add("ORDER_NO", _MainTransferredOrderDetailLine.OrderNumber)
                ' Filter values are passed as strings, so the line number is converted first.
                _HotelReservationMasters.Filter.Add("ORDER_LINE_NO", Convert.ToString(_MainTransferredOrderDetailLine.OrderLineNumber))
                _HotelReservationMasters.Filter.Add("RESERVATION_STATUS_CODE", "PENDING")
                _HotelReservationMasters.Fill()
                'In theory there should be only 1 record in result obtained at this point
                'For Transfers the reservation should always be status 'PENDING
                If _HotelReservationMasters.Count > 0 Then
                    Dim issue As OrderTransferIssue = GetOrderTransferIssue("HotelReservationCancellationNeeded")
                    issue.HotelReservationCancellationNeeded(_HotelReservationMasters(0).ReservationName)
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(issue)
                    _HotelReservationMasters(0).ReservationStatusCode.Code = "CANCELLED" 'Will be set to 'Cancelled by Order Line status or Delete evaluation
                End If
            End If

        End Sub

        ''' <summary>
        ''' Creates a collection for a namespace and type name in the org and org unit of Container,
        ''' or of _OrderMaster's container when Container is Nothing. It copies _OrderMaster's
        ''' AddModOperatorAlias onto the collection. The result is used without a Nothing check.
        ''' </summary>
        Private Function GetCollection(ByVal [Namespace] As CALNENIX.Enumerations.NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection
            Dim bus As IBusinessObjectCollection
            If Container Is Nothing Then
                bus = [Global].GetCollection(_OrderMaster.Container.BusinessContext.OrgId, _OrderMaster.Container.BusinessContext.OrgUnitId, _
                                           [Namespace], TypeName)
            Else
                bus = [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
            End If

            bus.AddModOperatorAlias = _OrderMaster.AddModOperatorAlias

            Return bus

        End Function

        ''' <summary>
        ''' Read-only counterpart of GetCollection. Unlike that method, it checks for Nothing before
        ''' setting the operator alias, so a missing collection is returned as Nothing.
        ''' </summary>
        Private Function GetCollectionReadOnly(ByVal [Namespace] As CALNENIX.Enumerations.NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection
            Dim bus As IBusinessObjectCollection
            If Container Is Nothing Then
                bus = [Global].GetCollectionReadOnly(_OrderMaster.Container.BusinessContext.OrgId, _OrderMaster.Container.BusinessContext.OrgUnitId, _
                                           [Namespace], TypeName)
            Else
                bus = [Global].GetCollectionReadOnly(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
            End If
            If bus IsNot Nothing Then
                bus.AddModOperatorAlias = _OrderMaster.AddModOperatorAlias
            End If
            Return bus
        End Function

        ''' <summary>
        ''' Overload that builds a child collection from a System.Type, a name and a parent object,
        ''' using the same context fallback and alias copy as the other overloads.
        ''' </summary>
        Private Function GetCollection(ByVal oType As System.Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection
            Dim bus As IBusinessObjectCollection
            If Container Is Nothing Then
                bus = [Global].GetCollection(_OrderMaster.Container.BusinessContext.OrgId, _OrderMaster.Container.BusinessContext.OrgUnitId, _
                                           oType, Name, ParentObject)
            Else
                bus = [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
            End If
            bus.AddModOperatorAlias = _OrderMaster.AddModOperatorAlias
            Return bus
        End Function

        ''' <summary>
        ''' Returns True straight away when transferring to a new order and the source master has a
        ''' non-empty, active market code. Otherwise it checks the main line's active market code.
        ''' If that code has no market details, the answer is True. If it has details, the answer is
        ''' True only when some detail's subsystem matches a destination line's subsystem and the
        ''' detail's product code is empty or equals that line's product code. For example, a detail
        ''' with an empty product code matches every destination line in the same subsystem. If
        ''' nothing matches, it returns False.
        ''' </summary>
        Public Function CanCopyMarketCode() As Boolean Implements IOrderTransfer.CanCopyMarketCode
            Dim result As Boolean = (XferToNewOrder AndAlso _
                                     _TransferredFromOrderMaster.MarketCode.Length > 0 AndAlso _
                                   _TransferredFromOrderMaster.MarketCodeInfo IsNot Nothing AndAlso _
                                   _TransferredFromOrderMaster.MarketCodeInfo.ActiveFlag)

            If Not result Then
                If _MainTransferredOrderDetailLine.MarketCode.Length > 0 AndAlso _
                 _MainTransferredOrderDetailLine.MarketCodeInfo IsNot Nothing AndAlso _
                 _MainTransferredOrderDetailLine.MarketCodeInfo.ActiveFlag Then
                    With CType(_MainTransferredOrderDetailLine.MarketCodeInfo, CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
                        If Not .ActiveFlag Then
                            Return False
                        ElseIf .Details.Count = 0 Then
                            Return True
                        End If
                        For Each detail As CALNENIX.API.MarketingInfo.IMarketingMarketDetail In .Details
                            ' Any single matching pair of detail and line ends the search with
                            ' True, so the direction of the loop does not change the result.
                            For i As Integer = _TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                                With _TransferToOrderMaster.Details(i)
                                    If Utilities.StringsEqual(detail.Subsystem.Code, _TransferToOrderMaster.Details(i).Subsystem) Then
                                        If String.IsNullOrEmpty(detail.ProductCode) OrElse Utilities.StringsEqual(detail.ProductCode, _TransferToOrderMaster.Details(i).ProductCode) Then
                                            Return True
                                        End If
                                    End If
                                End With
                            Next i
                        Next
                    End With
                End If
            End If

            Return result
        End Function

        'CALNENIX-16724-Start cache the SourceDiscount so that its only read once from db and during multiple calls.We can then avoid what appears to be extra logging of SP calls 
        'due to the getter
        Private ReadOnly Property SourceDiscount() As IProductDiscount
            Get
                ' The discount is loaded only when the main line has a ProductDiscountId, using
                ' that ID and the line's organization and organization unit. The first result is
                ' then cached. Later calls return the cached object without querying again, and
                ' return Nothing if no discount was ever loaded.
                If _MainTransferredOrderDetailLine IsNot Nothing AndAlso _MainTransferredOrderDetailLine.ProductDiscountId.Length > 0 Then
                    If _SourceDiscount Is Nothing Then
                        Dim discounts As IProductDiscounts = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "ProductDiscounts"), IProductDiscounts)
                        discounts.Fill(_MainTransferredOrderDetailLine.ProductDiscountId, _MainTransferredOrderDetailLine.OrganizationId, _MainTransferredOrderDetailLine.OrganizationUnitId)
                        _SourceDiscount = discounts(0)
                    End If
                End If
                Return _SourceDiscount
            End Get
        End Property

        ''' <summary>
        ''' Returns True when the main line has a discount ID and the discount is active, has begun
        ''' on or before the server date, and either has no end date (Date.MinValue) or ends on or
        ''' after that date. For example, a discount that began last month with an end date of
        ''' MinValue counts as open-ended and passes. If the ID exists but no discount loads, result
        ''' stays True.
        ''' </summary>
        Public Function CanCopyDiscount() As Boolean Implements IOrderTransfer.CanCopyDiscount
            Dim result As Boolean = Not String.IsNullOrWhiteSpace(_MainTransferredOrderDetailLine.ProductDiscountId)

            If result AndAlso SourceDiscount IsNot Nothing Then
                result = SourceDiscount.ActiveFlag AndAlso SourceDiscount.EffectiveBeginDate <= [Global].App.ServerDateTime.Date AndAlso _
                    (SourceDiscount.EffectiveEndDate = Date.MinValue OrElse SourceDiscount.EffectiveEndDate >= [Global].App.ServerDateTime.Date)

            End If
            Return result
        End Function

        ''' <summary>
        ''' Checks whichever new line matches the transfer mode, the one in the new order or the one
        ''' in the existing order. A price update is required only when the product allows direct
        ''' price updates and the line has a price item whose price is 0.
        ''' </summary>
        Public Function IsPriceUpdateRequired() As Boolean Implements IOrderTransfer.IsPriceUpdateRequired
            Dim result As Boolean

            If XferToNewOrder Then
                result = _NewOrderLineInNewOrder.Product.DirectPriceUpdateFlag AndAlso _
                        _NewOrderLineInNewOrder.PriceItem IsNot Nothing AndAlso _
                        _NewOrderLineInNewOrder.PriceItem.Price = 0
            Else
                result = _NewOrderLineInExistingOrder.Product.DirectPriceUpdateFlag AndAlso _
                         _NewOrderLineInExistingOrder.PriceItem IsNot Nothing AndAlso _
                         _NewOrderLineInExistingOrder.PriceItem.Price = 0
            End If
            Return result
        End Function

        ''' <summary>
        ''' Only objects in the New_ state are changed. Their market code is cleared and then set
        ''' from the source header or the main transferred line when CopyMarketCodeFlag is set. If
        ''' the assignment raises an invalid market code issue, the method returns at once, so a
        ''' failure on the header skips every line and a failure on a line skips the lines after it.
        ''' </summary>
        Private Sub CopyMarketCode()
            With _TransferToOrderMaster
                If .ObjectState = CALNENIX.Enumerations.BusinessObjectState.New_ Then
                    .MarketCode = String.Empty
                    If CopyMarketCodeFlag Then
                        .MarketCode = _TransferredFromOrderMaster.MarketCode
                        If .ValidationIssues.Contains(InvalidMarketCodeIssue.GetKey(_TransferToOrderMaster)) Then
                            Return
                        End If
                    End If
                End If
            End With

            ' Lines are walked from the last index to the first, so an early return leaves the
            ' lower-indexed lines unchanged.
            For i As Integer = _TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                With _TransferToOrderMaster.Details(i)
                    If .ObjectState = CALNENIX.Enumerations.BusinessObjectState.New_ Then
                        .MarketCode = String.Empty
                        If CopyMarketCodeFlag Then
                            .MarketCode = _MainTransferredOrderDetailLine.MarketCode
                            If .ValidationIssues.Contains(InvalidMarketCodeIssue.GetKey(_TransferToOrderMaster.Details(i))) Then
                                Return
                            End If
                        End If
                    End If
                End With
            Next i

        End Sub

        ''' <summary>
        ''' Unlike CopyMarketCode, every destination line is considered, whatever its state. The
        ''' discount ID is copied only when CopyDiscountFlag is set, the main line has a discount ID
        ''' and the cached discount is manual. SourceDiscount must load whenever the ID is present,
        ''' because ManualFlag is read without a Nothing check. The loop stops at the first line
        ''' whose key appears among the InvalidMarketCodeIssue validation issues.
        ''' </summary>
        Public Sub CopyDiscount() Implements IOrderTransfer.CopyDiscount
            'New order detail lines need to be given the new discount if applicable
            For i As Integer = _TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                With _TransferToOrderMaster.Details(i)
                    If CopyDiscountFlag AndAlso Not String.IsNullOrWhiteSpace(_MainTransferredOrderDetailLine.ProductDiscountId) Then
                        If SourceDiscount.ManualFlag Then
                            .ProductDiscountId = _MainTransferredOrderDetailLine.ProductDiscountId
                            If .ValidationIssues.Contains(InvalidMarketCodeIssue.GetKey(_TransferToOrderMaster.Details(i))) Then
                                Return
                            End If
                        End If
                    End If
                End With
            Next i
        End Sub

        Public ReadOnly Property IsMasterProductTransfer() As Boolean Implements IOrderTransfer.IsMasterProductTransfer
            Get
                ' A master product line counts as the master of its group only when it is its own
                ' related line. Both operands are always evaluated because And does not
                ' short-circuit.
                Return _MainTransferredOrderDetailLine.Product.MasterProductFlag And _MainTransferredOrderDetailLine.OrderLineNumber = _MainTransferredOrderDetailLine.RelatedLineNumber
            End Get
        End Property

        Public ReadOnly Property IsTransferferredProductPackageComponent() As Boolean Implements IOrderTransfer.IsTransferferredProductPackageComponent
            Get
                ' Line type code "PC" marks the transferred line as a package component.
                Return _MainTransferredOrderDetailLine.LineTypeCodeString = "PC"
            End Get
        End Property

        Public ReadOnly Property IsTransferferredProductFixedPackageComponent() As Boolean Implements CALNENIX.API.Core.IOrderTransfer.IsTransferferredProductFixedPackageComponent
            Get
                ' For a package component, the header is the source-order line whose line number
                ' equals the component's related line number and whose product is the component's
                ' package product. The result is True only when that header's product has
                ' selection type FIXED. If no header is found, or the line is not a component, the
                ' result is False.
                Dim detail As IOrderDetail = Nothing
                Dim header As IOrderDetail = Nothing
                If _MainTransferredOrderDetailLine.LineTypeCodeString = "PC" Then
                    For Each detail In _TransferredFromOrderMaster.Details
                        If _MainTransferredOrderDetailLine.RelatedLineNumber = detail.OrderLineNumber And _
                           _MainTransferredOrderDetailLine.PackageProductId = detail.ProductId Then
                            header = detail
                            Exit For
                        End If
                    Next
                    If header IsNot Nothing AndAlso header.Product.PackageSelectionTypeCodeString = "FIXED" Then
                        Return True
                    End If
                End If
                Return False
            End Get
        End Property

        Public Property IsTransformationValid As Boolean Implements IOrderTransfer.IsTransformationValid
            Get
                Return _IsTransformationValid
            End Get
            Set(Value As Boolean)
                _IsTransformationValid = Value
            End Set
        End Property

        Public Property IsTransformationWaitlisted As Boolean Implements IOrderTransfer.IsTransformationWaitlisted
            Get
                Return _IsTransformationWaitlisted
            End Get
            Set(Value As Boolean)
                _IsTransformationWaitlisted = Value
            End Set
        End Property

        Public ReadOnly Property OrderTransferSubProducts() As IOrderTransferSubProducts Implements CALNENIX.API.Core.IOrderTransfer.OrderTransferSubProducts
            Get
                Return _OrderTransferSubProducts
            End Get
        End Property

        'For cross company transfers there may not be associated contracts to the existing contract number.
        'In this case, the original ship master customer may hold the most recent invoice number
        'CALNENIX-3444
        ReadOnly Property OriginalShipMasterCustomerId() As String Implements IOrderTransfer.OriginalShipMasterCustomerId
            Get
                ' Returns an empty string instead of failing when no main transferred line is set.
                If Not Me._MainTransferredOrderDetailLine Is Nothing Then
                    With Me._MainTransferredOrderDetailLine
                        Return .ShipMasterCustomerId
                    End With
                End If
                Return ""
            End Get
        End Property

        ReadOnly Property OriginalShipSubCustomerId() As Integer Implements IOrderTransfer.OriginalShipSubCustomerId
            Get
                ' Returns 0 when no main transferred line is set.
                If Not Me._MainTransferredOrderDetailLine Is Nothing Then
                    With Me._MainTransferredOrderDetailLine
                        Return .ShipSubCustomerId
                    End With
                End If
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Read from the source order header rather than the transferred line, with no Nothing
        ''' check on _TransferredFromOrderMaster.
        ''' </summary>
        ReadOnly Property OriginalBillMasterCustomerId() As String Implements IOrderTransfer.OriginalBillMasterCustomerId
            Get
                Return _TransferredFromOrderMaster.BillMasterCustomerId
            End Get
        End Property

        ReadOnly Property OriginalBillSubCustomerId() As Integer Implements IOrderTransfer.OriginalBillSubCustomerId
            Get
                Return _TransferredFromOrderMaster.BillSubCustomerId
            End Get
        End Property

        ReadOnly Property OriginalOrderNumber() As String Implements IOrderTransfer.OriginalOrderNumber
            Get
                Return _TransferredFromOrderMaster.OrderNumber
            End Get
        End Property

        ''' <summary>
        ''' Unlike the ship-to properties, this has no Nothing check on
        ''' _MainTransferredOrderDetailLine.
        ''' </summary>
        ReadOnly Property OriginalOrderLineNumber() As Integer Implements IOrderTransfer.OriginalOrderLineNumber
            Get
                Return _MainTransferredOrderDetailLine.OrderLineNumber
            End Get
        End Property

        ReadOnly Property OriginalShipToName() As String Implements IOrderTransfer.OriginalShipToName
            Get
                ' Uses the ship customer's label name from the transferred line, or an empty
                ' string when no line is set.
                If Not Me._MainTransferredOrderDetailLine Is Nothing Then
                    With Me._MainTransferredOrderDetailLine
                        Return .ShipCustomer.LabelName
                    End With
                End If
                Return ""
            End Get
        End Property

        ReadOnly Property OriginalBillToName() As String Implements IOrderTransfer.OriginalBillToName
            Get
                ' Takes the bill-to name from the source order header.
                Return _TransferredFromOrderMaster.BillToCustomer.LabelName
            End Get
        End Property

        Property XferToShipMasterCustomerId() As String Implements IOrderTransfer.XferToShipMasterCustomerId
            Get
                Return _XferToShipMasterCustomerId
            End Get
            Set(Value As String)
                _XferToShipMasterCustomerId = Value
            End Set
        End Property

    End Class

End Namespace

' Performs the save stage of an order line transfer, first checking that no EFT receipt is still
' in its waiting period, that no new line needs a price it lacks, and whether dependent required
' or prerequisite lines must be cancelled. It then cancels the transferred lines, adjusts deferred
' transactions, saves the containers in several rounds, and creates transfer, revenue,
' inter-company, write-off and receipt accounting entries. After each save,
' RepopulateTransferToAndFromOrders reloads the source and destination masters and remaps the
' class-level line collections, so later steps work on fresh objects. Blocking conditions add
' validation issues to the main transferred line and return False, so the caller can answer them
' and call again.
Imports CALNENIX.API.Base.BillInfo
Imports CALNENIX.API.Base.CatalogInfo
Imports CALNENIX.API.Base.ConfigInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Base.QueueInfo
Imports CALNENIX.API.Base.ReceiptInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ExceptionManagement
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Global
Imports CALNENIX.API.Infrastructure
Imports CALNENIX.API.Infrastructure.Validation
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace OrderInfo
    Partial Public Class OrderTransfer
        Implements IOrderTransfer, System.ComponentModel.INotifyPropertyChanged
#Region "Class Private Attributes"

#End Region

        ''' <summary>
        ''' Returns True only when every check passes and all saves have run. oOrderMaster may be
        ''' Nothing, which skips the certification check.
        ''' </summary>
        Private Function SaveOrder(oOrderMaster As IBusinessObject) As Boolean
            Dim cancelOrderDetails As Boolean = False
            Dim transferredOrderLine As IOrderDetail = Nothing
            ' Captured before any reload. Later reloads replace _TransferredFromOrderMaster, but
            ' this local keeps the collection obtained here, which receives the transfer, revenue
            ' and inter-company entries and is saved on its own further down.
            Dim transferredFromTransactions As IARTransactions = _TransferredFromOrderMaster.Transactions
            Dim hasInvalidPrice As Boolean = False
            Dim validateCertifiedProduct As Boolean = False
            Dim skipChkForDirectPriceUpdate As Boolean

            For Each detailLine As IOrderDetail In _OriginalOrderLines
                Dim ARReceipts As IARReceipts = Me.GetReceiptsForTransfer(detailLine)
                For Each ARReceipt As IARReceipt In ARReceipts
                    ' The window ends at the receipt's added date plus the organization unit's
                    ' EFT681ResultWaitDays. For example, a receipt added on day 10 with 5 wait
                    ' days blocks until day 15, and a server date of day 13 is inside the window.
                    Dim appPendingRefundEndDate As DateTime = ARReceipt.AddedOn.Date.AddDays(
                        CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(ARReceipt.OrganizationId, ARReceipt.OrganizationUnitId) _
                        .EFT681ResultWaitDays)
                    validateCertifiedProduct = (ARReceipt.Application = "EFT680" AndAlso (App.ServerDateTime.Date < appPendingRefundEndDate))

                    ' Assert runs for every receipt with the current flag. When it is True, the
                    ' jump then leaves both loops, so later receipts are not examined.
                    EFTReceiptIssue.Assert(validateCertifiedProduct, detailLine, "transfer", "transferred", ARReceipt.AddedOn.Date, appPendingRefundEndDate)
                    If validateCertifiedProduct Then GoTo ReturnFalse
                Next
            Next

            ' For a transfer within the same order, the collection is cut back toward the source
            ' master by dropping the entry at index 1. That is where
            ' RepopulateTransferToAndFromOrders appends the destination master.
            If Not XferToNewOrder And _TransferredFromOrderMasters.Count > 1 Then _TransferredFromOrderMasters.RemoveAt(1)

            ' Only lines in Add state, meaning lines created by this transfer, are checked.
            ' CheckDirectPriceUpdates returns True when a price update is required but the new
            ' price is still 0. Such a line may have its status reset by OverrideLineStatus unless
            ' it is already "A".
            For i As Integer = 0 To _TransferToOrderMaster.Details.Count - 1
                If _TransferToOrderMaster.Details(i).ObjectState = BusinessObjectState.Add Then
                    skipChkForDirectPriceUpdate = CheckDirectPriceUpdates(_TransferToOrderMaster.Details(i))
                    If skipChkForDirectPriceUpdate Then
                        If Not String.Equals(_TransferToOrderMaster.Details(i).LineStatusCodeString, "A") Then
                            OverrideLineStatus(_TransferToOrderMaster.Details(i))
                        End If
                    End If
                    ' Flagged only if the main line does not already carry an InvalidPriceIssue.
                    ' With an existing issue, the loop moves on, so a line that was already
                    ' reported does not block a second time.
                    hasInvalidPrice = (skipChkForDirectPriceUpdate AndAlso Not _MainTransferredOrderDetailLine.ValidationIssues.Contains(InvalidPriceIssue.GetKey(_MainTransferredOrderDetailLine)))
                    If hasInvalidPrice Then Exit For
                End If
            Next

            InvalidPriceIssue.Assert(hasInvalidPrice, _MainTransferredOrderDetailLine)

            ' Leaves before any change or save has been made.
            If hasInvalidPrice Then GoTo ReturnFalse

            ' The issue is added only once, keyed on the main line. On later calls the stored
            ' issue and its response are read back instead of a new one being created.
            If CheckCancellationofRelatedOrderLines() Then
                Dim xferProdREQOrPREREQIssue As OrderTransferIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine,
                                             "TransferredProductWasREQDorPreReq")
                Dim xferProdREQOrPREREQKey As String = OrderTransferIssue.GetKey(_MainTransferredOrderDetailLine,
                                                                                 "TransferredProductWasREQDorPreReq")

                If _MainTransferredOrderDetailLine.ValidationIssues.Contains(xferProdREQOrPREREQKey) = False Then

                    xferProdREQOrPREREQIssue.CancelOrdersForWhichXferredProdREQDorPREREQ = True
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(xferProdREQOrPREREQIssue)
                End If
                ' Only a Yes answer cancels the dependent lines; any other answer aborts the
                ' transfer. An unanswered issue also stops the transfer until it is answered.
                If _MainTransferredOrderDetailLine.ValidationIssues(xferProdREQOrPREREQKey).Responded AndAlso
                    _MainTransferredOrderDetailLine.ValidationIssues(xferProdREQOrPREREQKey) _
                        .Response.StandardResponseValue = StandardResponseEnum.Yes Then

                    cancelOrderDetails = True
                Else
                    Return False
                End If
            End If
            If cancelOrderDetails = True Then
                If _OrderLinesForWhichTransferredIsRequired IsNot Nothing Then
                    For i As Integer = 0 To _OrderLinesForWhichTransferredIsRequired.Count - 1
                        CancellOrderLinesRequired(_OrderLinesForWhichTransferredIsRequired(i))
                    Next
                End If
                If _OrderLinesForWhichTransferredWasPreReq IsNot Nothing Then
                    For i As Integer = 0 To _OrderLinesForWhichTransferredWasPreReq.Count - 1
                        Dim sep() As String = _OrderLinesForWhichTransferredWasPreReq(i).Split("-"c)
                        CancellOrderLinesPreReq(sep(0), Convert.ToInt16(sep(1)))
                    Next
                End If
            End If


            ' ********************************************************************
            'Do the transfer here
            ' ********************************************************************

            UpdateComponentsInfoAfterTransfer()

            ' Issues that were raised and answered above are cleared, so they do not reappear on
            ' the line once the transfer proceeds.
            If _MainTransferredOrderDetailLine.ValidationIssues.Count > 0 Then
                _MainTransferredOrderDetailLine.ValidationIssues.RemoveAll()
            End If

            ' Collects the destination lines created by the transfer. This must happen before the
            ' first reload, which maps these lines by OrderLineNumber to the reloaded objects.
            _NewOrderlines = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
            If _TransferToOrderMaster IsNot Nothing Then
                For i As Integer = 0 To _TransferToOrderMaster.Details.Count - 1
                    If _TransferToOrderMaster.Details(i).ObjectState = BusinessObjectState.Add Then
                        _NewOrderlines.Add(_TransferToOrderMaster.Details(i))
                    End If
                Next
            End If

            ' Index 1 holds the destination master when it is a different order. Its read-only
            ' flags are cleared first so that the advertising agency and contract can be blanked.
            ' The contract is set to 0 and then explicitly nulled.
            If _TransferredFromOrderMasters.Count > 1 Then
                _TransferredFromOrderMasters(1).[ReadOnly]("AdvertisingAgencyMasterCustomerId") = False
                _TransferredFromOrderMasters(1).AdvertisingAgencyMasterCustomerId = Nothing
                _TransferredFromOrderMasters(1).[ReadOnly]("AdvertisingContractId") = False
                _TransferredFromOrderMasters(1).AdvertisingContractId = 0
                _TransferredFromOrderMasters(1).SetNull("AdvertisingContractId")
            End If

            'Set main order line to X
            CancelTransferredLines()

            ' Deferred adjustments are recalculated on the source lines before the first save so
            ' that they are stored with it.
            For i As Integer = 0 To _OriginalOrderLines.Count - 1
                UpdateDeferredTransaction(_OriginalOrderLines(i))
            Next

            CopyAssosiates()

            ' A failed certification check returns before anything is saved. The issues it leaves
            ' on the line must be answered first.
            If Not oOrderMaster Is Nothing Then
                If CheckCertification(oOrderMaster) = False Then
                    Return False
                End If

            End If

            ' Stored before the first save so that the value is already in place for every save
            ' that follows.
            [Global].GlobalPlaceholder.Store("PaymentApplication", "ORD001J")

            ' A failed save records the issue once on the main line. Either branch returns False,
            ' so no accounting step runs against an unsaved source order.
            If _TransferredFromOrderMaster.Container.Save = False Then
                Dim transferOrderMasterNotSavedIssue As OrderTransferIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, "TranserredOrderMasterNotSaved")
                Dim mstrNotSavedIssueKey As String = OrderTransferIssue.GetKey(_MainTransferredOrderDetailLine, "TranserredOrderMasterNotSaved")
                If _MainTransferredOrderDetailLine.ValidationIssues.Contains(mstrNotSavedIssueKey) = False Then
                    transferOrderMasterNotSavedIssue.IsTransferredOrderSaved = False
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(transferOrderMasterNotSavedIssue)
                    Return False
                Else
                    Return False
                End If
            End If

            ' Each save is followed by a reload, so that the objects used by the next step reflect
            ' what was stored.
            RepopulateTransferToAndFromOrders()
            '****Accounting
            Dim writeoffRlsdTxnList As List(Of IARTransaction) = ProrateWriteOffTxns()
            ' Records that a save has happened and a reload is owed. It is cleared after each
            ' reload so the next group of saves can set it again.
            Dim transferFromOrMasterSaved As Boolean = False
            ' Pending changes in either container trigger a save of the transferred-from container
            ' here.
            If _TransferredFromOrderMaster.Container.Dataset.HasChanges OrElse
            _TransferToOrderMaster.Container.Dataset.HasChanges Then
                _TransferredFromOrderMaster.Container.Save()
                transferFromOrMasterSaved = True
                RepopulateTransferToAndFromOrders()
            End If

            ' Every released write-off gets a reversing entry in the source order's base currency
            ' and invoice precision. These entries are saved and reloaded at once.
            If writeoffRlsdTxnList IsNot Nothing Then
                For Each rlsdWrtoffTxn As IARTransaction In writeoffRlsdTxnList
                    CreateReverseWriteoff(rlsdWrtoffTxn,
                                     _TransferredFromOrderMaster.BaseCurrency,
                                     _TransferredFromOrderMaster.InvoiceCurrencyPrecision,
                                     _TransferredFromOrderMaster.Transactions)
                Next

                _TransferredFromOrderMaster.Container.Save()
                transferFromOrMasterSaved = True
                RepopulateTransferToAndFromOrders()
            End If

            If _HotelReservationMasters IsNot Nothing Then
                _HotelReservationMasters.Save()
            End If

            ' A transfer transaction is created only for a partial service fraction, and only when
            ' prorating is on or the line is cancelled ("C"). The IsTransferTXNAlreadyCreated
            ' guard prevents duplicates when this method runs again.
            For Each detailLine As IOrderDetail In _OriginalOrderLines
                If FractionOfService < 1 Then
                    If ProrateOriginalOrder OrElse
                       StringsEqual(detailLine.LineStatusCodeString, "C") Then

                        If Not IsTransferTXNAlreadyCreated(detailLine) Then
                            CreateTransferTXN(detailLine, "Transfer", transferredFromTransactions)
                        End If
                    End If
                End If
                'Revenue dist is only created for membership and subscription lines
                If _MainTransferredOrderDetailLine.Subsystem = "MBR" OrElse _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                    CreateRevenueDistForLine(detailLine, transferredFromTransactions)
                End If
                CreateInterCompanyTransactions(detailLine, transferredFromTransactions)
            Next

            ' Saves the collection captured at the start, which holds the entries created in the
            ' loop above.
            If transferredFromTransactions.Dataset.HasChanges Then
                transferredFromTransactions.Save()
                transferFromOrMasterSaved = True
            End If

            If transferFromOrMasterSaved Then
                RepopulateTransferToAndFromOrders()
                transferFromOrMasterSaved = False
            End If


            ' Receipts move only for a partial transfer. A FractionOfService of 0.5 transfers
            ' receipts, while a value of 1 skips this step.
            If FractionOfService < 1 Then
                CreateReceiptTransfer()
            End If

            ' Final round: each container with remaining changes is saved, then one reload follows
            ' if any save ran.
            If _TransferredFromOrderMaster.Container.Dataset.HasChanges Then
                _TransferredFromOrderMaster.Container.Save()
                transferFromOrMasterSaved = True
            End If

            If _TransferToOrderMaster IsNot Nothing AndAlso _TransferToOrderMaster.Container.Dataset.HasChanges Then
                _TransferToOrderMaster.Container.Save()
                transferFromOrMasterSaved = True
            End If

            If transferFromOrMasterSaved Then
                RepopulateTransferToAndFromOrders()
                transferFromOrMasterSaved = False
            End If


            ' Renewal checks run only after everything is saved, and only for membership and
            ' subscription transfers.
            If _MainTransferredOrderDetailLine.Subsystem = "MBR" Or _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                CheckForTransferredLineRenewals()
            End If
            Return True

' Reached only from the EFT and invalid-price checks, both of which occur before any save.
ReturnFalse:
            Return False
        End Function


        ''' <summary>
        ''' Checks every detail without stopping at the first failure, so that each line gets its
        ''' own issue evaluated. Returns False if any detail fails.
        ''' </summary>
        Private Function CheckCertification(ByVal ob As IBusinessObject) As Boolean
            Dim rc As Boolean = True

            Dim oOrdMaster As IOrderMaster
            Dim oDetail As IOrderDetail

            oOrdMaster = CType(ob, IOrderMaster)
            For Each oDetail In oOrdMaster.Details
                Dim bOK As Boolean = CheckCertificationExpiration(oDetail)
                If bOK = False Then
                    rc = False
                End If
            Next

            Return rc
        End Function

        ''' <summary>
        ''' Acts only on the detail whose line number matches the main transferred line, and only
        ''' for the MBR subsystem. Any other detail returns True. It looks for completed
        ''' certifications that either have no expiration date or expire after the line's cycle end
        ''' date.
        ''' </summary>
        Private Function CheckCertificationExpiration(ByVal oDetail As IOrderDetail) As Boolean
            Dim issueRemoved As Boolean
            Dim bRenewalInfo As Boolean

            Dim rc As Boolean = True
            Dim certIssue As CertificationExpirationIssue = Nothing

            If StringsEqual(_MainTransferredOrderDetailLine.Subsystem, "MBR") AndAlso _MainTransferredOrderDetailLine.OrderLineNumber = oDetail.OrderLineNumber Then
                For Each oCert As Base.CertificationInfo.CertificationCustomerCertification In _MainTransferredOrderDetailLine.ShipCustomer.Certifications
                    If StringsEqual(oCert.CertificationStatusCodeString, "COMPLETED") AndAlso (oCert.CertificationExpirationDate = Date.MinValue OrElse
                            _MainTransferredOrderDetailLine.CycleEndDate < oCert.CertificationExpirationDate) Then
                        For Each oReq As Base.CertificationInfo.CertificationCustomerRequirement In oCert.Requirements
                            For Each oDet As Base.CertificationInfo.CertificationCustomerRequirementDetail In oReq.Details
                                ' The requirement detail must be a product requirement met by
                                ' purchase that points at this exact order and line. The line
                                ' numbers are compared as strings.
                                If StringsEqual(oDet.CRTRequirementDetailInfo.RequirementTypeCodeString.ToUpper, "PRODUCT") AndAlso
                                    StringsEqual(oDet.CRTRequirementDetailInfo.RequirementMetCodeString.ToUpper, "PURCHASE") AndAlso
                                    StringsEqual(oDet.OrderNumber, _MainTransferredOrderDetailLine.OrderNumber) AndAlso
                                    StringsEqual(CStr(oDet.OrderLineNumber), CStr(_MainTransferredOrderDetailLine.OrderLineNumber)) Then
                                    ' issueRemoved is True when no certification issue is present
                                    ' yet. It is re-evaluated for each matching requirement, so
                                    ' the last match decides it.
                                    issueRemoved = Not (oDetail.ValidationIssues.Contains(CertificationExpirationIssue.GetKey(oDetail)))
                                    bRenewalInfo = (bRenewalInfo OrElse (oCert.RenewalInfo IsNot Nothing))
                                    certIssue = CType(oDetail.ValidationIssues(CertificationExpirationIssue.GetKey(oDetail)), CertificationExpirationIssue)
                                    ' A responded issue applies its answer: a new expiration date
                                    ' unless it is MinValue, and cancellation of the pending
                                    ' recertification when one exists.
                                    If certIssue IsNot Nothing AndAlso
                                                    certIssue.IssueResponded Then
                                        If certIssue.ChangeExpirationDate AndAlso
                                                        certIssue.NewCertificationExpirationDate <> Date.MinValue Then
                                            oCert.CertificationExpirationDate = certIssue.NewCertificationExpirationDate
                                        End If
                                        If oCert.RenewalInfo IsNot Nothing AndAlso certIssue.CancelRecertification Then
                                            oCert.RenewalInfo.CertificationStatusCode.Code = "CANCELLED"
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
                ' Negated out, the condition is issueRemoved OrElse (the issue exists and is
                ' unanswered). No existing issue gives True; an answered issue gives False. When
                ' no requirement matched, issueRemoved stays False and certIssue stays Nothing,
                ' giving False.
                CertificationExpirationIssue.Assert(Not (Not issueRemoved AndAlso (certIssue Is Nothing OrElse certIssue.IssueResponded)),
                                                    oDetail,
                                                    _MainTransferredOrderDetailLine.CycleEndDate,
                                                    bRenewalInfo,
                                                    _MainTransferredOrderDetailLine.FulfillStatusCodeString)
                ' Any certification issue left on the detail after the Assert fails the check.
                If oDetail.ValidationIssues.Contains(CertificationExpirationIssue.GetKey(oDetail)) Then rc = False
            End If

            Return CBool(rc)

        End Function

        Private Function CheckDirectPriceUpdates(oDetail As IOrderDetail) As Boolean

            Dim invalidPrice As Boolean
            If oDetail.TransferFromOrder = _MainTransferredOrderDetailLine.OrderNumber AndAlso oDetail.TransferFromOrderLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber Then
                invalidPrice = IsPriceUpdateRequired() AndAlso UpdatedNewLinePrice = 0
            Else
                For Each xferProd As IOrderTransferSubProduct In Me.OrderTransferSubProducts
                    If xferProd.TransferredFromOrderLineNumber = oDetail.TransferFromOrderLineNumber Then
                        invalidPrice = xferProd.IsPriceUpdateRequired AndAlso xferProd.UpdatedNewLinePrice = 0
                        If invalidPrice Then Exit For
                    End If
                Next
            End If
            Return invalidPrice
        End Function

        ''' <summary>
        ''' Applies only when the order status is "A", the line type is not "IC" and the line status
        ''' is not "PK". The first matching branch decides the status. If the zero-price branch
        ''' matches but the parent is "P", the status stays blank and the later branches are not
        ''' tried.
        ''' </summary>
        Private Sub OverrideLineStatus(oDetail As IOrderDetail)

            Dim newLineStatus As String = ""
            If StringsEqual(oDetail.OrderMaster.OrderStatusCodeString, "A") AndAlso Not StringsEqual(oDetail.LineTypeCodeString, "IC") AndAlso Not StringsEqual(oDetail.LineStatusCodeString, "PK") Then
                If oDetail.Product.ZeroPriceFlag OrElse IsStandingOrderProductWithComponentPricing(oDetail) Then
                    If oDetail.LineLevel <= 1 OrElse oDetail.ParentDetail.LineStatusCodeString <> "P" Then
                        newLineStatus = "A"
                    End If

                ElseIf Not oDetail.Product.DirectPriceUpdateFlag AndAlso oDetail.PriceItem.Price = 0 AndAlso Not oDetail.PriceItem.UseScheduleFlag _
                        AndAlso (oDetail.LineLevel <= 1 OrElse oDetail.ParentDetail.LineStatusCodeString <> "P") _
                        AndAlso oDetail.PriceItem.ScheduleId.Length = 0 Then
                    newLineStatus = "A"

                ElseIf StringsEqual(oDetail.RateCodeItem.ShortPayProcCodeString, "REJECT") _
                        OrElse StringsEqual(oDetail.RateCodeItem.ShortPayProcCodeString, "ADJUST") _
                        OrElse (StringsEqual(oDetail.RateCodeItem.ShortPayProcCodeString, "AR") AndAlso oDetail.PaidAmount < oDetail.PriceItem.MinPrice) Then
                    newLineStatus = "P"

                ElseIf oDetail.Product.DirectPriceUpdateFlag AndAlso oDetail.PriceItem.Price = 0 Then
                    newLineStatus = "A"
                End If

                ' A blank value means no branch chose a status, so the line keeps its current one.
                If newLineStatus.Length > 0 Then
                    ' An MTG line in "W" and an INV line in "B" keep their status.
                    If Not StringsEqual(oDetail.Subsystem, "MTG") OrElse Not StringsEqual(oDetail.LineStatusCodeString, "W") Then 'Do not overwrite line status "W" for MTG
                        If Not StringsEqual(oDetail.Subsystem, "INV") OrElse Not StringsEqual(oDetail.LineStatusCodeString, "B") Then 'Do not overwrite line status "B" for INV
                            oDetail.LineStatusCode.Code = newLineStatus
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' True only for product type "S" combined with pricing method "COMP".
        ''' </summary>
        Private Function IsStandingOrderProductWithComponentPricing(oDetail As IOrderDetail) As Boolean

            Dim retVal As Boolean

            If StringsEqual(oDetail.Product.ProductTypeCodeString, "S") AndAlso StringsEqual(oDetail.Product.PricingMethodCodeString, "COMP") Then
                retVal = True
            End If

            Return (retVal)

        End Function

        ''' <summary>
        ''' Recomputes the first type "9" transaction on a line that has payment schedules. MTG
        ''' lines and lines without schedules are left untouched.
        ''' </summary>
        Private Sub UpdateDeferredTransaction(detailLine As IOrderDetail)
            Dim deferredTotal As Decimal = 0D
            Dim postedTotal As Decimal = 0D
            Dim bvAdj As IARTransaction = Nothing
            Dim deferredActualTotal As Decimal = 0D
            Dim postedActualTotal As Decimal = 0D
            Dim paymentScheduleAmt As Decimal
            Dim paymentScheduleActualAmt As Decimal
            Dim nullAdj As Boolean = False

            If detailLine.Subsystem = "MTG" Then Exit Sub

            If detailLine.PaymentSchedules.Count > 0 Then
                For schedule As Integer = 0 To detailLine.PaymentSchedules.Count - 1
                    With detailLine.PaymentSchedules(schedule)
                        ' A schedule counts as billed unless it is pending and due after the
                        ' transfer date. Every schedule counts toward the total.
                        If (.PaymentStatusCodeString.ToUpper <> "PENDING" OrElse .DueDate <= TransferDate) Then
                            paymentScheduleAmt = paymentScheduleAmt + .DueAmount
                            paymentScheduleActualAmt = paymentScheduleActualAmt + .ActualDueAmount
                        End If
                        deferredTotal = deferredTotal + .DueAmount
                        deferredActualTotal = deferredActualTotal + .ActualDueAmount
                    End With
                Next
                For Each postedTxn As IARTransaction In detailLine.OrderTransactions
                    If postedTxn.TransactionTypeCodeString = "1" Or
                       postedTxn.TransactionTypeCodeString = "2" Or
                       postedTxn.TransactionTypeCodeString = "3" Or
                       postedTxn.TransactionTypeCodeString = "5" Then
                        ' Posted base and actual amounts are negated before summing, so a base
                        ' amount of -150 adds 150.
                        postedTotal = postedTotal + (postedTxn.BaseAmount * -1)
                        postedActualTotal = postedActualTotal + (postedTxn.ActualAmount * -1)
                    End If
                Next
                ' The larger of the billed schedule amount and the posted amount is subtracted.
                ' With schedules of 100, 100 and 100, one pending after the transfer date, and 150
                ' posted, the billed amount is 200, so 300 - 200 = 100.
                If (paymentScheduleAmt > postedTotal) Then
                    deferredTotal = deferredTotal - paymentScheduleAmt
                    deferredActualTotal = deferredActualTotal - paymentScheduleActualAmt
                Else
                    deferredTotal = deferredTotal - postedTotal
                    deferredActualTotal = deferredActualTotal - postedActualTotal
                End If

                ' The remainder is negated, so 100 becomes -100 and the adjustment is kept. Zero
                ' or any positive result removes the adjustment. With 300 posted, the remainder is
                ' 300 - 300 = 0, which removes it.
                deferredTotal = deferredTotal * -1
                deferredActualTotal = deferredActualTotal * -1
                If deferredTotal >= 0 Then nullAdj = True
                bvAdj = detailLine.OrderTransactions.FindObject("TransactionTypeCodeString", "9")
                If bvAdj IsNot Nothing Then
                    bvAdj.BaseAmount = deferredTotal
                    bvAdj.ActualAmount = deferredActualTotal
                    If bvAdj.BaseAmount = 0 Or nullAdj Then
                        detailLine.OrderTransactions.Remove(bvAdj)
                        nullAdj = True
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Reloads the source master by its order number, then locates the destination master. For
        ''' a new order, the destination comes from TransferToOrder on the reloaded copy of the
        ''' transferred line. Otherwise the destination is the same object as the source.
        ''' </summary>
        Private Sub RepopulateTransferToAndFromOrders()
            Dim detailLine As IOrderDetail = Nothing
            Dim transferedFromOrderLine As IOrderDetail
            Dim newTransferredFromOrderLines As IOrderDetails
            Dim transferToOrderMasters As IOrderMasters = Nothing
            Dim newTransferedToOrderLines As IOrderDetails


            ' Returns without reloading while the source collection still holds validation issues,
            ' so that those issues are not lost.
            If _TransferredFromOrderMasters IsNot Nothing AndAlso _TransferredFromOrderMasters.ValidationIssues.Count > 0 Then Exit Sub

            newTransferredFromOrderLines = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
            newTransferedToOrderLines = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)

            ' The collection is rebuilt from scratch. Any entries added earlier are dropped, and
            ' the destination is re-appended at the end when it is a different order.
            _TransferredFromOrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
            _TransferredFromOrderMasters.Filter.Add("OrderNumber", _OrderNumberFromWhichTransferred)
            _TransferredFromOrderMasters.Fill()
            _TransferredFromOrderMaster = _TransferredFromOrderMasters(0)

            If XferToNewOrder Then
                transferToOrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                transferedFromOrderLine = _TransferredFromOrderMaster.Details _
                                                 .FindObject("OrderLineNumber", _OrderLineToBeTransferred)

                transferToOrderMasters.Filter.Add("OrderNumber", transferedFromOrderLine.TransferToOrder)
                transferToOrderMasters.Fill()
                _TransferToOrderMaster = transferToOrderMasters(0)
            Else
                _TransferToOrderMaster = _TransferredFromOrderMaster
            End If

            ' Lines are matched by OrderLineNumber on the reloaded masters. A line that is no
            ' longer found drops out of the tracked collection.
            For i As Integer = 0 To _OriginalOrderLines.Count - 1
                detailLine = _TransferredFromOrderMaster.Details.FindObject("OrderLineNumber",
                                                                            _OriginalOrderLines(i).OrderLineNumber)
                If detailLine IsNot Nothing Then
                    newTransferredFromOrderLines.Add(detailLine)
                End If
            Next

            _OriginalOrderLines = newTransferredFromOrderLines


            For i As Integer = 0 To _NewOrderlines.Count - 1
                detailLine = _TransferToOrderMaster.Details.FindObject("OrderLineNumber", _NewOrderlines(i).OrderLineNumber)
                If detailLine IsNot Nothing Then
                    newTransferedToOrderLines.Add(detailLine)
                End If
            Next

            ' For a different destination order, it is appended after the source, which puts it at
            ' index 1, the position that SaveOrder reads and removes.
            If _TransferToOrderMaster.OrderNumber <> _TransferredFromOrderMaster.OrderNumber Then
                _TransferredFromOrderMasters.Add(_TransferToOrderMaster)
            End If
            _NewOrderlines = newTransferedToOrderLines

        End Sub

    End Class

End Namespace

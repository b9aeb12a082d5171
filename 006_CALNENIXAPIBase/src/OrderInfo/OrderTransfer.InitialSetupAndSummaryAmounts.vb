' Prepares one order line's transfer to another order and computes the money on both sides.
' SetInitialOrderTransferProperties resets the transfer choices to match the original line and
' places derived cycle dates on the new main line. InitializeOrderTransferSubProducts fills
' _OriginalOrderLines with the line's descendants, and ComputeInitialSummaryAmounts reads that
' list, so it must be filled first. ComputeInitialSummaryAmounts sets CreditToTransfer and
' _TotalWriteoffAmounts, which ComputeNewOrderSummaryAmounts then converts into the target order's
' totals. CopyAssosiates and RemoveUnwantedComponents adjust the target order's lines directly.
Imports System.Data
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess

Namespace OrderInfo
    Partial Public Class OrderTransfer

#Region "Variables"

        ''' <summary>
        ''' Set in SetInitialOrderTransferProperties from the currency code of the line being
        ''' transferred.
        ''' </summary>
        Private _XferToOrderCurrencyCode As String

#End Region 'Variables End

#Region "Methods"

        ''' <summary>
        ''' Copies the transferred line's membership associates onto the target order line it is
        ''' transferred to. It does nothing when there is no target order, and nothing when the
        ''' source line has no associates.
        ''' </summary>
        Private Sub CopyAssosiates()
            Dim TargetMBRAssosciate As IOrderMembershipAssociate
            With _MainTransferredOrderDetailLine
                If _TransferToOrderMaster Is Nothing Then Return

                For counter As Integer = 0 To _TransferToOrderMaster.Details.Count - 1

                    Dim targetOrderLine As IOrderDetail = _TransferToOrderMaster.Details(counter)

                    ' A target line qualifies only if it is the transfer's destination line, its
                    ' line status is A or P, and its fulfill status is not T.
                    If .TransferToOrder = targetOrderLine.OrderNumber AndAlso
                       .TransferToOrderLineNumber = targetOrderLine.OrderLineNumber AndAlso
                       StringInArr(targetOrderLine.LineStatusCodeString, "A", "P") AndAlso
                       Not StringsEqual(targetOrderLine.FulfillStatusCodeString, "T") AndAlso
                    .MembershipAssociates.Count > 0 Then
                        For i As Integer = 0 To (.MembershipAssociates.Count - 1)
                            ' An associate already present under the same four key fields is
                            ' skipped, so running this again adds no duplicates.
                            If Not IsExistMBRAssociate(.MembershipAssociates(i), targetOrderLine.MembershipAssociates) Then
                                ' The clone skips the order and line numbers, so they are stamped
                                ' here with the target line's values.
                                TargetMBRAssosciate = CType(CloneMBRAssociateInfo(.MembershipAssociates(i), targetOrderLine.MembershipAssociates), IOrderMembershipAssociate)
                                TargetMBRAssosciate.OrderNumber = targetOrderLine.OrderNumber
                                TargetMBRAssosciate.OrderLineNumber = targetOrderLine.OrderLineNumber

                            End If
                        Next
                    End If
                Next

            End With
        End Sub
        ''' <summary>
        ''' Looks for an associate matching the source on order number, line number, master customer
        ''' and sub customer, through the collection's FindAll. A null or empty result gives False.
        ''' </summary>
        Private Function IsExistMBRAssociate(ByVal SourceObject As IOrderMembershipAssociate, ByVal MBRAssociateObjects As IBusinessObjectCollection) As Boolean
            Dim result As Boolean = False
            Dim FoundMembershipAssosciate As IBusinessObject()
            Dim compareFields As New Collections.Specialized.ListDictionary
            compareFields.Add("OrderNumber", SourceObject.OrderNumber)
            compareFields.Add("OrderLineNumber", SourceObject.OrderLineNumber)
            compareFields.Add("MasterCustomerId", SourceObject.MasterCustomerId)
            compareFields.Add("SubCustomerId", SourceObject.SubCustomerId)
            FoundMembershipAssosciate = MBRAssociateObjects.FindAll(compareFields)
            If FoundMembershipAssosciate IsNot Nothing AndAlso FoundMembershipAssosciate.Length > 0 Then
                result = True
            End If

            Return result
        End Function

        ''' <summary>
        ''' AddNew places the new associate in the target collection before any value is copied, so
        ''' it stays there even though the caller only receives the returned object. Names are
        ''' upper-cased before matching, so property name casing does not matter.
        ''' </summary>
        Private Function CloneMBRAssociateInfo(ByVal SourceObject As IBusinessObject, ByVal CopiedMBRAssociatesObject As IBusinessObjectCollection) As IBusinessObject
            Dim TargetMBRAssociatesObject As IBusinessObject = CType(CopiedMBRAssociatesObject.AddNew(), IBusinessObject)
            Dim FieldName As String
            With SourceObject.Schema
                For Each propertyInfo As IPropertyInfo In .ValueProperties

                    FieldName = propertyInfo.Name
                    Select Case FieldName.ToUpper()
                        ' Order and line numbers are left for the caller to set, and the
                        ' changed-by and changed-on fields stay unset on the new record.
                        Case "ORDERNUMBER", "ORDERLINENUMBER"
                            Continue For
                        Case "CHANGEDBY"
                            Continue For
                        Case "CHANGEDON"
                            Continue For
                        Case "ADDEDBY"
                            ' The new record is stamped as added by the source's operator alias,
                            ' on today's server date (time dropped), with a concurrency id of 0.
                            TargetMBRAssociatesObject.SetPropertyValue(CType(propertyInfo, CALNENIX.API.Core.PropertyInfo),
                                                                       SourceObject.AddModOperatorAlias, CALNENIX.Enumerations.ValuePropogationFlags.Initial)
                        Case "ADDEDON"

                            TargetMBRAssociatesObject.SetPropertyValue(CType(propertyInfo, CALNENIX.API.Core.PropertyInfo),
                                                                        App.ServerDateTime.Date, CALNENIX.Enumerations.ValuePropogationFlags.Initial)
                        Case "CONCURRENCYID"

                            TargetMBRAssociatesObject.SetPropertyValue(CType(propertyInfo, CALNENIX.API.Core.PropertyInfo),
                                                                        0, CALNENIX.Enumerations.ValuePropogationFlags.Initial)
                        Case Else
                            TargetMBRAssociatesObject.SetPropertyValue(CType(propertyInfo, CALNENIX.API.Core.PropertyInfo),
                                                                        SourceObject.GetPropertyValue(FieldName), CALNENIX.Enumerations.ValuePropogationFlags.Initial)
                    End Select

                Next
            End With
            Return TargetMBRAssociatesObject

        End Function


        ''' <summary>
        ''' Removes newly added component lines (type IC, object state Added) that should not carry
        ''' over. It walks backwards so that RemoveAt never shifts an index the loop has yet to
        ''' visit.
        ''' </summary>
        Private Sub RemoveUnwantedComponents(ByVal orderMasterToRemoveFrom As OrderMaster)

            For i As Integer = (orderMasterToRemoveFrom.Details.Count - 1) To 0 Step -1

                Dim order As IOrderDetail = orderMasterToRemoveFrom.Details(i)

                Dim itemIsComponent As Boolean = (order.LineTypeCodeString = "IC")

                ' A Date compared with Nothing is compared with its default value, so a line with
                ' no cycle end date never counts as past its end.
                Dim xferDateExceedingCycleInvoiceEndDate As Boolean = (order.CycleEndDate < TransferDate And
                                           order.CycleEndDate <> Nothing)

                ' Rules by subsystem: INV when fulfill status is S or P; MTG, SUB or MBR when the
                ' transfer date is past the cycle end; ADV when fulfill status is A; CRT when it
                ' is not A; XBT when CheckDeleteXBTComponent says so. The plain And and Or
                ' evaluate both sides, so the XBT query runs for every line, whatever its
                ' subsystem.
                Dim isEligibleForRemoval As Boolean =
                    itemIsComponent And
                       (
                        (order.Subsystem = "INV" And (order.FulfillStatusCodeString = "S" Or order.FulfillStatusCodeString = "P")) Or
                        ((order.Subsystem = "MTG" Or order.Subsystem = "SUB" Or order.Subsystem = "MBR") AndAlso xferDateExceedingCycleInvoiceEndDate) Or
                        (order.Subsystem = "ADV" And order.FulfillStatusCodeString = "A") _
                        Or (order.Subsystem = "CRT" And order.FulfillStatusCodeString <> "A") _
                        Or (order.Subsystem = "XBT" And CheckDeleteXBTComponent(order.ProductId))
                    ) And
                    order.ObjectState = BusinessObjectState.Added

                If isEligibleForRemoval Then
                    orderMasterToRemoveFrom.Details.RemoveAt(i)
                End If

            Next
        End Sub

        ''' <summary>
        ''' Returns True when the product has no xbt_product row with END_DATE after the reference
        ''' date, which marks the component for deletion. The reference date is the batch date of
        ''' the org unit's ADJUSTMENT financial batch if one exists, otherwise the order line sales
        ''' date.
        ''' </summary>
        Private Function CheckDeleteXBTComponent(ByVal intProudctID As Integer) As Boolean

            Dim selectRequest As New SelectRequest
            Dim returnValue As DataSet
            ' This server-date default is replaced in both branches below.
            Dim dteBatchDate As Date = App.ServerDateTime.Date

            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso
            [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                dteBatchDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                dteBatchDate = GetOrderLineSalesDate()
            End If

            With selectRequest
                .AddColumn("*")
                .AddTable("xbt_product")
                .AddCondition("product_id =" & intProudctID)
                ' The date is written in invariant format and quoted, so the condition does not
                ' depend on the server's culture.
                .AddCondition("END_DATE > " & QuoteString(InvariantDateFormat(dteBatchDate)))
            End With

            returnValue = ReturnDataTableQuery(selectRequest)

            If returnValue.Tables(0).Rows.Count > 0 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Walks the original order depth first from the given line through RelatedLineNumber. Each
        ''' active child, or each MTG child with status W, goes into _OriginalOrderLines, and the
        ''' walk then continues from that child. A line related to itself is excluded, which stops
        ''' it from recursing into itself.
        ''' </summary>
        Private Sub InitializeOrderTransferSubProducts(ByVal orderLineNo As Integer)

            Dim blnZeroRateItemExists As Boolean
            Dim decTransferredUnitPrice As Decimal

            For i As Integer = 0 To (_TransferredFromOrderMaster.Details.Count - 1)
                Dim OldOrderLine As IOrderDetail = _TransferredFromOrderMaster.Details(i)
                With OldOrderLine

                    If .RelatedLineNumber = orderLineNo _
                    And .OrderLineNumber <> orderLineNo _
                    And (.LineStatusCodeString = "A" Or (.Subsystem = "MTG" And .LineStatusCodeString = "W")) Then

                        _OriginalOrderLines.Add(_TransferredFromOrderMaster.Details(i))

                        ' Component lines are collected above but only non-component MBR, MTG and
                        ' SUB lines become transfer sub-products.
                        If .LineTypeCodeString <> "IC" Then
                            If StringInArr(.Subsystem, "MBR", "MTG", "SUB") Then

                                ' A line counts as zero rate only when its product allows direct
                                ' price updates and its price item exists with price 0. For
                                ' example, a price of 0 gives flag True and unit price 0. A price
                                ' of 25 gives flag False and the line's BaseUnitPrice.
                                blnZeroRateItemExists = (.Product.DirectPriceUpdateFlag AndAlso
                                                  Not _TransferredFromOrderMaster.Details(i).PriceItem Is Nothing AndAlso
                                                  _TransferredFromOrderMaster.Details(i).PriceItem.Price = 0)

                                decTransferredUnitPrice = If(blnZeroRateItemExists, 0D, _TransferredFromOrderMaster.Details(i).BaseUnitPrice)

                                OrderTransferSubProducts.Add(New OrderTransferSubProduct(.ParentProduct, .ProductId, .ProductCode, .ProductDescription,
                                                              .OrderLineNumber, blnZeroRateItemExists, decTransferredUnitPrice))
                            End If
                        End If

                        InitializeOrderTransferSubProducts(_TransferredFromOrderMaster.Details(i).OrderLineNumber)
                    End If

                End With
            Next

        End Sub

        ''' <summary>
        ''' Resets the transfer to go to the same bill-to, ship-to, order and product as the
        ''' original. It then derives the new cycle dates, writes them to the new main line, records
        ''' the original end date or a blocking issue, and copies the currency.
        ''' </summary>
        Private Sub SetInitialOrderTransferProperties()
            Dim objXferIssue As OrderTransferIssue

            XferToNewShipTo = False
            XferToNewBillTo = False
            XferToNewOrder = False
            XferToNewProduct = False

            ResetInitialStart = False

            Me._boolRequiredProductsForXferredtoProductWereAdded = False

            XferToBillMasterCustomerId = OriginalBillMasterCustomerId
            XferToBillSubCustomerId = OriginalBillSubCustomerId
            XferToShipMasterCustomerId = OriginalShipMasterCustomerId
            XferToShipSubCustomerId = OriginalShipSubCustomerId

            'Set NewOrderProduct
            TransferToProductID = TransferredProductID
            TransferToProductCode = TransferredProductCode
            TransferToProductParentProduct = _MainTransferredOrderDetailLine.ParentProduct

            Me._OriginalBeginDateForNewLine = _NewMainTransferToOrderLine.InitialBeginDate


            ProrateNewOrder = True
            ' Proration of the transfer is allowed only when the new line's rate code does not
            ' prorate amounts itself.
            CanProrateTransfer = Not _NewMainTransferToOrderLine.RateCodeItem.ProrateAmountFlag

            NewEndDate = _MainTransferredOrderDetailLine.CycleEndDate

            ' In effect SUB lines begin on the transfer date, MTG lines keep their cycle begin
            ' date, and other subsystems are handled by ProcessCycleBeginDateForNewOrder.
            If _MainTransferredOrderDetailLine.Subsystem <> "MTG" AndAlso
                    _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                NewBeginDate = TransferDate
            ElseIf _MainTransferredOrderDetailLine.Subsystem = "MTG" Then
                NewBeginDate = _MainTransferredOrderDetailLine.CycleBeginDate
            Else
                ProcessCycleBeginDateForNewOrder()
            End If

            Dim saveRateCode As Object
            ' The rate code is cleared and then assigned again while PriceBeginDate is empty, so
            ' the line receives a fresh rate code assignment with no price begin date.
            saveRateCode = _NewMainTransferToOrderLine.RateCodeString
            _NewMainTransferToOrderLine.RateCodeString = ""
            _NewMainTransferToOrderLine.PriceBeginDate = Nothing
            _NewMainTransferToOrderLine.RateCodeString = saveRateCode


            ' The cycle and grace dates are read-only on the line. Each is unlocked, written and
            ' locked again, with PreventRecursion held on throughout.
            _NewMainTransferToOrderLine.PreventRecursion = True
            _NewMainTransferToOrderLine.ReadOnly("CycleBeginDate") = False
            _NewMainTransferToOrderLine.CycleBeginDate = NewBeginDate
            _NewMainTransferToOrderLine.ReadOnly("CycleBeginDate") = True

            _NewMainTransferToOrderLine.ReadOnly("CycleEndDate") = False
            _NewMainTransferToOrderLine.CycleEndDate = NewEndDate
            _NewMainTransferToOrderLine.ReadOnly("CycleEndDate") = True

            _NewMainTransferToOrderLine.ReadOnly("GraceDate") = False
            ' The grace date is the cycle end plus the rate code's GraceUnits in months. For
            ' example, GraceUnits of 3 gives three months after the end date.
            _NewMainTransferToOrderLine.GraceDate = _NewMainTransferToOrderLine.CycleEndDate.AddMonths(_NewMainTransferToOrderLine.RateCodeItem.GraceUnits).ToShortDateString()
            _NewMainTransferToOrderLine.ReadOnly("GraceDate") = True
            _NewMainTransferToOrderLine.PreventRecursion = False

            ' An MTG line with an end date records it as OriginalEndDate. A non-MTG line whose end
            ' date cannot be set gets an OrderCantBeTransferred issue. An MTG line with no end
            ' date gets neither.
            If _MainTransferredOrderDetailLine.Subsystem = "MTG" And _MainTransferredOrderDetailLine.CycleEndDate <> Nothing Then
                OriginalEndDate = _MainTransferredOrderDetailLine.CycleEndDate
            ElseIf _MainTransferredOrderDetailLine.Subsystem <> "MTG" AndAlso Not SetMainTransferredDetailLineCycleEndDate() Then
                objXferIssue = GetOrderTransferIssue("OrderCantBeTransferred")
                objXferIssue.OrderCantBeTransferred = True
                _MainTransferredOrderDetailLine.ValidationIssues.Add(objXferIssue)
            End If

            Me._XferToOrderCurrencyCode = Me._MainTransferredOrderDetailLine.CurrencyCode


            If Container IsNot Nothing Then
                ' A Reset list change makes anything bound to the transfers list reload all of its
                ' rows.
                CType(Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If

        End Sub

        ''' <summary>
        ''' Totals the write-offs of the transferred line and its direct children that are marked
        ''' Modified with a transfer target. It works out recognized service and paid-less-refunded,
        ''' then splits the result into credit to carry over or balance still owed.
        ''' </summary>
        Private Sub ComputeInitialSummaryAmounts(Optional ByVal uponBuildClick As Boolean = False)

            _TotalWriteoffAmounts = 0
            ActualRecognizedService = 0


            For Each item As IOrderDetail In _TransferredFromOrderMaster.Details

                If item.ObjectState = BusinessObjectState.Modified AndAlso
                    item.TransferToOrder.Length > 0 Then

                    If item.RelatedLineNumber = Me._OrderLineToBeTransferred OrElse
                        item.OrderLineNumber = Me._OrderLineToBeTransferred Then
                        _TotalWriteoffAmounts = _TotalWriteoffAmounts + item.WriteOffAmount
                    End If
                End If
            Next

            ' Not binds before And here. On a build click for a non-MTG line, recognized service
            ' is the sum of the collected lines' totals, and OriginalPaidLessRefunded keeps its
            ' earlier value.
            If uponBuildClick And Not _MainTransferredOrderDetailLine.Subsystem = "MTG" Then

                RecognizedService = 0
                For Each item As IOrderDetail In _OriginalOrderLines
                    RecognizedService = RecognizedService + item.ActualTotalAmount
                Next

            Else

                Me.RecognizedService = GetRecognizedServiceAmount()
                ' A negative recognized amount from GetRecognizedServiceAmount is floored at zero.
                If RecognizedService < 0 Then
                    RecognizedService = 0
                End If
                OriginalPaidLessRefunded = GetPaidLessRefundAmount()

            End If


            For Each originalOrderItem As IOrderDetail In _OriginalOrderLines
                Dim conFinItem = New With {.ty = originalOrderItem}

                ' Fully recognized lines count their whole total. Others count the revenue and
                ' tax recognized for the fraction of service.
                If StringsEqual(originalOrderItem.RecognitionStatusCodeString, "C") Then
                    ActualRecognizedService += conFinItem.ty.ActualTotalAmount
                Else
                    ActualRecognizedService += ActualRecognizedRevenue(originalOrderItem) + ActualTaxRecognized(originalOrderItem)

                End If
            Next originalOrderItem


            ' The remaining amount never goes negative. For example, 120 recognized against 80
            ' actual gives 40, while 70 recognized against 80 gives 0.
            If RecognizedService >= ActualRecognizedService Then
                RemainingRecognizedService = RecognizedService - ActualRecognizedService
            Else
                RemainingRecognizedService = 0
            End If

            ' The write-off share is charged by FractionOfService. For example, with paid 500,
            ' recognized 200, fraction 0.5 and write-off 100, the test is 250 <= 500, so the
            ' credit is 250 and the balance 0. With paid 200 instead, the credit is 0 and the
            ' balance is 200 - 200 + 50 = 50.
            If _RecognizedService + FractionOfService * _TotalWriteoffAmounts <= _OriginalPaidLessRefunded Then
                CreditToTransfer = _OriginalPaidLessRefunded - _RecognizedService - FractionOfService * _TotalWriteoffAmounts
                RemainingOrderBalance = 0
            Else
                CreditToTransfer = 0
                RemainingOrderBalance = _RecognizedService - _OriginalPaidLessRefunded + FractionOfService * _TotalWriteoffAmounts
            End If
        End Sub

        ''' <summary>
        ''' Totals the target order's lines whose data rows are still Added, meaning not yet saved.
        ''' It then converts the credit into the target order's currency and derives the new order's
        ''' balance.
        ''' </summary>
        Private Sub ComputeNewOrderSummaryAmounts()
            Dim totalProductAmount As Decimal = 0

            With _TransferToOrderMaster
                For i As Integer = 0 To (.Details.Count - 1)
                    Dim objChkOrderItem As IOrderDetail = .Details(i)
                    If objChkOrderItem.SourceRow.RowState = DataRowState.Added Then
                        totalProductAmount += objChkOrderItem.ActualTotalAmount
                    End If
                Next
            End With

            NewProductTotal = totalProductAmount

            If XferredFromOrderXRate = XferToOrderXRate Then
                CreditTransferred = CreditToTransfer
            Else
                ' The credit is divided by the source rate, multiplied by the target rate and
                ' rounded for the target currency. For example, 100 at rate 2 into rate 3 gives
                ' 150. Equal rates skip both conversion and rounding.
                CreditTransferred = Currency.Round((CreditToTransfer / XferredFromOrderXRate) * XferToOrderXRate, XferToOrderCurrencyCode)
            End If

            ' The target order carries the write-off share the old order did not. For example, a
            ' total of 400, credit 150, fraction 0.5 and write-off 100 give 400 - 150 + 50 = 300.
            NewOrderBalance = NewProductTotal - CreditTransferred + (1 - FractionOfService) * _TotalWriteoffAmounts
        End Sub
#End Region


    End Class
End Namespace

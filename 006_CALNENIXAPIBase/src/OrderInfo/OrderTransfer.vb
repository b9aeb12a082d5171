' Sets up the transfer of one order line, together with its related lines, to a copy that lives in
' the same order under a free line number and, for a top-level line of a master product transfer,
' also in a newly created order. The constructor records the caller's order and line number, then
' InitializeOrderTransfer reloads the source order, captures the main line, its pay frequencies,
' the transfer date and the original type "6" transactions, and then calls CreateTransferToOrders.
' CreateTransferToOrders builds the optional new order and copies lines through
' CopyTransferredDetailLineToOrderMaster and CopyTransferredSubDetailLinesToOrderMaster, which
' link each original line to its copy through the transfer-from and transfer-to fields. After the
' copies exist, InitializeOrderTransfer preserves the new lines and clears their coupon codes.
Imports CALNENIX.API.Core, CALNENIX.API.OrderInfo, CALNENIX.Common, CALNENIX.Configuration.XmlModel, CALNENIX.Configuration, CALNENIX.Resources
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.PromotionInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Collections
Imports CALNENIX.Data
Imports System.ComponentModel

Namespace OrderInfo
  <Serializable()>
  <Bindable(True)>
  <ToolboxItem(False)>
  <ListBindable(True)>
  Partial Public Class OrderTransfer
    Implements IOrderTransfer, INotifyPropertyChanged

#Region "Original Order Information"

#End Region

    ''' <summary>
    ''' Filled by order number in InitializeOrderTransfer; CreateNewOrder also calls AddNew on this
    ''' same collection, so a new order joins the collection that holds the reloaded source order.
    ''' </summary>
    Private _TransferredFromOrderMasters As IOrderMasters
    Private _XferToBillMasterCustomerId As String
    Private _XferToBillSubCustomerId As Integer
    Private _XferToShipMasterCustomerId As String
    Private _XferToShipSubCustomerId As Integer
    Private _XferToNewShipTo As Boolean
    Private _XferToNewBillTo As Boolean
    Private _IsBillToEqualShipTo As Boolean
    Private _XferToNewProduct As Boolean
    Private _XferToNewOrder As Boolean
    Private _ResetInitialStart As Boolean
    Private _TransferToProductCode As String
    Private _TransferToProductName As String
    Private _TransferToProductParentProduct As String
    Private _RecognizedService As Decimal
    Private _OriginalProductTotal As Decimal
    Private _OriginalPaidLessRefunded As Decimal
    Private _CreditToTransfer As Decimal
    Private _CreditTransferred As Decimal
    Private _RemainingOrderBalance As Decimal
    Private _NewOrderBalance As Decimal
    Private _OriginalEndDate As Date
    Private _OriginalTotalPayments As Decimal = 0D
    Private _OriginalOrderPayments As IOrderPaymentSchedules = Nothing
    Private _TransferDate As Date
    Private _NewBeginDate As Date
    Private _NewEndDate As Date
    Private _TransferredLineEndIssue As Long
    Private _TransferToLineStartIssue As Long
    Private _TotalActualRecognizedRevenue As Decimal
    Private _TotalPaidLessRefund As Decimal
    Private _NewProductTotal As Decimal
    Private _TotalActualTaxRecognized As Decimal
    Private _Container As IOrderTransfers
    Private _IsLastIssueFulfillDateLaterThanXferDate As Boolean
    Private _NewOrderlines As IOrderDetails
    Private _OrderTransferSubProducts As IOrderTransferSubProducts
    Private _NewOrderLineInNewOrder As IOrderDetail
    Private _NewOrderLineInExistingOrder As IOrderDetail
    Private _boolRequiredProductsForXferredtoProductWereAdded As Boolean = False
    Private _IsTransformationWaitlisted As Boolean
    Private _IsTransformationValid As Boolean
    Private TaxableAmount As Decimal = 0D
    Private ShippingAmount As Decimal = 0D
    Private _TotalTaxAmountRecognized As Decimal = 0D
    Private _FractionOfService As Decimal = 0D
    Private _DateToCheck As Date = Date.MinValue
    Private _EffectiveDate As Date = Date.MinValue
    Private _UnPostedPaymentExist As Boolean
    Private _ReceiptDetails As ICancellationReceiptDetails
    Private _IsMultipleReceipt As Boolean
    Private _IsMultipleReceiptComputed As Boolean = False
    Private _IsOriginalProductTotalComputed As Boolean = False
    Private _IsFractionOfServiceComputed As Boolean = False
    Private _OrderLinesForWhichTransferredIsRequired As New List(Of Integer)
    Private _OrderLinesForWhichTransferredWasPreReq As System.Collections.Specialized.StringCollection
    Private _OriginalOrderLineEndDateBeforeTransfer As Date
    Private _NewEndDateAfterProductChange As Date = Date.MinValue
    Private _HotelReservationMasters As IHotelReservationMasters

#Region "Date Related Properties"

    ''' <summary>
    ''' Used to keep tract of number of periods for which product is transferred by product code. Usage is to figure out
    ''' product being used for more than two periods or not so as to pro-rate base on new product end date if required
    ''' </summary>
    ''' <value>Period transferred integer.</value>
    Private _TransferredOrderPeriod As Integer = 0

    Private _EndDateChangeDueToRateChange As Boolean = False
#End Region

    ''' <summary>
    ''' Holds every type "6" transaction found on the lines in _OriginalOrderLines when
    ''' InitializeOrderTransfer runs.
    ''' </summary>
    Private _OriginalTransferTransactions As IARTransactions
    Private _OriginalLineCancellations As ICancellations

#Region "Other Common Objects"
    ''' <summary>
    ''' The order handed to the constructor; it supplies BusinessContext and the sale-date override
    ''' flag, while the copying works on the source order reloaded by order number.
    ''' </summary>
    Private _OrderMaster As IOrderMaster
#End Region

#Region "Exchange Rates (BC Style)"

    Private _ExchangeRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate = Nothing

#End Region

    ''' <summary>
    ''' Assigning Nothing to a Date gives Date.MinValue.
    ''' </summary>
    Private _OriginalBeginDateForNewLine As Date = Nothing

    'DS-14872
    Private _TotalWriteoffAmounts As Decimal = 0D

    Private _DefaultProration As String = String.Empty

    Private _XferToOrderCurrencyCodeList As ICodeList

#Region "COPY FROM ORIGINAL ORDER"
    ''' <summary>
    ''' Created on first use; both calls to CopyTransferredSubDetailLinesToOrderMaster append to
    ''' this one list, so it can mix line numbers from the new order and from the existing order.
    ''' </summary>
    Private _CopiedFromOrigianlOrderLines As ArrayList
#End Region

#Region "ProductDiscount info"
    Private _IsProductDiscountAvailableAfterTRansfer As Boolean = True
    Private _SourceDiscount As IProductDiscount
#End Region

#Region "Recognized Service Properties"

#End Region

#Region "Conditional Expand"
#End Region

    ''' <summary>
    ''' The order number and line number must be stored before InitializeOrderTransfer runs, because
    ''' it filters and searches by them.
    ''' </summary>
    Public Sub New(OrderMaster As IOrderMaster, ByVal OrderLineToBeTransferred As Integer)
      _OrderMaster = OrderMaster
      _OrderNumberFromWhichTransferred = OrderMaster.OrderNumber
      _OrderLineToBeTransferred = OrderLineToBeTransferred
      InitializeOrderTransfer()
    End Sub

    ''' <summary>
    ''' Returns the date of the first type "4" transaction on the main line when the order overrides
    ''' transaction dates with the sale date; if the override is off or no such transaction exists,
    ''' it falls back to the server's current date without the time.
    ''' </summary>
    Private Function GetOrderLineSalesDate() As Date
      If _OrderMaster.OverrideTransactionDateWithSaleDate Then
        For Each arTransaction As IARTransaction In _MainTransferredOrderDetailLine.OrderTransactions
          If arTransaction.TransactionTypeCodeString = "4" Then
            Return arTransaction.TransactionDate
          End If
        Next
      End If
      Return [Global].App.ServerDateTime.Date
    End Function

    ''' <summary>
    ''' Steps depend on each other in this order: the reload and main line lookup feed the pay
    ''' frequency map and TransferDate, _OriginalOrderLines must be complete before the transactions
    ''' are gathered and lines copied, and the copies must exist before they are preserved and their
    ''' coupons cleared.
    ''' </summary>
    Private Function InitializeOrderTransfer() As Boolean
      Dim startDate As Date = Date.MinValue
      Dim orderDetail As IOrderDetail = Nothing

      ' The source order is loaded through a filtered OrderMasters collection, and its first
      ' element is taken as the order to transfer from.
      _TransferredFromOrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
      _TransferredFromOrderMasters.Filter.Add("OrderNumber", _OrderNumberFromWhichTransferred)
      _TransferredFromOrderMasters.Fill()
      _TransferredFromOrderMaster = _TransferredFromOrderMasters(0)
      _MainTransferredOrderDetailLine = CType(_TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", _OrderLineToBeTransferred), IOrderDetail)
      _OriginalOrderLineEndDateBeforeTransfer = _MainTransferredOrderDetailLine.CycleEndDate
      _OrderTransferSubProducts = New OrderTransferSubProducts()

      ' Keys are order line numbers, so the Contains check skips a line already recorded, for
      ' example a line matched both as the main line and as a related line.
      If OriginalOrderPayFrequencyCodes Is Nothing Then
        OriginalOrderPayFrequencyCodes = New SortedList
      End If

      For Each detail As IOrderDetail In _TransferredFromOrderMaster.Details
        ' Takes the main line and every line whose RelatedLineNumber points to it, leaving out
        ' "IC" line types.
        If (detail.RelatedLineNumber = _OrderLineToBeTransferred Or detail.OrderLineNumber = _OrderLineToBeTransferred) And Not detail.LineTypeCodeString = "IC" AndAlso Not OriginalOrderPayFrequencyCodes.Contains(detail.OrderLineNumber) Then
          OriginalOrderPayFrequencyCodes.Add(detail.OrderLineNumber, detail.PayFrequencyCode)
        End If
      Next

      TransferToProductID = _MainTransferredOrderDetailLine.ProductId

      ' Outside the SUB subsystem, an open ADJUSTMENT financial batch for the org and org unit
      ' supplies the transfer date; otherwise the sale date is used.
      If _MainTransferredOrderDetailLine.Subsystem <> "SUB" Then
        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
          TransferDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
        Else
          TransferDate = GetOrderLineSalesDate()
        End If
      Else
        ' For subscriptions, TransferDate is set only when a start date is returned and it falls
        ' before the main line's cycle end. Otherwise this code leaves TransferDate unchanged.
        startDate = GetStartDateForTransferToSubscription(0)
        If startDate <> Date.MinValue Then
          If startDate < _MainTransferredOrderDetailLine.CycleEndDate Then
            TransferDate = startDate
          End If
        End If
      End If

      ' The main line is added first; InitializeOrderTransferSubProducts runs next, and the copy
      ' routines later exclude the main line from sub-line copying by its line number.
      _OriginalOrderLines = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
      _OriginalOrderLines.Add(_MainTransferredOrderDetailLine)
      InitializeOrderTransferSubProducts(_OrderLineToBeTransferred)

      _OriginalTransferTransactions = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
      For Each originalLine As IOrderDetail In _OriginalOrderLines
        For Each transaction As IARTransaction In originalLine.OrderTransactions
          If transaction.TransactionTypeCodeString = "6" Then
            _OriginalTransferTransactions.Add(transaction)
          End If
        Next
      Next

      CreateTransferToOrders()
      SetInitialOrderTransferProperties()
      ComputeInitialSummaryAmounts(False)

      ' Only lines in the Added state are preserved in the source order, which means the copies
      ' made just before and not the lines that were already there. Every line of a new order is
      ' preserved, since all of them are copies.
      For Each orderDetail In _TransferredFromOrderMaster.Details
        If orderDetail.ObjectState = BusinessObjectState.Added Then
          _TransferredFromOrderMaster.PreservedOrderDetails.PreserveObject(orderDetail, orderDetail.OrderLineNumber)
        End If
      Next

      If _NewOrderMaster IsNot Nothing Then
        For Each orderDetail In _NewOrderMaster.Details
          _NewOrderMaster.PreservedOrderDetails.PreserveObject(orderDetail, orderDetail.OrderLineNumber)
        Next
      End If

      ' Coupon codes are blanked on the same sets of lines that were preserved, so a copy does not
      ' carry over the original's coupon.
      For Each orderDetail In _TransferredFromOrderMaster.Details
        If orderDetail.ObjectState = BusinessObjectState.Added AndAlso orderDetail.CouponCode.Length > 0 Then
          orderDetail.CouponCode = String.Empty
        End If
      Next

      If _NewOrderMaster IsNot Nothing Then
        For Each orderDetail In _NewOrderMaster.Details
          If orderDetail.CouponCode.Length > 0 Then
            orderDetail.CouponCode = String.Empty
          End If
        Next
      End If
    End Function

    Private ReadOnly Property BusinessContext As BusinessContext
      Get
        Return _OrderMaster.BusinessContext
      End Get
    End Property

    Public Function CreateTransferToOrders() As Boolean
      Dim lineIncrement As Integer
      Dim shipCustomer As ICustomer
      Dim newLineNumber As Integer = _TransferredFromOrderMaster.Details.Count + 1
      lineIncrement = 1

      If _MainTransferredOrderDetailLine.RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber And IsMasterProductTransfer Then
        CreateNewOrder()
        ' The related line argument comes to 1 here, because the branch requires RelatedLineNumber
        ' to equal OrderLineNumber, so the copy becomes its own parent.
        NewOrderLineInNewOrder = CopyTransferredDetailLineToOrderMaster(_NewOrderMaster, _MainTransferredOrderDetailLine, _NewOrderMaster.OrderNumber, 1, 1 - _MainTransferredOrderDetailLine.OrderLineNumber + _MainTransferredOrderDetailLine.RelatedLineNumber)
        CopyTransferredSubDetailLinesToOrderMaster(_NewOrderLineInNewOrder, _NewOrderMaster, True)
      End If

      ' Probes free numbers with a growing step. With 5 lines the probe tries 6, then 7, 9, 12 and
      ' so on until FindObject finds no line with that number.
      While _TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", newLineNumber) IsNot Nothing
        newLineNumber = newLineNumber + lineIncrement
        lineIncrement = lineIncrement + 1
      End While

      ' A top-level line gets a RelatedLineNumber equal to its new number, for example 8 - 3 + 3 =
      ' 8. A child line keeps pointing at its original parent's line number.
      If _MainTransferredOrderDetailLine.RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber Then
        NewOrderLineInExistingOrder = CopyTransferredDetailLineToOrderMaster(_TransferredFromOrderMaster, _MainTransferredOrderDetailLine, _TransferredFromOrderMaster.OrderNumber, newLineNumber, newLineNumber - _MainTransferredOrderDetailLine.OrderLineNumber + _MainTransferredOrderDetailLine.RelatedLineNumber)
      Else
        NewOrderLineInExistingOrder = CopyTransferredDetailLineToOrderMaster(_TransferredFromOrderMaster, _MainTransferredOrderDetailLine, _TransferredFromOrderMaster.OrderNumber, newLineNumber, _MainTransferredOrderDetailLine.RelatedLineNumber)
      End If
      ' Reads the field directly, so the NewOrderLineInExistingOrder assignment above must have
      ' stored the copy there.
      CopyTransferredSubDetailLinesToOrderMaster(_NewOrderLineInExistingOrder, _TransferredFromOrderMaster, True)

      If _NewOrderMaster IsNot Nothing Then
        RemoveUnwantedComponents(CType(_NewOrderMaster, OrderMaster))
      End If
      RemoveUnwantedComponents(CType(_TransferredFromOrderMaster, OrderMaster))

      _NewMainTransferToOrderLine = CType(NewOrderLineInExistingOrder, IOrderDetail)
      ' From here on, the order being transferred to is the source order itself.
      _TransferToOrderMaster = _TransferredFromOrderMaster

      For Each orderDetail As IOrderDetail In _TransferredFromOrderMaster.Details
        If orderDetail.ShipCustomer IsNot Nothing Then
          shipCustomer = orderDetail.ShipCustomer
        End If
      Next
    End Function

    ''' <summary>
    ''' Copies every value property except OrderNumber, and every code property, without
    ''' propagation, so the new order starts as a duplicate of the source under its own number.
    ''' </summary>
    Private Function CreateNewOrder() As Boolean
      _NewOrderMaster = _TransferredFromOrderMasters.AddNew()

      For valueIndex As Integer = 0 To _TransferredFromOrderMaster.Schema.ValueProperties.Count - 1
        With _TransferredFromOrderMaster.Schema
          If Not CALNENIX.Common.Utilities.StringsEqual(.ValueProperties.Item(valueIndex).Name, "OrderNumber") Then
            _NewOrderMaster.SetPropertyValue(CType(.ValueProperties.Item(valueIndex), PropertyInfo), _TransferredFromOrderMaster.GetPropertyValue(.ValueProperties.Item(valueIndex).Name), ValuePropogationFlags.NoPropogation)
          End If
        End With
      Next

      For codeIndex As Integer = 0 To _TransferredFromOrderMaster.Schema.CodeProperties.Count - 1
        With _TransferredFromOrderMaster.Schema
          _NewOrderMaster.SetPropertyValue(CType(.CodeProperties.Item(codeIndex), PropertyInfo), _TransferredFromOrderMaster.GetPropertyValue(.CodeProperties.Item(codeIndex).Name), ValuePropogationFlags.NoPropogation)
        End With
      Next

      ' The status date and the advertising fields are read-only, so each one is unlocked before
      ' it is reset. The advertising fields are also explicitly set to null so they do not inherit
      ' the source's agency or contract.
      _NewOrderMaster.[ReadOnly]("OrderStatusDate") = False
      _NewOrderMaster.OrderStatusDate = [Global].App.ServerDateTime.Date

      _NewOrderMaster.[ReadOnly]("AdvertisingAgencyMasterCustomerId") = False
      _NewOrderMaster.AdvertisingAgencyMasterCustomerId = Nothing
      _NewOrderMaster.SetNull("AdvertisingAgencyMasterCustomerId")

      _NewOrderMaster.[ReadOnly]("AdvertisingContractId") = False
      _NewOrderMaster.AdvertisingContractId = 0
      _NewOrderMaster.SetNull("AdvertisingContractId")

      _NewOrderMaster.AdvertisingAgencySubCustomerId = 0
      _NewOrderMaster.SetNull("AdvertisingAgencySubCustomerId")
    End Function

    ''' <summary>
    ''' Copies the sub-lines of _OriginalOrderLines under the new parent toOrderDetail. It skips the
    ''' main line and, unless includeComponents is set, "IC" lines, then applies the exclusion test.
    ''' Only lines in the MBR, MTG or SUB subsystems are actually copied.
    ''' </summary>
    Private Sub CopyTransferredSubDetailLinesToOrderMaster(ByRef toOrderDetail As IOrderDetail, ByRef toOrderMaster As IOrderMaster, ByVal includeComponents As Boolean)
      Dim alreadyExists As Boolean = False
      Dim lineIncrement As Integer
      ' lineIncrement is not reset between lines, so the probe step keeps growing across the whole
      ' loop. A freshly added copy makes its number taken, which forces the next probe to move on.
      Dim newLineNumber As Integer = toOrderMaster.Details.Count + 1
      lineIncrement = 1

      For lineIndex As Integer = 0 To _OriginalOrderLines.Count - 1
        With _OriginalOrderLines(lineIndex)
          If (includeComponents Or Not .LineTypeCodeString = "IC") And Not .OrderLineNumber = _OrderLineToBeTransferred Then
            ' Excluded lines: INV lines with fulfill status S or P, MTG, SUB and MBR components
            ' that ended before TransferDate, ADV lines with status A, CRT lines with any status
            ' other than A, and XBT lines flagged by CheckDeleteXBTComponent. Because VB's And and
            ' Or do not short-circuit, CheckDeleteXBTComponent is called for every line that
            ' reaches this test.
            If Not ((.Subsystem = "INV" AndAlso (.FulfillStatusCodeString = "S" OrElse .FulfillStatusCodeString = "P")) Or
                    (((.Subsystem = "MTG" Or .Subsystem = "SUB" Or .Subsystem = "MBR") And .LineTypeCodeString = "IC") AndAlso .CycleEndDate < TransferDate) Or
                    (.Subsystem = "ADV" And .FulfillStatusCodeString = "A") Or
                    (.Subsystem = "CRT" And Not .FulfillStatusCodeString = "A") Or
                    (.Subsystem = "XBT" And CheckDeleteXBTComponent(CInt(.ProductId)))) Then

              ' An MBR line is skipped when the target already holds an Added line with the same
              ' product, so one membership product is not copied twice.
              If .Subsystem = "MBR" Then
                For detailIndex As Integer = 0 To toOrderMaster.Details.Count - 1
                  If toOrderMaster.Details(detailIndex).ObjectState = BusinessObjectState.Added And toOrderMaster.Details(detailIndex).ProductId = .ProductId Then
                    alreadyExists = True
                    Exit For
                  End If
                Next
              End If

              If Not alreadyExists Then
                While toOrderMaster.Details.FindObject("OrderLineNumber", newLineNumber) IsNot Nothing
                  newLineNumber = newLineNumber + lineIncrement
                  lineIncrement = lineIncrement + 1
                End While

                If CALNENIX.Common.Utilities.StringInArr(_OriginalOrderLines(lineIndex).Subsystem, New String() {"MBR", "MTG", "SUB"}) Then
                  CopyTransferredDetailLineToOrderMaster(toOrderMaster, _OriginalOrderLines(lineIndex), toOrderMaster.OrderNumber, newLineNumber, toOrderDetail.OrderLineNumber - _MainTransferredOrderDetailLine.OrderLineNumber + .RelatedLineNumber)
                  If _CopiedFromOrigianlOrderLines Is Nothing Then
                    _CopiedFromOrigianlOrderLines = New ArrayList
                  End If
                  _CopiedFromOrigianlOrderLines.Add(newLineNumber)
                End If
              End If
            End If
          End If
        End With
        ' Reset on every iteration so the duplicate check of one MBR line does not carry over to
        ' the next line.
        alreadyExists = False
      Next
    End Sub

    ''' <summary>
    ''' Makes a copy of a line in targetOrderMaster, clearing invoice, renewal and transfer-to data,
    ''' and sets the copy's order, line and related numbers and its link back to the source line.
    ''' The source line is then marked with the copy's order and line number, and the copy is
    ''' returned after it has been added to the target's Details.
    ''' </summary>
    Private Function CopyTransferredDetailLineToOrderMaster(ByRef targetOrderMaster As IOrderMaster, ByVal orderDetailToCopy As IOrderDetail, ByVal orderNumber As String, ByVal orderLineNo As Integer, ByVal relatedLineNo As Integer) As IOrderDetail
      Dim newOrderDetail As IOrderDetail = Nothing
      newOrderDetail = targetOrderMaster.Details.CreateNew()
      CopyDetail(orderDetailToCopy, newOrderDetail)

      ' PreventRecursion stays on while the copy's fields are overwritten and is turned off before
      ' the line is added to Details.
      newOrderDetail.PreventRecursion = True
      newOrderDetail.TransferToOrder = ""
      newOrderDetail.TransferToOrderLineNumber = 0

      With newOrderDetail
        .OrderNumber = orderNumber
        .OrderLineNumber = orderLineNo
        .RelatedLineNumber = relatedLineNo
        .TransferFromOrder = orderDetailToCopy.OrderNumber
        .TransferFromOrderLineNumber = orderDetailToCopy.OrderLineNumber
        .RenewalCreatedFlag = False
        .InvoiceNumber = ""
        .InvoiceDate = Date.MinValue
        .InvoicePostedFlag = False
        .LineStatusDate = [Global].App.ServerDateTime.Date
        .Batch = ""
        ' The copy joins the open ADJUSTMENT batch when one exists; otherwise its batch stays
        ' empty.
        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
          .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
        End If
      End With

      orderDetailToCopy.[ReadOnly]("TransferToOrder") = False
      orderDetailToCopy.TransferToOrder = orderNumber
      orderDetailToCopy.[ReadOnly]("TransferToOrderLineNumber") = False
      orderDetailToCopy.TransferToOrderLineNumber = orderLineNo

      ' MTG copies fold their adjustment into the base total. For example, a total of 100 with an
      ' adjustment of 15 becomes 85 with an adjustment of 0.
      If newOrderDetail.Subsystem = "MTG" Then
        newOrderDetail.BaseTotalAmount -= newOrderDetail.BaseAdjustment
        newOrderDetail.BaseAdjustment = 0D
      End If

      newOrderDetail.PreventRecursion = False
      targetOrderMaster.Details.Add(newOrderDetail)

      ' A donation product copy gets an empty fund-raising child record when it has none.
      If newOrderDetail.Product IsNot Nothing AndAlso newOrderDetail.Product.IsDonationFlag AndAlso newOrderDetail.OrderFundRaisingDetail Is Nothing Then
        CType(newOrderDetail.Children("OrderFundRaisingDetail"), IOrderFundRaisingDetails).AddNew()
      End If

      Return newOrderDetail
    End Function

  End Class

End Namespace

Imports CALNENIX.Common
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports Milerel.DataServices.Common
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.ServiceInfo.CustomerManagementService
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
Partial Public Class OrderReturn
  Implements IReturn, System.ComponentModel.INotifyPropertyChanged

       
#Region " Generated Code "
  Private Function GetCancellationFee(ByVal oDetail As OrderDetail, ByVal psngInvoiced As Decimal) As Decimal
    Dim blnMatchFound As Boolean
    Dim blnSchedMatchFound As Boolean
    Dim sngReturnFee As Decimal
    Dim dtmTransDate As DateTime

    If ([Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId)) Then
      If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
        dtmTransDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
      Else
        dtmTransDate = App.ServerDateTime.Date
      End If
    Else
      dtmTransDate = App.ServerDateTime.Date
    End If
    For Each oCancelFee As API.ProductInfo.IProductCancelFee In oDetail.Product.CancellationFees
      '' RESASTER - 5899 - Cancellation Fee not applied if sub tier is used
      If StringsEqual(oDetail.Subsystem, "ADV") AndAlso oCancelFee.UseScheduleIDFlag = True AndAlso CDbl(oCancelFee.ScheduleId) > 0 Then
        If IsCancelFeeMatchFound(oDetail, oCancelFee, oDetail.CurrencyCode) = False Then
          Continue For
        End If
        sngReturnFee = GetCancellationFeeFromSchedule(oDetail, oCancelFee, dtmTransDate)
        blnSchedMatchFound = True
        Exit For
      Else
        '' RESASTER - 18491 - Handle different return fees based on currency.
        If IsCancelFeeMatchFound(oDetail, oCancelFee, oDetail.CurrencyCode) Then
          If oCancelFee.CancelAmount > 0 Then
            sngReturnFee = oCancelFee.CancelAmount
          ElseIf oCancelFee.CancelPct > 0 Then
            sngReturnFee = (oCancelFee.CancelPct / 100) * psngInvoiced / oDetail.OrderQuantity
          End If
          blnMatchFound = True
          Exit For
        End If
      End If
    Next

    '' match fee with Order line currency with _OrderMaster.BaseCurrency
    '' If no match, use base currency.
    '' Compute return (the xrate of the Order Line will be the ship amount xrate
    If (blnMatchFound = False AndAlso blnSchedMatchFound = False) AndAlso
       InvoiceCurrency <> _OrderMaster.BaseCurrency AndAlso oDetail.Product.CurrencyLockCodeString.Length = 0 Then
      For Each oCancelFee As API.ProductInfo.IProductCancelFee In oDetail.Product.CancellationFees
        If StringsEqual(oDetail.Subsystem, "ADV") AndAlso oCancelFee.UseScheduleIDFlag = True AndAlso CDbl(oCancelFee.ScheduleId) > 0 Then
          If IsCancelFeeMatchFound(oDetail, oCancelFee, _OrderMaster.BaseCurrency) = False Then
            Continue For
          End If
          sngReturnFee = GetCancellationFeeFromSchedule(oDetail, oCancelFee, dtmTransDate)
          '' added for resasterI18N021 - Display fees in Invoice Currency
          sngReturnFee = Currency.Round(sngReturnFee * oDetail.Xrate, InvoiceCurrency)
          Exit For
        Else
          If IsCancelFeeMatchFound(oDetail, oCancelFee, _OrderMaster.BaseCurrency) Then
            If oCancelFee.CancelAmount > 0 Then
              sngReturnFee = Currency.Round(oCancelFee.CancelAmount * oDetail.Xrate, InvoiceCurrency)
            ElseIf oCancelFee.CancelPct > 0 Then
              sngReturnFee = (oCancelFee.CancelPct / 100) * psngInvoiced / oDetail.OrderQuantity
            End If
            Exit For
          End If
        End If
      Next
    End If

    '' RESASTER - 17723 - No fee to find for free products.
    If Currency.Round(sngReturnFee * oDetail.OrderQuantity, InvoiceCurrency) > oDetail.ActualTotalAmount Then
      Return oDetail.ActualTotalAmount
    End If
    Return (Currency.Round(sngReturnFee * oDetail.OrderQuantity, InvoiceCurrency))
  End Function

  Private Function IsCancelFeeMatchFound(ByVal oDetail As OrderDetail, ByVal oCancelFee As API.ProductInfo.IProductCancelFee, ByVal Currency As String) As Boolean
    Dim dtmTransDate As DateTime
    Dim blnMatchFound As Boolean
    If ([Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId)) Then
      If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
        dtmTransDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
      Else
        dtmTransDate = App.ServerDateTime.Date
      End If
    Else
      dtmTransDate = App.ServerDateTime.Date
    End If
    If oDetail.ProductId = oCancelFee.ProductId AndAlso
    StringsEqual(oDetail.RateStructureString, oCancelFee.RateStructure) AndAlso
    StringsEqual(oDetail.RateCodeString, oCancelFee.RateCodeString) AndAlso
    StringsEqual(Currency, oCancelFee.CurrencyCodeString) AndAlso
    dtmTransDate >= oCancelFee.EffectiveBeginDate AndAlso
    (dtmTransDate <= oCancelFee.EffectiveEndDate OrElse oCancelFee.EffectiveEndDate = DateTime.MinValue) Then
      blnMatchFound = True
    End If
    Return (blnMatchFound)
  End Function

  Private Sub AddNewFarTxnDetail(ByRef oNewFarTxnDetails As IARTransactionDetails, ByVal plngFarTxnNo As Long, ByVal psngAmount As Decimal, ByVal pstrFunctionCode As String, ByVal pstrAccount As String, ByVal pstrCompany As String)

    With oNewFarTxnDetails.AddNew
      .BaseAmount = Math.Round(psngAmount, 2)
      .IntercompanyGLTransactionNumber = 0
      .IntercompanyGLXrate = 0
      .ConsolidatedGLTransactionNumber = 0
      .ConsolidatedGLXrate = 0
      .IntercompanyGLCurrency.Code = _Detail.CurrencyCode
      .ConsolidatedGLCurrency.Code = _Detail.CurrencyCode
      .ARTransactionNumber = plngFarTxnNo
      .OrganizationId = _Detail.OrganizationId
      .Account = pstrAccount
      .CompanyNumber = pstrCompany
      .OrderNumber = _Detail.OrderNumber
      .OrderLineNumber = _Detail.OrderLineNumber
      .TransactionFunctionCode = pstrFunctionCode
    End With
  End Sub


  Private Sub AddFarTxn(ByVal oDetail As IOrderDetail, ByVal plngFarTxnNo As Long, ByVal psngAmount As Decimal, ByVal pstrTxnType As String, ByVal pstrComments As String, Optional ByVal plngReceiptNo As Long = 0, Optional ByVal plngVoucherNo As Long = 0)

    ' Add a far transaction row.
    Dim oNewFarTxn As IARTransaction
    Try
      oNewFarTxn = _OrderMaster.Transactions.AddNew
      With oNewFarTxn
        .ARTransactionNumber = plngFarTxnNo
        .OrderNumber = oDetail.OrderNumber
        .OrderLineNumber = oDetail.OrderLineNumber
        .Application = "FAR003a"
        .ProductId = oDetail.ProductId
        .Subsystem = oDetail.Subsystem
        .BillMasterCustomerId = _BillCustomerId
        .BillSubCustomerId = _BillSubCustomerId
        .ShipMasterCustomerId = oDetail.ShipMasterCustomerId
        .ShipSubCustomerId = oDetail.ShipSubCustomerId
        .ActualCurrencyCode = oDetail.CurrencyCode
        .Xrate = oDetail.Xrate
        .XrateDate = oDetail.XrateDate
        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
          .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
        End If
        .TransactionDate = GetTransactionDate()
        .TransactionTypeCode.Code = pstrTxnType
        '' RESASTER - 21591 - Need to set batch first as the batch is being used in the computation of transaction date.
        .ActualAmount = CDec(psngAmount)
        .BaseAmount = Currency.Round(psngAmount / .Xrate, oDetail.CurrencyCode)
        .OrganizationId = oDetail.OrganizationId
        .OrganizationUnitId = oDetail.OrganizationUnitId
        .Comments = pstrComments
        .PostedFlag = True
        .GLTransactionNumber = 0
        .InvoiceNumber = oDetail.InvoiceNumber
        .InvoiceDate = oDetail.InvoiceDate
        If plngReceiptNo <> 0 Then
          .ReceiptNumber = plngReceiptNo
        End If
        If plngVoucherNo <> 0 Then
          .VoucherNumber = plngVoucherNo
        End If
        .ProductReturnAdjustmentFlag = True
      End With
    Catch Error_Detail As Exception
      Throw (Error_Detail)
    Finally
      oNewFarTxn = Nothing
    End Try

  End Sub

  Private Function GetTransactionDate() As DateTime

    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
      If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
        Return [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
      Else
        Return App.ServerDateTime.Date
      End If
    Else
      Return App.ServerDateTime.Date
    End If

  End Function
  Private Sub AddReturnTxnDetails(ByVal oDetail As IOrderDetail, ByVal plngFarTxnNo As Long, ByVal pstrAccount As String, ByVal psngAmount As String, ByVal pstrFunctionCode As String, ByVal pstrCompany As String)
    Dim oNewFarTxnDetails As IARTransactionDetail
    Try
      oNewFarTxnDetails = _ArTransactionDetails.AddNew
      With oNewFarTxnDetails
        .BaseAmount = CDec(psngAmount)
        .IntercompanyGLTransactionNumber = 0
        .IntercompanyGLXrate = 0
        .ConsolidatedGLTransactionNumber = 0
        .ConsolidatedGLXrate = 0
        .IntercompanyGLCurrency.Code = oDetail.CurrencyCode
        .ConsolidatedGLCurrency.Code = oDetail.CurrencyCode
        .ARTransactionNumber = plngFarTxnNo
        .OrganizationId = oDetail.OrganizationId
        .Account = pstrAccount
        .CompanyNumber = pstrCompany
        .OrderNumber = oDetail.OrderNumber
        .OrderLineNumber = oDetail.OrderLineNumber
        .TransactionFunctionCode = pstrFunctionCode
      End With
    Catch Error_Detail As Exception
      Throw (Error_Detail)
    Finally
      oNewFarTxnDetails = Nothing
    End Try

  End Sub

  Private Function GetCompanyForAccount(ByVal pstrAccount As String) As String

    Dim oAccountMasters As IGLAccountMasters
    oAccountMasters = GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters")
    Try
      oAccountMasters.Fill(Container.BusinessContext.OrgId, pstrAccount)
      If oAccountMasters.Count = 0 Then
        Throw New Exception("Error while fetching Company Number for Account")
      Else
        Return oAccountMasters.Item(0).CompanyNumberString
      End If
    Catch ex As Exception
      Throw (ex)
    Finally
      oAccountMasters.Dispose()
    End Try

  End Function

  Private Function HasMultipleCCReceipt() As Boolean
    Dim alKey As New ArrayList
    For Each oCancelReceiptDetail As ICancellationReceiptDetail In ReceiptDetails
      If oCancelReceiptDetail.CreditCardNo.Length > 0 Then 'If CC Receipt
        If Not alKey.Contains(oCancelReceiptDetail.CreditCardNo) Then
          alKey.Add(oCancelReceiptDetail.CreditCardNo)
        End If
      ElseIf Not IsPayPalReceiptExists AndAlso oCancelReceiptDetail.IsPayPalReceipt Then
        IsPayPalReceiptExists = True
      End If
    Next

    If alKey.Count > 1 Then
      'This means Order has Multiple CC receipt
      Return True
    ElseIf alKey.Count = 1 Then
      _IsCCReceiptExists = True
    End If
    Return False
  End Function

  Private Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection

    Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)

  End Function

  Private Function GetCollection(ByVal oType As System.Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection

    Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)

  End Function

  Public ReadOnly Property ReceiptDetails() As ICancellationReceiptDetails Implements IReturn.ReceiptDetails
    Get
      If _ReceiptDetails Is Nothing Then
        _ReceiptDetails = New ReceiptDetails(Me, _OrderMaster, _LineToBeReturned)
        'RESASTER - 21784 Multiple Receipt for multiple Orderlines in case of payments
        If _ReceiptDetails.Count > 1 AndAlso ReceiptTotal > 0 Then
          _IsMultipleReceipt = True
          _ReceiptCountDescription = "Multiple Receipts"

          If HasMultipleCCReceipt() Then
            _CCReceiptCountDescription = "Multiple Credit Card Receipts"
            _IsMultipleCCReceipts = True
          End If
        ElseIf _ReceiptDetails.Count = 1 AndAlso ReceiptTotal > 0 Then
          _IsMultipleReceipt = False
          _IsMultipleCCReceipts = False
          HasMultipleCCReceipt()
          _ReceiptCountDescription = "Single Receipt"
        Else
          _ReceiptCountDescription = "No Receipt"
        End If
      End If
      Return _ReceiptDetails
    End Get
  End Property

  Public Property IsReturnValid() As Boolean Implements IReturn.IsReturnValid
    Get
      Return _IsReturnValid
    End Get
    Set(ByVal Value As Boolean)
      _IsReturnValid = Value
    End Set
  End Property

  Public Property IsReturnable() As Boolean Implements IReturn.IsReturnable
    Get
      Return _IsReturnable
    End Get
    Set(ByVal Value As Boolean)
      _IsReturnable = Value
    End Set
  End Property


  Public Property IsSaved() As Boolean Implements IReturn.IsSaved
    Get
      Return _IsSaved
    End Get
    Set(ByVal Value As Boolean)
      _IsSaved = Value
    End Set
  End Property

  Public Property CashAccount() As String Implements IReturn.CashAccount
    Get
      Return _CashAccount
    End Get
    Set(ByVal Value As String)
      _CashAccount = Value
    End Set
  End Property


  Public Property OriginalWareHouse() As String Implements IReturn.OriginalWareHouse
    Get
      Return _OriginalWareHouse
    End Get
    Set(ByVal Value As String)
      _OriginalWareHouse = Value
    End Set
  End Property

  Public Property OriginalBinLocation() As String Implements IReturn.OriginalBinLocation
    Get
      Return _OriginalBinLocation
    End Get
    Set(ByVal Value As String)
      _OriginalBinLocation = Value
    End Set
  End Property

  Public Property SelectedWareHouse() As String Implements IReturn.SelectedWareHouse
    Get
      Return _SelectedWarehouse
    End Get
    Set(ByVal Value As String)
      If _SelectedWarehouse <> Value Then
        _SelectedWarehouse = Value
        _SelectedBinLocation = GetDefaultBinLocation(_SelectedWarehouse)
        RefreshCollection()
      End If
    End Set
  End Property

  Private Function GetDefaultBinLocation(ByVal WareHouseId As String) As String
    Dim strDefaultBinLocation As String = String.Empty
    If WareHouseId = OriginalWareHouse Then
      strDefaultBinLocation = OriginalBinLocation
    Else
      Dim oWareHouseBin As IProductWarehouseBins
      oWareHouseBin = CType(GetCollection(NamespaceEnum.ProductInfo, "ProductWarehouseBins"), IProductWarehouseBins)
      oWareHouseBin.Filter.Add("WareHouseId", WareHouseId)
      oWareHouseBin.Fill()
      If oWareHouseBin.Count > 0 Then
        strDefaultBinLocation = oWareHouseBin(0).BinLocation
      End If
    End If
    Return strDefaultBinLocation
  End Function

  Public Property SelectedBinLocation() As String Implements IReturn.SelectedBinLocation
    Get
      Return _SelectedBinLocation
    End Get
    Set(ByVal Value As String)
      _SelectedBinLocation = Value
      RefreshCollection()
    End Set
  End Property

  Public Property IsRefundPossible() As Boolean Implements IReturn.IsRefundPossible
    Get
      Return _IsRefundPossible
    End Get
    Set(ByVal Value As Boolean)
      _IsRefundPossible = Value
    End Set
  End Property

  Public Property PayableAccount() As String Implements IReturn.PayableAccount
    Get
      Return _PayableAccount
    End Get
    Set(ByVal Value As String)
      _PayableAccount = Value
    End Set
  End Property

  Public Property IsReturnToInventory() As Boolean Implements IReturn.IsReturnToInventory
    Get
      Return _IsReturnToInventory
    End Get
    Set(ByVal Value As Boolean)
      _IsReturnToInventory = Value
    End Set
  End Property

  Public Property IsReturnToOriginalWarehouse() As Boolean Implements IReturn.IsReturnToOriginalWarehouse
    Get
      Return _IsReturnToOriginalWarehouse
    End Get
    Set(ByVal Value As Boolean)
      _IsReturnToOriginalWarehouse = Value
      If _IsReturnToOriginalWarehouse Then
        SelectedWareHouse = OriginalWareHouse
        SelectedBinLocation = OriginalBinLocation
        RefreshCollection()
      End If
    End Set
  End Property

  Public Property IsPreSettled() As Boolean Implements IReturn.IsPreSettled
    Get
      Return _IsPreSettled
    End Get
    Set(ByVal Value As Boolean)
      _IsPreSettled = Value
    End Set
  End Property

  Public Property IsMultipleReciepts() As Boolean Implements IReturn.IsMultipleReciepts
    Get
      Return _IsMultipleReciepts
    End Get
    Set(ByVal Value As Boolean)
      _IsMultipleReciepts = Value
    End Set
  End Property

  Public Property RefundReference() As String Implements IReturn.RefundReference
    Get
      If _RefundReference Is Nothing Then
        Return ""
      Else
        Return _RefundReference
      End If
    End Get
    Set(ByVal Value As String)
      _RefundReference = Value
    End Set
  End Property

  Public Property OrderNo() As String Implements IReturn.OrderNo
    Get
      If _OrderNo Is Nothing Then
        Return ""
      Else
        Return _OrderNo
      End If
    End Get
    Set(ByVal Value As String)
      _OrderNo = Value
    End Set
  End Property

  Public Property Description() As String Implements IReturn.Description
    Get
      Return _Description
    End Get
    Set(ByVal Value As String)
      _Description = Value
    End Set
  End Property

  Public Property IsCCReceiptExists As Boolean Implements IReturn.IsCCReceiptExists
    Get
      Return _IsCCReceiptExists
    End Get
    Set(value As Boolean)
      _IsCCReceiptExists = value
    End Set
  End Property

  Public Property RemainingProductAmount() As Decimal Implements IReturn.RemainingProductAmount
    Get
      Return _RemainingProductAmount
    End Get
    Set(ByVal Value As Decimal)
      _RemainingProductAmount = Value
    End Set
  End Property

  Public Property OriginalQuantity() As Integer Implements IReturn.OriginalQuantity
    Get
      Return _OriginalQuantity
    End Get
    Set(ByVal Value As Integer)
      _OriginalQuantity = Value
    End Set
  End Property

  Public Property LineToBeReturned() As Integer Implements IReturn.LineToBeReturned
    Get
      Return _LineToBeReturned
    End Get
    Set(ByVal Value As Integer)
      _LineToBeReturned = Value
    End Set
  End Property

  Public Property NewLineTotal() As Decimal Implements IReturn.NewLineTotal
    Get
      Return _NewLineTotal
    End Get
    Set(ByVal Value As Decimal)
      _NewLineTotal = Value
    End Set
  End Property

  Public Property ReceiptTotal() As Decimal Implements IReturn.ReceiptTotal
    Get
      Return _ReceiptTotal
    End Get
    Set(ByVal Value As Decimal)
      _ReceiptTotal = Value
    End Set
  End Property

  Public Property CancellationFees() As Decimal Implements IReturn.CancellationFees
    Get
      Return _CancellationFees
    End Get
    Set(ByVal Value As Decimal)
      If CancellationFees <> Value Then
        _CancellationFees = Value
        IsCancelFeeOverridden = True
        RecomputeValuesAfterChange(_Detail, QuantityReturned)
      End If
    End Set
  End Property

  Public Property ActualRefund() As Decimal Implements IReturn.ActualRefund
    Get
      Return _ActualRefund
    End Get
    Set(ByVal value As Decimal)
      _ActualRefund = value
      ComputeRefundAmountForReceipt() ''RESASTERI18N-571 - Receipt tab - refund
      BalanceAfterRefund = NewOrderAmount - OriginalOrderAmount + TotalBalance + _ActualRefund
    End Set
  End Property

  Public Property ActualAdjustment() As Decimal Implements IReturn.ActualAdjustment
    Get
      Return _ActualAdjustment
    End Get
    Set(ByVal value As Decimal)
      If _ActualAdjustment <> value Then
        _ActualAdjustment = value
        'RESASTERI18N-547 VAT charged was calculated inclusive of Adjustments although these added charge should not be charged with VAT 
        'Moving the calculate tax functionality to Returns Controls instead of here in Order Return
      End If

    End Set
  End Property

  Public Property OriginalActualAdjustment() As Decimal 'RESASTERI18N-547
    Get
      Return _OriginalActualAdjustment
    End Get
    Set(value As Decimal)
      _OriginalActualAdjustment = value
    End Set
  End Property

  Public Property AccountPayable() As Decimal Implements IReturn.AccountPayable
    Get
      Return _AccountPayable
    End Get
    Set(ByVal Value As Decimal)
      _AccountPayable = Value
    End Set
  End Property

  Public Property Invoiced() As Decimal Implements IReturn.Invoiced
    Get
      Return _Invoiced
    End Get
    Set(ByVal Value As Decimal)
      _Invoiced = Value
    End Set
  End Property

  Public Property AccountReceivable() As Decimal Implements IReturn.AccountReceivable
    Get
      Return _AccountReceivable
    End Get
    Set(ByVal Value As Decimal)
      _AccountReceivable = Value
    End Set
  End Property

  Public Property ArAccount() As String Implements IReturn.ArAccount
    Get
      Return _ArAccount
    End Get
    Set(ByVal Value As String)
      _ArAccount = Value
    End Set
  End Property

  Public Property ARCompany() As String Implements IReturn.ARCompany
    Get
      Return _ARCompany
    End Get
    Set(ByVal Value As String)
      _ARCompany = Value
    End Set
  End Property

  Public Property OriginalShipAmount() As Decimal Implements IReturn.OriginalShipAmount
    Get
      Return _OriginalShipAmount
    End Get
    Set(ByVal Value As Decimal)
      _OriginalShipAmount = Value
    End Set
  End Property

  Public Property ShipAmount() As Decimal Implements IReturn.ShipAmount
    Get
      Return _ShipAmount
    End Get
    Set(ByVal Value As Decimal)
      If _ShipAmount <> Value Then
        _ShipAmount = Value
        RecomputeValuesAfterChange(_Detail, QuantityReturned)
      End If
    End Set
  End Property

  Public Property QuantityReturned() As Integer Implements IReturn.QuantityReturned
    Get
      Return _QuantityReturned
    End Get
    Set(ByVal value As Integer)
      If (OriginalQuantity - value) < 0 OrElse value <= 0 Then
        AddQuantityReturnedIssue()
      Else
        _QuantityReturned = value
        If _Detail.ActualTotalAmount = 0 Then
          _Detail.SetReadOnlyPropertyForAmounts(False)
          _Detail.ActualExtendedAmount = _Detail.ActualUnitPrice * _Detail.OrderQuantity - _Detail.ActualUnitDiscount * _Detail.OrderQuantity - _Detail.AgencyUnitDiscount * _Detail.OrderQuantity - _Detail.ActualCouponAmount * _Detail.OrderQuantity
          _Detail.ActualTotalAmount = _Detail.ActualExtendedAmount 'RESASTER-18569
        End If
        RecomputeValuesAfterChange(_Detail, QuantityReturned)
      End If
      If Container IsNot Nothing Then
        CType(Container, OrderReturns).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
      End If
    End Set
  End Property

  Public Property IsCancelFeeOverridden As Boolean Implements IReturn.IsCancelFeeOverridden
    Get
      Return _IsCancelFeeOverridden
    End Get
    Set(value As Boolean)
      _IsCancelFeeOverridden = value
    End Set
  End Property

  Public Property OrderExchangeRate() As Decimal Implements IReturn.OrderExchangeRate
    Get
      Return _OrderExchangeRate
    End Get
    Set(value As Decimal)
      _OrderExchangeRate = value
    End Set
  End Property

  Public Property OrderBalance() As Decimal Implements IReturn.OrderBalance
    Get
      Return _OrderBalance
    End Get
    Set(value As Decimal)
      _OrderBalance = value
    End Set
  End Property

  Public Property OriginalLineDiscountAmount() As Decimal Implements IReturn.OriginalLineDiscountAmount

  Public Property OriginalOrderAmount() As Decimal Implements IReturn.OriginalOrderAmount

  Public Property NewOrderAmount() As Decimal Implements IReturn.NewOrderAmount
    Get
      Return _NewOrderAmount
    End Get
    Set(ByVal value As Decimal)
      _NewOrderAmount = value

      _prvCancellationFee = _Detail.ActualCancellationAmount
      _prvShipAmount = _Detail.ActualShipAmount
      _prvTaxAmount = _Detail.ActualTaxAmount
    End Set
  End Property

  Public Property RecomputeFlag() As Boolean? Implements IReturn.RecomputeFlag

#End Region


End Class

End Namespace

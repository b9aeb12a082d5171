Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceipt classes implement.
  ''' </summary>
  Public Interface IARReceipt
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReceiptNumber() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Batch() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property CurrencyCode() As String
    Property Application() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property ReceiptDate() As Date
    Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
    Property ReceiptStatusDate() As Date
    Property PostedFlag() As Boolean
    Property BaseAmount() As Decimal
    Property ActualAmount() As Decimal
    Property Xrate() As Decimal
    Property XrateDate() As Date
    Property ReceiptReference() As String
    Property POReference() As String
    Property CheckReference() As String
    Property CCReference() As String
    Property CCExpirationDate() As Date
    Property CCName() As String
    Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    Property CCPostalCode() As String
    Property CCCountryCode() As String
    Property CCAuthorization() As String
    Property CCManualAuthFlag() As Boolean
    Property CCRejectReason() As String
    Property CCBatch() As String
    Property CCIssuerNumber() As Integer
    Property CCStartDate() As Date
    Property CCSettlementNumber() As String
    Property CCTransactionId() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CreditCardLevel2Info() As CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info
    ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions
    Property DeferredCCAuthExpDate() As Date
    Property CreditCardFlag() As Boolean
    Property BaseDeferredAmount() As Decimal
    Property ActualDeferredAmount() As Decimal
    Property BaseDepositAmount() As Decimal
    Property ActualDepositAmount() As Decimal
    ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property OrderBalanceAmount() As Decimal
    Property UnappliedAmount() As Decimal
    Property CurrencyCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch
    Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property IsCreditCardReceipt() As Boolean
    ReadOnly Property ReceiptDetails() As CALNENIX.API.Core.IReceiptDetails
    ReadOnly Property IsReceiptEditable() As Boolean
    ReadOnly Property ReceiptOrderlineInfo() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList
    ReadOnly Property ReceiptReversals() As CALNENIX.API.Core.IReceiptReversals
    ReadOnly Property IsReversible() As Boolean
    ReadOnly Property IsChargeBack() As Boolean
    ReadOnly Property IsPreSettled() As Boolean
    ReadOnly Property IsRefundProcessed() As Boolean
    Property XferFromSalesAmt() As Decimal
    Property XferFromThisReceiptAmt() As Decimal
    Property XferFromOtherReceiptsAmt() As Decimal
    Property XferFromOrderBalanceAmt() As Decimal
    Property XferFromAvailForTransferAmt() As Decimal
    Property XferFromTransferAmt() As Decimal
    Property XferFromBalanceAfterXferAmt() As Decimal
    Property XferTransferModeList() As CALNENIX.API.Core.ICodeList
    Property XferOrderNumberList() As CALNENIX.API.Core.ICodeList
    Property XferReceiptNumberList() As CALNENIX.API.Core.ICodeList
    Property XferOrderLineNumberFromList() As CALNENIX.API.Core.ICodeList
    Property XferOrderLineNumberToList() As CALNENIX.API.Core.ICodeList
    Property XferToSalesAmt() As Decimal
    Property XferToReceiptAmt() As Decimal
    Property XferToOrderBalanceAmt() As Decimal
    Property XferToTransferAmt() As Decimal
    Property XferToBalanceAfterTransferAmt() As Decimal
    Property XferOrderNumberFrom() As String
    Property XferOrderLineNumberFrom() As Integer
    Property XferOrderNumberTo() As String
    Property XferOrderLineNumberTo() As Integer
    Property XferPopulateFromOrder() As Boolean
    Property XferPopulateToOrder() As Boolean
    Property XferTransferMode() As String
    Property XferFromShipToName() As String
    Property XferFromBillToName() As String
    Property XferFromProductDesc() As String
    Property XferToProductDesc() As String
    Property XferToBillToName() As String
    Property XferToShipToName() As String
    Property XferToBillMasterCustomerId() As String
    Property XferToBillSubCustomerId() As Integer
    Property XferToShipMasterCustomerId() As String
    Property XferToShipSubCustomerId() As Integer
    Property PaymentAmount() As Decimal
    Property CCReferenceDecrypted() As String
    Property PartialCCAccountNumber() As String
    Property Cvv2Number() As String
    Property CCManualAuthorizationCode() As String
    Property XferToDeferredAmountNotCollected() As Decimal
    ReadOnly Property IsReceiptAlreadyTransferred() As Boolean
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ReadOnly Property BatchDetailInfo() As CALNENIX.API.AccountingInfo.IARBatchDetail
    ReadOnly Property CreditCardReqAnswers() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers
    Property IPAddress() As String
    Property PayorHasCreditCardOfRecord() As Boolean
    Property PayorCanMakeThisCreditCardOfRecord() As Boolean
    Property BankAccountNumber() As String
    Property BankRoutingNumber() As String
    Property CheckTypeCode() As CALNENIX.API.Core.ICode
    Property FederalTaxId() As String
    Property DriversLicenseNumber() As String
    Property DriversLicenseStateCode() As String
    Property BirthDate() As Date
    ReadOnly Property IsEcheckReceipt() As Boolean
    Property XferToOrderCurrencyCode() As String
    Property XferToOrderXrate() As Decimal
    Property XferToOrderXrateDate() As Date
    Property XferFromOrderXrateDate() As Date
    Property XferFromOrderXrate() As Decimal
    Property XferFromOrderCurrencyCode() As String
    Property XferAmountInReceiptCurrency() As Decimal
    Property PersonalIdentifier() As String
    ReadOnly Property PersonalIdentifierList() As CALNENIX.API.Core.ICodeList
    Property OriginalReceiptNumber() As Long
    Property SessionID() As String
    Property CustomerCreditCardProfileId() As Long
    ReadOnly Property ReceiptChargedbackFlag() As Boolean
    Property XferFromDeferredCCAmount() As Decimal
    Property XferFromOtherReceiptsDeferredCCAmt() As Decimal
    Property XferFromDeferredCCAvailForTransferAmt() As Decimal
    Property XferFromDeferredCCTransferAmt() As Decimal
    Property XferToDeferredCCReceiptAmt() As Decimal
    Property XferToDeferredCCTransferAmt() As Decimal
    ReadOnly Property ReceiptTypeDescription() As String
    ReadOnly Property PayorChangeHistory() As CALNENIX.API.OrderInfo.IOrderPayorAudits
    ReadOnly Property CanViewPayorChangeHistory() As Boolean
    Property PreviousAuthorizationId() As Long
    Property PhoneNumber() As String
    Property EmailAddress() As String
    ReadOnly Property VantivCheckTypeList() As CALNENIX.API.Core.ICodeList
    Property CCBillingDescription() As String
    Property CCPhoneBillingDescription() As String
    Property CCURLBillingDescription() As String
    Property CCCityBillingDescription() As String
    ReadOnly Property isPayPalReceipt() As Boolean
    Property PaypalTransactionId() As String
    Property AuthorizationRecyclingEndDate() As Date
    Property PaypalPayorId() As String
    Property PayPalToken() As String
    Property AutoRenewToCCFlag() As Boolean
    Property OrderNumberAndLinesForAutoRenew() As List(Of Tuple(Of String, Integer))
    Property ShowCreditCardActivitiesGroup() As Boolean
    Property ShowAuthorizeCreditCardTask() As Boolean
    Property POSTrackData() As String
    Property POSCapability() As String
    Property POSEntryMode() As String
    Property POSCardholderID() As String
    Property POSTerminalID() As String
    Property POSIsKiosk() As Boolean
    Property AddCCToOrderLine() As Boolean
    Overloads Function AddOrderLineToPayWithReceipt(OrderNumber As String, OrderLineNumber As Integer) As Boolean
    Function CreateReceiptTransferOrderToOrder(FromOrderNumber As String, ToOrderNumber As String) As Boolean
    Function CreateReceiptTransferChangePayor(PayorMasterCustomer As String, PayorSubCustomer As Integer, FromOrderNumber As String, ToOrderNumber As String) As Boolean
    Overloads Function CreateReceiptTransferLineLevel(FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer, Optional Amount As Decimal = 0) As Boolean
    Function ReverseReceiptAndSave(TransactionDate As Date, Comments As String) As String
    Overloads Function CreateReceiptTransferLineLevel(FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer, UseAdjustmentBatch As Boolean, Optional Amount As Decimal = 0) As Boolean
    Overloads Function RetrieveCreditCardOfRecord() As String
    Sub DefaultReceiptTypeIfCreditCardExists()
    Overloads Function ShowOpenOrder(OrderNumber As String) As Boolean
    Function ApplyCash(Amount As Decimal, Optional OrderNumber As String = Nothing, Optional OrderLineNumber As Integer = 0, Optional ProcessOverPayment As Boolean = False) As Decimal
    Overloads Function ShowOpenOrders() As Boolean
    Function ShowOpenOrderByInvoice(InvoiceNumber As String) As Boolean
    Function CreateRapidReceiptForOrder(OrderNumber As String) As Boolean
    Function CreateRapidReceiptForInvoice(InvoiceNumber As String) As Boolean
    Function CreateLineReceiptTransferChangePayor(PayorMasterCustomer As String, PayorSubCustomer As Integer, FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer) As Boolean
    Function CreateReceiptTransferUnappliedReceipt(FromOrderNumber As String, Optional FromOrderLineNumber As Integer = 0) As Boolean
    Overloads Function AuthorizeCreditCard(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean
    Function SaveCreditCardOfRecord() As String
    Overloads Function AuthorizeCreditCardAndSave(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean
    Function PreValidateCreditCardReceipt() As String
    Function IsReversalDateValid(ReversalDate As Date) As Boolean
    Function IsTransferDateValid() As Boolean
    Function ShowOrder(OrderNumber As String) As Boolean
    Function InitializeReceiptDetails() As Boolean
    Overloads Function AuthorizeCreditCard() As Boolean
    Overloads Function AuthorizeCreditCardAndSave() As Boolean
    Function InitializeFarTxns() As Boolean
    Sub DefaultReceiptCurrencyCode(CurrencyCode As String)
    Function PreValidateCreditAndAuthorize() As Boolean
    Overloads Function ShowOpenOrder(OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, RefreshTxns As Boolean) As Boolean
    Overloads Function AddOrderLineToPayWithReceipt(oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
    Overloads Function AddOrderLineToPayWithReceipt(OrderNumberAndLines() As Tuple(Of String, Integer)) As Boolean
    Overloads Function ShowOpenOrder(OrderNumber As String, ShowZeroDollorLines As Boolean) As Boolean
    Overloads Function ShowOpenOrder(OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, RefreshTxns As Boolean, ShowZeroDollorLines As Boolean) As Boolean
    Overloads Function ShowOpenOrders(ShowZeroDollorOrderLines As Boolean) As Boolean
    Sub RemoveUnpaidRows()
    Overloads Function RetrieveCreditCardOfRecord(CustomerCreditCardProfileId As Long) As String
    Function GetSavedCreditCards() As CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardViewList
    Overloads Function RetrieveCreditCardOfRecord(CustomerCreditCardProfileId As Long, ReceiptTypeCode As String, ForceReceiptTypeChange As Boolean) As String
    Sub FillCCBillingDescription()
    Function GetCardNumberFromTrackData(TrackData As String) As String
    Property [ReceiptStatusCodeString]() As String
  End Interface
End Namespace

Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace API.Core
''' <summary>
''' Bindable and ListBindable are System.ComponentModel metadata for Windows Forms binding. They do
''' not change how any member behaves at run time.
''' </summary>
<ListBindable(True), Bindable(True)>
Public Interface IOrderTransfer

    Property IsTransformationWaitlisted As Boolean
    Property IsTransformationValid As Boolean

    ReadOnly Property IsMasterProductTransfer As Boolean

    ''' <summary>
    ''' Read-only reference. Sub-products are changed through the collection's own Add and Reset,
    ''' not by replacing it.
    ''' </summary>
    ReadOnly Property OrderTransferSubProducts() As IOrderTransferSubProducts

    ''' <summary>
    ''' The Original* members are all read-only, so the source line cannot be altered through this
    ''' contract. Only the XferTo* and TransferTo* side is writable.
    ''' </summary>
    ReadOnly Property OriginalOrderNumber() As String       'Orderline.OrderNumber
    ReadOnly Property OriginalOrderLineNumber() As Integer  'Orderline.OrderLineNumber
    ReadOnly Property TransferToOrderNumber() As String       'Orderline.TransferToOrderNumber
    ReadOnly Property OriginalBillMasterCustomerId() As String
    ReadOnly Property OriginalBillSubCustomerId() As Integer
    ReadOnly Property OriginalShipMasterCustomerId() As String
    ReadOnly Property OriginalShipSubCustomerId() As Integer
    ReadOnly Property OriginalShipToName() As String  'can be eluded by calling SubSystem
    ReadOnly Property OriginalBillToName() As String

    ''' <summary>
    ''' The from-side currency and rate are read-only. XferToOrderCurrencyCode can be set, but
    ''' XferToOrderXRate cannot, so callers never supply the rate themselves.
    ''' </summary>
    ReadOnly Property XferredFromOrderCurrencyCode As String
    ReadOnly Property XferredFromOrderXRate As Decimal

    ''' <summary>
    ''' Currency code the transfer is to be recorded in, typically the same as the 
    ''' TransferFromOrderCurrencyCode but may differ when transfers are recorded to
    ''' an order with a difference currency.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property XferToOrderCurrencyCode As String

    ReadOnly Property XferToOrderCurrencyCodeList As ICodeList

    ''' <summary>
    ''' Exchange rate corrosponding to the TransferToOrderCurrencyCode.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property XferToOrderXRate As Decimal

    ''' <summary>
    ''' The master customer id of the customer to who's account this order will be 
    ''' transferred to during processing.  Bill and Ship customer ids may differ.
    ''' This property is hybrid, typically it will echo OriginalBillMasterCustomerID
    ''' until set with the id of the bill to during transfer selection.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property XferToBillMasterCustomerId() As String

    ''' <summary>
    ''' The sub customer id of the customer to who's account this order will be 
    ''' transferred to during processing.  Bill and Ship customer ids may differ
    ''' This property is hybrid, typically it will echo OriginalBillSubCustomerId
    ''' until set with the id of the bill to during transfer selection.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property XferToBillSubCustomerId() As Integer
    ''' <summary>
    ''' Ship ids are writable independently of the bill ids, so the two sides can point at different
    ''' customers.
    ''' </summary>
    Property XferToShipMasterCustomerId() As String
    Property XferToShipSubCustomerId() As Integer

    'during transfer selection if user creats order with differnt bill to during the tranfer 
    'this flag will be used to either add bill to customer to returning customer account
    'or add a new bill to customer id to existing customer account
    Property XferToNewShipTo() As Boolean   'True = New ShipTo Customer
    Property XferToNewBillTo() As Boolean   'True = New BillTo Customer
    Property XferToNewProduct() As Boolean
    Property XferToNewOrder() As Boolean    'Transfer Order locks once this is set to True and user has selected customers
    Property IsBillToEqualShipTo() As Boolean

    Property ResetInitialStart As Boolean
    Property CreateAsFullTermOrder As Boolean

    Property AddNewProductToRenewal As Boolean
    ''' <summary>
    ''' Transferred* (source product) is read-only, while TransferTo* below is writable. Product ids
    ''' are Long and codes are String.
    ''' </summary>
    ReadOnly Property TransferredProductID() As Long
    ReadOnly Property TransferredProductName() As String
    ReadOnly Property TransferredProductCode() As String
    ReadOnly Property TransferredParentProductCode() As String

    'passed thru Constructor when transferring products

    Property TransferToProductID() As Long
    Property TransferToProductCode() As String
    Property TransferToProductName() As String
    Property TransferToProductParentProduct() As String


    ''' <summary>
    ''' These are Decimal, so sums of amounts such as 0.10 + 0.20 stay exactly 0.30 with no binary
    ''' rounding.
    ''' </summary>
    Property ActualRecognizedService() As Decimal
    Property RemainingRecognizedService() As Decimal
    Property RecognizedService() As Decimal 'As Calculate From Subsystem Processing
    ''' <summary>
    ''' OrderLine.LineTotal
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property OriginalProductTotal() As Decimal 'OrderLine.Price * OrderLine.Quantity
    Property OriginalPaidLessRefunded() As Decimal 'OrderBalanceView.AmountPaidLessRefunded    PromS-2276 - Update code and table for refund scenario in transfer
    ''' <summary>
    ''' Amount to Credit hybrid to allow user to prorate the amount to credit to the new order
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CreditToTransfer() As Decimal
    Property CreditTransferred() As Decimal
    Property RemainingOrderBalance() As Decimal
    Property NewOrderBalance() As Decimal

    Property NewProductTotal() As Decimal   'Product Balance hybrid to allow user to prorate the amount to credit

    ''' <summary>
    ''' DateTime is a value type and cannot be null. Assigning Nothing in Visual Basic yields
    ''' DateTime.MinValue, which then reads as a real date.
    ''' </summary>
    Property OriginalBeginDate() As DateTime
    Property OriginalEndDate() As DateTime
    Property TransferDate() As DateTime     ' required for recognized service validation, default to Date.Today / ***Not Used 
    Property NewBeginDate() As DateTime
    Property NewEndDate() As DateTime

    'Object references to Orderline in-memory

    Property NewOrderLineInExistingOrder() As IBusinessObject
    ''' <summary>
    ''' Both order lines are typed IBusinessObject, so the compiler accepts any business object
    ''' here, not only order lines.
    ''' </summary>
    Property NewOrderLineInNewOrder() As IBusinessObject

    Property NewOrderLineInExistingOrderRateStructure() As String
    Property NewOrderLineInExistingOrderRateCode() As String
    Property NewOrderLineInNewOrderRateStructure() As String
    Property NewOrderLineInNewOrderRateCode() As String

    ReadOnly Property UnpostedReceiptsExist As Boolean
    ReadOnly Property IsTransferferredProductPackageComponent As Boolean
    ReadOnly Property IsTransferferredProductFixedPackageComponent As Boolean

    ReadOnly Property OriginalRateStructure() As String
    ReadOnly Property OriginalRateCode() As String
    ReadOnly Property NewRateStructure() As String
    ReadOnly Property NewRateCode() As String

    ReadOnly Property XferToBillCustomerName() As String

    ''' <summary>
    ''' Container is settable on each item, and nothing in this contract ties it to the collection
    ''' the item was passed to in Add.
    ''' </summary>
    Property Container() As IOrderTransfers
    ReadOnly Property TransferredFromOrderMaster() As IBusinessObject
    ReadOnly Property TransferToOrderMaster() As IBusinessObject
    ReadOnly Property NewOrderMaster() As IBusinessObject
    ReadOnly Property ValidationIssues() As IIssuesCollection
    Property CopyMarketCodeFlag() As Boolean
    Property CopyDiscountFlag() As Boolean
    ''' <summary>
    ''' ProrateOriginalOrder is read-only, while ProrateNewOrder can be set by the caller.
    ''' </summary>
    ReadOnly Property ProrateOriginalOrder() As Boolean
    Property ProrateNewOrder() As Boolean
    Property UpdatedNewLinePrice() As Decimal
    Property CanProrateTransfer() As Boolean
    Function CreateOrderTransfer() As Boolean

    ''' <summary>
    ''' Two overloads: one saves with no argument and one takes an IBusinessObject. Both report
    ''' their outcome only as a Boolean.
    ''' </summary>
    Function SaveOrderTransfer() As Boolean
    Function SaveOrderTransfer(ByVal ob As IBusinessObject) As Boolean
    ''' <summary>
    ''' CopyDiscount is a Sub with no result. CanCopyDiscount is the only member here that tells a
    ''' caller in advance whether copying applies.
    ''' </summary>
    Function CanCopyMarketCode() As Boolean
    Function CanCopyDiscount() As Boolean
    Sub CopyDiscount()
    Sub ResetOrderTransfer()

    ''' <summary>
    ''' Declared as a Function here but as a writable Property on IOrderTransferSubProduct, so the
    ''' two are read differently.
    ''' </summary>
    Function IsPriceUpdateRequired() As Boolean
    ReadOnly Property IsProductDiscountAvailableAfterTRansfer As Boolean
End Interface
End Namespace

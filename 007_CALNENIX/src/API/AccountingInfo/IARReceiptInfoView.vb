' Declares a read-only flat view that joins a receipt with one order line and its customers. It
' carries the receipt number, type, amounts and card fields beside the order number, line, order
' amount, and the bill-to and ship-to ids and names. None of its members is settable, so nothing
' can be changed through this interface.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptInfoView classes implement.
  ''' </summary>
  Public Interface IARReceiptInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Batch() As String
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property ActualAmount() As Decimal
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property PayorLabelName() As String
    ReadOnly Property PayorSearchName() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal, as on AROrderlineSummaryView, not Integer as in the IARReceipt
    ''' methods.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ''' <summary>
    ''' OrderBaseAmount and the order customer ids are Strings. The receipt's own BaseAmount is
    ''' Decimal and its sub-customer ids are Integer, so using the order values as numbers needs a
    ''' parse.
    ''' </summary>
    ReadOnly Property OrderBaseAmount() As String
    ReadOnly Property OrderBillMasterCustomer() As String
    ReadOnly Property OrderBillSubCustomer() As String
    ReadOnly Property OrderBillLabelName() As String
    ReadOnly Property OrderBillSearchName() As String
    ReadOnly Property OrderShipMasterCustomer() As String
    ReadOnly Property OrderShipSubCustomer() As String
    ReadOnly Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptStatusDate() As Date
    ReadOnly Property Application() As String
    ReadOnly Property PostedFlag() As Boolean
    ReadOnly Property ReceiptReference() As String
    ReadOnly Property POReference() As String
    ReadOnly Property CheckReference() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property CCExpirationDate() As Date
    ReadOnly Property CCName() As String
    ReadOnly Property CCCity() As String
    ReadOnly Property CCState() As String
    ReadOnly Property CCPostalCode() As String
    ReadOnly Property CCCountryCode() As String
    ReadOnly Property CCAuthorization() As String
    ReadOnly Property CCManualAuthFlag() As Boolean
    ''' <summary>
    ''' CCIssuerNumber is Decimal here and Integer on IARReceipt.
    ''' </summary>
    ReadOnly Property CCIssuerNumber() As Decimal
    ReadOnly Property CCStartDate() As Date
    ReadOnly Property CCSettlementNumber() As String
    ReadOnly Property OrderShipLabelName() As String
    ReadOnly Property ReceiptDate() As Date
    ''' <summary>
    ''' The rate is named ExchangeRate and ExchangeRateDate here, where IARReceipt uses Xrate and
    ''' XrateDate.
    ''' </summary>
    ReadOnly Property ExchangeRate() As Decimal
    ReadOnly Property ExchangeRateDate() As Date
    ReadOnly Property PaymentAmount() As Decimal
    ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' CCAddress1 is declared last, away from the other card fields.
    ''' </summary>
    ReadOnly Property CCAddress1() As String
  End Interface
End Namespace

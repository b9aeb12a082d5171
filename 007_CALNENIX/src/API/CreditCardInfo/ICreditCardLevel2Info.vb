' Describes one record of level-2 card data: tax, freight, discount and duty amounts as Decimal,
' order number and date, ship postal code, customer reference and card acceptor tax id, plus
' getter-only audit members. CreditCardReqAnswerId is a settable Long with the same name and type
' as the key that ICreditCardReqAnswer exposes.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardLevel2Info classes implement.
  ''' </summary>
  Public Interface ICreditCardLevel2Info
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerReferenceId() As String
    Property TaxAmount() As Decimal
    Property ReceiptNumber() As Long
    Property FreightAmount() As Decimal
    Property DiscountAmount() As Decimal
    Property DutyAmount() As Decimal
    Property OrderNumber() As String
    Property OrderDate() As Date
    Property ShipPostalCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CreditCardReqAnswerId() As Long
    Property CardAcceptorTaxId() As String
  End Interface
End Namespace

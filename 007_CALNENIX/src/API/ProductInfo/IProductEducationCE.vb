' Describes one CE credit entry of a product: a credit type as ICode and String, a Decimal credit
' amount, audit fields, a type validity check and the owning product.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductEducationCE classes implement.
  ''' </summary>
  Public Interface IProductEducationCE
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECreditTypeCodeString() As String
    ''' <summary>
    ''' Being a Decimal, this can hold fractional credits such as 1.5.
    ''' </summary>
    Property CECredits() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property IsCreditTypeValid() As Boolean
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace

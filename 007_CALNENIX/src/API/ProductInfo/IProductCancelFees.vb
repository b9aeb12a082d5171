' Declares the typed collection of product cancel fees. Three CreateNewCancelFee overloads build a
' fee from a begin date and an amount; the longer overloads add a currency code, and the longest
' adds a rate structure and rate code.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFees classes implement.
  ''' </summary>
  Public Interface IProductCancelFees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCancelFee
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCancelFee) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCancelFee
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductCancelFee
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCancelFee)
    ''' <summary>
    ''' The optional flag is named IsPercentageFee here but IsFeePercentage in the other two
    ''' overloads, so a caller passing it by name must use the name of the overload it targets. When
    ''' the flag is omitted it is False.
    ''' </summary>
    Overloads Function CreateNewCancelFee(RateStructure As String, RateCode As String, CurrencyCode As String, BeginDate As Date, CancelFee As Decimal, Optional IsPercentageFee As Boolean = False) As CALNENIX.API.ProductInfo.IProductCancelFee
    Overloads Function CreateNewCancelFee(CurrencyCode As String, BeginDate As Date, CancelFee As Decimal, Optional IsFeePercentage As Boolean = False) As CALNENIX.API.ProductInfo.IProductCancelFee
    ''' <summary>
    ''' This shortest overload takes only a begin date and an amount, with no currency, rate
    ''' structure or rate code arguments.
    ''' </summary>
    Overloads Function CreateNewCancelFee(BeginDate As Date, CancelFee As Decimal, Optional IsFeePercentage As Boolean = False) As CALNENIX.API.ProductInfo.IProductCancelFee
  End Interface
End Namespace

' Declares the typed collection contract for product revenue distributions, built on the shared
' business object collection base. Items come back as IProductRevenueDistribution, and the
' contract adds a current default date and a call that builds distributions from components.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRevenueDistributions classes implement.
  ''' </summary>
  Public Interface IProductRevenueDistributions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRevenueDistribution
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductRevenueDistribution) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRevenueDistribution
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRevenueDistribution
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductRevenueDistribution)
    Property CurrrentDefaultDate() As Date
    ''' <summary>
    ''' Takes a product ID and an effective begin date, and reports only a Boolean, so callers read
    ''' the collection itself to see what was built.
    ''' </summary>
    Function CreateRevenueDistributionFromComponents(productID As Long, effectiveBeginDate As Date) As Boolean
  End Interface
End Namespace

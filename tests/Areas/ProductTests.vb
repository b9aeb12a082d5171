Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Products as the back office sets them up: a product with its rate code and price, saved
  ''' through 006's rules and found again by its code.
  ''' </summary>
  Public Class ProductTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function NewProducts() As IProducts
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ProductInfo, "Products"), IProducts)
    End Function

    ''' <summary>The messages of an object's validation issues, for an assertion's message.</summary>
    Friend Shared Function Issues(item As IBusinessObject) As String
      Return String.Join(" | ", item.ValidationIssues.Cast(Of Validation.IIssue)().Select(Function(i) i.Message))
    End Function

    <Fact>
    Public Sub ProductWithItsRateAndPriceIsSavedAndFoundByItsCode()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = products.AddNew()
      ' The subsystem brings its defaults and the default rate code of the default rate structure.
      product.Subsystem = product.Subsystem.List("MISC").ToCodeObject()
      Dim code As String = "P" & product.ProductId
      product.ParentProduct = code
      product.ProductCode = code
      product.ShortName = "Test product"
      product.ProductTypeCode = product.ProductTypeCode.List("MISC").ToCodeObject()
      Assert.True(product.MasterProductFlag)
      Assert.Equal("PROD", product.PricingMethodCodeString)
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      Assert.NotNull(rate)
      Assert.True(rate.DefaultRateFlag)
      Dim price As IProductPricing = rate.PricingList.CreateNewPrice(Date.Today)
      price.Price = 25D
      product.Validate()
      Assert.True(products.Save(), Issues(product))

      Dim found As IProducts = NewProducts()
      found.Filter.Add("ProductCode", code)
      found.Fill()
      Assert.Equal(1, found.Count)
      Assert.Equal("Test product", found(0).ShortName)
      Assert.Equal(25D, found(0).PricingList.GetPrice("LIST", "STD", Date.Today).Price)
      Assert.Equal(25D, found(0).GetDefaultPrice())
    End Sub
  End Class
End Namespace

Imports Xunit
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.API.OrderInfo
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

    Friend Shared Function NewProducts() As IProducts
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ProductInfo, "Products"), IProducts)
    End Function

    ''' <summary>
    ''' A new product of the subsystem under the given parent code (its own code when Nothing): the
    ''' subsystem brings its defaults and the default rate code of the default rate structure.
    ''' </summary>
    Friend Shared Function AddProduct(products As IProducts, subsystem As String, name As String, Optional parent As String = Nothing) As IProduct
      Dim product As IProduct = products.AddNew()
      product.Subsystem = product.Subsystem.List(subsystem).ToCodeObject()
      Dim code As String = "P" & product.ProductId
      product.ParentProduct = If(parent, code)
      product.ProductCode = code
      product.ShortName = name
      Return product
    End Function

    ''' <summary>A new miscellaneous product.</summary>
    Private Shared Function AddProduct(products As IProducts) As IProduct
      Dim product As IProduct = AddProduct(products, "MISC", "Test product")
      product.ProductTypeCode = product.ProductTypeCode.List("MISC").ToCodeObject()
      Return product
    End Function

    Friend Shared Function Find(code As String) As IProduct
      Dim found As IProducts = NewProducts()
      found.Filter.Add("ProductCode", code)
      found.Fill()
      Assert.Equal(1, found.Count)
      Return found(0)
    End Function

    <Fact>
    Public Sub ProductWithItsRateAndPriceIsSavedAndFoundByItsCode()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      Assert.True(product.MasterProductFlag)
      Assert.Equal("PROD", product.PricingMethodCodeString)
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      Assert.True(rate.DefaultRateFlag)
      rate.PricingList.CreateNewPrice(Date.Today).Price = 25D
      Assert.True(products.Save(), AccountingTests.Issues(product))

      Dim found As IProduct = Find(product.ProductCode)
      Assert.Equal("Test product", found.ShortName)
      Assert.Equal(25D, found.GetDefaultPrice())
    End Sub

    ''' <summary>The products holding a valid new product validate as valid.</summary>
    <Fact>
    Public Sub ProductsOfAValidProductValidate()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      product.RateCodes.GetRate("LIST", "STD").PricingList.CreateNewPrice(Date.Today).Price = 25D
      Assert.True(products.Validate(), AccountingTests.Issues(product))
    End Sub

    ''' <summary>
    ''' A new product of a subsystem other than meetings, an e-book (digital content), takes its type,
    ''' its default rate, its account and its revenue distribution from the subsystem's defaults
    ''' (db/seed.sql); with a download and a price it is valid, and an order of it is priced on
    ''' LIST/STD, invoiced and its download made available.
    ''' </summary>
    <Fact>
    Public Sub ProductOfAnotherSubsystemTakesItsDefaultsAndIsOrdered()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products, "ECD", "E-book")
      Assert.Equal("I", product.ProductTypeCodeString)
      Dim file As IDigitalContentDeliverySetup = product.DCDFiles.AddNew()
      file.ContentSourceCode = file.ContentSourceCode.List("URL").ToCodeObject()
      file.FileName = "https://example.org/e-book.pdf"
      file.DocumentTitle = "E-book"
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      rate.EcommerceFlag = False
      rate.PricingList.CreateNewPrice(Date.Today).Price = 15D
      Assert.True(product.ValidateProduct(True), AccountingTests.Issues(product))
      Assert.True(products.Save(), AccountingTests.Issues(product))

      Dim saved As IProduct = Find(product.ProductCode)
      Assert.Equal({"1200", "INVOICE"}, {saved.Accounts(0).ARAccountString, saved.Accounts(0).RevenueRecogMethodCodeString})
      Dim distribution As IProductRevenueDistribution = Assert.Single(saved.RevenueDistributionMasters(0).RevenueAccounts.Cast(Of IProductRevenueDistribution)())
      Assert.Equal({"4000", "2400"}, {distribution.RevenueAccount, distribution.DeferredAccount})

      Dim orders As IOrderMasters = OrderTests.NewOrders()
      Dim order As IOrderMaster = OrderTests.NewOrder(orders, product.ProductId, 1)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Dim found As IOrderMasters = OrderTests.NewOrders()
      found.Fill(order.OrderNumber)
      Dim line As IOrderDetail = Assert.Single(found(0).Details.Cast(Of IOrderDetail)())
      Assert.Equal({"LIST/STD", "A"}, {line.RateStructureString & "/" & line.RateCodeString, line.LineStatusCodeString})
      Assert.Equal(15D, line.ActualTotalAmount)
      Assert.Matches("^[0-9]{10}$", line.InvoiceNumber)
      Assert.Equal("AVAILABLE", Assert.Single(line.DCDInfoList.Cast(Of IOrderDetailECDInfo)()).StatusString)
    End Sub

    ''' <summary>
    ''' A later price of the same rate closes the earlier one the day before it begins; the price
    ''' of a date is the one of its rate code in effect on it, none before the product is available.
    ''' </summary>
    <Fact>
    Public Sub PriceIsTheOneOfTheRateCodeInEffectOnTheDate()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      rate.PricingList.CreateNewPrice(Date.Today).Price = 25D
      Assert.True(products.Save(), AccountingTests.Issues(product))
      rate.PricingList.CreateNewPrice(Date.Today.AddDays(30)).Price = 30D
      Assert.True(products.Save(), AccountingTests.Issues(product))

      Dim prices As IProductPricingList = Find(product.ProductCode).PricingList
      Dim first As IProductPricing = prices.GetPrice("LIST", "STD", Date.Today.AddDays(29))
      Assert.Equal(25D, first.Price)
      Assert.Equal(Date.Today.AddDays(29), first.PriceEndDate)
      Assert.Equal(30D, prices.GetPrice("LIST", "STD", Date.Today.AddDays(30)).Price)
      Assert.Null(prices.GetPrice("LIST", "STD", Date.Today.AddDays(-1)))
      Assert.Null(prices.GetPrice("LIST", "OTHER", Date.Today))
    End Sub

    ''' <summary>
    ''' An advertising product's prices of two years set their rate card years: the earlier price
    ''' runs to the year before the later one begins, the later one stays open.
    ''' </summary>
    <Fact>
    Public Sub RateCardYearsOfAdvertisingPricesFollowOneAnother()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products, "ADV", "Ad space")
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      Dim year As Integer = Date.Today.Year + 1
      Dim earlier As IProductPricing = rate.PricingList.CreateNewPrice(New Date(year, 1, 1))
      Dim later As IProductPricing = rate.PricingList.CreateNewPrice(New Date(year + 1, 1, 1))
      Assert.Equal({CStr(year), CStr(year), CStr(year + 1), ""},
                   {earlier.AdvertisingRateCardBeginYearCode, earlier.AdvertisingRateCardEndYearCode, later.AdvertisingRateCardBeginYearCode, later.AdvertisingRateCardEndYearCode})
    End Sub

    ''' <summary>
    ''' A product that expires before it is available, and a rate code the product already has,
    ''' are refused.
    ''' </summary>
    <Fact>
    Public Sub ExpiryBeforeAvailabilityAndASecondSameRateAreRefused()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      product.ExpirationDate = product.AvailableDate.AddDays(-1)
      product.Validate()
      Assert.Contains("InvalidDateIssue", AccountingTests.IssueKinds(product))
      Assert.False(products.Save())

      product.ExpirationDate = product.AvailableDate.AddDays(1)
      Assert.Null(product.RateCodes.AddRateCode("LIST", "STD"))
      Assert.Equal(1, product.RateCodes.Count)
    End Sub

    ''' <summary>
    ''' A price that an earlier price of its rate still runs over is flagged, though a price
    ''' listed after that one does not overlap it.
    ''' </summary>
    <Fact>
    Public Sub PriceOverlappedByAnEarlierPriceIsFlaggedWhateverFollows()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      Dim prices As IProductPricingList = product.RateCodes.GetRate("LIST", "STD").PricingList
      prices.CreateNewPrice(product.AvailableDate).PriceEndDate = product.AvailableDate.AddDays(60)
      Dim overlapped As IProductPricing = prices.CreateNewPrice(product.AvailableDate.AddDays(30))
      prices.CreateNewPrice(product.AvailableDate.AddDays(90))
      Assert.True(overlapped.IsPriceBeginDateValid)
      Assert.Contains("InvalidDateIssue", AccountingTests.IssueKinds(overlapped))
    End Sub

    ''' <summary>
    ''' The discontinued status, which only an inventoried product may take, is refused for a
    ''' miscellaneous product: the product keeps its status and is not saved until it is changed.
    ''' </summary>
    <Fact>
    Public Sub DiscontinuedStatusOfAProductNotInventoriedIsRefused()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      product.RateCodes.GetRate("LIST", "STD").PricingList.CreateNewPrice(Date.Today).Price = 25D
      product.ProductStatusCode = product.ProductStatusCode.List("D").ToCodeObject()
      Assert.Equal("A", product.ProductStatusCodeString)
      Assert.Contains("InvalidINVProductStatusIssue", AccountingTests.IssueKinds(product))
      Assert.False(products.Save())
    End Sub

    ''' <summary>
    ''' The number of units given to the rate of a saved transcript subscription, where it can be
    ''' edited, is kept and read back.
    ''' </summary>
    <Fact>
    Public Sub UnitsOfATranscriptSubscriptionRateAreKept()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products, "TRN", "Transcript service")
      product.ProductTypeCode = product.ProductTypeCode.List("SUBSCRIPTION").ToCodeObject()
      product.RateCodes.GetRate("LIST", "STD").PricingList.CreateNewPrice(Date.Today).Price = 40D
      Assert.True(products.Save(), AccountingTests.Issues(product))

      Dim saved As IProducts = NewProducts()
      saved.Filter.Add("ProductCode", product.ProductCode)
      saved.Fill()
      saved(0).RateCodes.GetRate("LIST", "STD").NumberOfUnits = 6
      Assert.True(saved.Save(), AccountingTests.Issues(saved(0)))
      Assert.Equal(6, Find(product.ProductCode).RateCodes.GetRate("LIST", "STD").NumberOfUnits)
    End Sub

    ''' <summary>
    ''' Option products given by their ids are added to the product's options, and the call
    ''' answers that it succeeded.
    ''' </summary>
    <Fact>
    Public Sub OptionProductsAreAddedAndTheCallSucceeds()
      Dim products As IProducts = NewProducts()
      Dim product As IProduct = AddProduct(products)
      Dim other As IProduct = AddProduct(products)
      Assert.True(product.AddProductOptions({CStr(other.ProductId), ""}, Nothing, Nothing))
      Assert.Equal(other.ProductId, Assert.Single(product.ProductMultiGroupOptions.Cast(Of IProductOption)()).OptionProductId)
    End Sub

    ''' <summary>
    ''' Once the first of two components is removed, the one left is the top one and moving it up
    ''' leaves it where it is.
    ''' </summary>
    <Fact>
    Public Sub TopComponentLeftAfterARemovalStaysWhenMovedUp()
      Dim product As IProduct = AddProduct(NewProducts())
      product.Components.AddNew()
      Dim second As IProductComponent = product.Components.AddNew()
      product.Components.RemoveAt(0)
      second.MovePrioritySequenceUp()
      Assert.Equal(2L, second.PrioritySeq)
    End Sub

    ''' <summary>A component line made on its own, with no product over it, takes its defaults.</summary>
    <Fact>
    Public Sub ComponentWithoutAProductTakesItsDefaults()
      Dim component As IProductComponent = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ProductInfo, "ProductComponents"), IProductComponents).AddNew()
      Assert.Equal(1L, component.PrioritySeq)
      Assert.False(component.WaiveShippingFlag)
    End Sub

    ''' <summary>An advertising product put in an inactive media keeps it when the user goes on with it.</summary>
    <Fact>
    Public Sub InactiveMediaTheUserGoesOnWithIsKept()
      Dim products As IProducts = NewProducts()
      [Global].App.AutoResponses.Add(products.ItemType, GetType(API.Base.ProductInfo.InactiveMediaIssue), API.Core.Validation.StandardResponseEnum.Yes)
      Try
        Assert.Equal("OLDADS", AddProduct(products, "ADV", "Old ads", "OLDADS").ParentProduct)
      Finally
        [Global].App.AutoResponses.Remove(products.ItemType, GetType(API.Base.ProductInfo.InactiveMediaIssue))
      End Try
    End Sub

    ''' <summary>
    ''' A price set to show its end date while another price shows its own asks first; once the
    ''' user answers Yes and sets it again, it takes the flag from the other price.
    ''' </summary>
    <Fact>
    Public Sub PriceShowingItsEndDateTakesItFromAnotherOnceTheUserAgrees()
      Dim rate As IProductRateCode = AddProduct(NewProducts()).RateCodes.GetRate("LIST", "STD")
      Dim first As IProductPricing = rate.PricingList.CreateNewPrice(Date.Today)
      Dim second As IProductPricing = rate.PricingList.CreateNewPrice(Date.Today.AddDays(30))
      first.DisplayEndDateFlag = True
      second.DisplayEndDateFlag = True
      Assert.False(second.DisplayEndDateFlag)
      Dim secondObject As API.Core.IBusinessObject = CType(second, API.Core.IBusinessObject)
      Dim question As API.Core.Validation.IIssue = secondObject.ValidationIssues(API.Base.ProductInfo.AnotherSalePriceExistsIssue.GetKey(secondObject))
      Assert.NotNull(question)
      question.Responses.SelectedResponse = question.Responses(API.Core.Validation.StandardResponseEnum.Yes)
      second.DisplayEndDateFlag = True
      Assert.Equal({False, True}, {first.DisplayEndDateFlag, second.DisplayEndDateFlag})
    End Sub

    ''' <summary>
    ''' A price given to an advertising product's new pricing row before its rate code is chosen is
    ''' kept.
    ''' </summary>
    <Fact>
    Public Sub PriceOfAnAdvertisingPricingRowWithoutItsRateCodeIsKept()
      Dim price As IProductPricing = AddProduct(NewProducts(), "ADV", "Ad space").PricingList.AddNew()
      price.Price = 12D
      Assert.Equal(12D, price.Price)
    End Sub
  End Class
End Namespace

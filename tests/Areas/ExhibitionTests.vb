' Exercises exhibition products end to end against the connected database. ProductTests builds and
' saves an exhibition, then a booth product is placed under it. A booth linking the two is sized,
' saved and read back through a fresh filtered collection. Each save is asserted with the issue
' text of the objects involved as the failure message. A second test checks that an order line for
' an exhibition with an unsold booth reports one available.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Exhibitions: an exhibition with a booth product and a booth of it, sized by its length and
  ''' width, saved through 006's rules.
  ''' </summary>
  Public Class ExhibitionTests
    Public Sub New()
      ' xUnit builds a new instance for each test, so every test opens its connection here before
      ' touching any collection.
      Core.DataAccessTests.Connect()
    End Sub

    <Fact>
    Public Sub ExhibitionBoothIsSavedWithItsSize()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim exhibition As IProduct = ProductTests.AddProduct(products, "XBT", "Trade show")
      Assert.Equal("EXHIBITION", exhibition.ProductTypeCodeString)
      With exhibition.ExhibitionProduct
        Assert.Equal("SQUNIT", .BoothPricingCodeString)
        .StartDate = Date.Today.AddDays(90)
        .EndDate = Date.Today.AddDays(92)
        .LastRegistrationDate = Date.Today.AddDays(80)
        .LastRefundDate = Date.Today.AddDays(70)
      End With
      ' The failure message joins the issues of the product and of its exhibition part, since
      ' either can block the save.
      Assert.True(products.Save(), AccountingTests.Issues(exhibition) & " " & AccountingTests.Issues(exhibition.ExhibitionProduct))

      ' A booth product under the exhibition takes the exhibition's dates; its accounts are not copied.
      Dim boothProduct As IProduct = ProductTests.AddProduct(products, "XBT", "Standard booth", exhibition.ProductCode)
      boothProduct.ProductTypeCode = boothProduct.ProductTypeCode.List("BOOTH").ToCodeObject()
      ' Turning the product into a booth raises exactly one issue, the question about copying
      ' accounts, and this save fails until it is answered.
      Assert.False(products.Save())
      Dim copyAccounts As IIssue = Assert.Single(boothProduct.ValidationIssues.Cast(Of IIssue)())
      ' Answering No keeps the exhibition's accounts off the booth product; with this answer in
      ' place the later save succeeds.
      copyAccounts.Responses.SelectedResponse = copyAccounts.Responses(StandardResponseEnum.No)

      Dim booth As IExhibitionProductBooth = exhibition.Booths.AddNew()
      booth.BoothNumber = "101"
      booth.BoothProductId = boothProduct.ProductId
      booth.Length = 10D
      booth.Width = 20D
      booth.AdjustmentSquareUnits = 25D
      ' The asserted 175 is 10 × 20 = 200 square units less the adjustment of 25.
      Assert.Equal(175D, booth.SquareUnits)
      ' A booth of no size is refused until it has one.
      booth.SquareUnits = 0D
      Assert.Contains("BoothSizeCanNotBeZeroIssue", AccountingTests.IssueKinds(booth))
      booth.SquareUnits = 175D
      Assert.True(products.Save(), AccountingTests.Issues(booth) & " " & AccountingTests.Issues(boothProduct))

      ' The booth is read back through a new collection filtered on the exhibition's ProductId, so
      ' the checks run on what was filled rather than on the objects edited above.
      Dim booths As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")
      booths.Filter.Add("ProductId", CStr(exhibition.ProductId))
      booths.Fill()
      Dim saved As IExhibitionProductBooth = CType(Assert.Single(booths), IExhibitionProductBooth)
      Assert.Equal("101", saved.BoothNumber)
      Assert.Equal(175D, saved.SquareUnits)
      Assert.Equal(boothProduct.ProductId, saved.BoothProductId)
      ' The booth product's exhibition start date matches the exhibition's, which shows the dates
      ' were carried down to it.
      Assert.Equal(Date.Today.AddDays(90), saved.BoothProductInfo.ExhibitionProduct.StartDate)
    End Sub

    ''' <summary>An order line of an exhibition with a booth no order holds finds a booth available.</summary>
    <Fact>
    Public Sub ExhibitionWithAFreeBoothHasABoothAvailable()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim exhibition As IProduct = ProductTests.AddProduct(products, "XBT", "Booth fair")
      exhibition.ExhibitionProduct.StartDate = Date.Today.AddDays(90)
      exhibition.ExhibitionProduct.EndDate = Date.Today.AddDays(92)
      Dim booth As IExhibitionProductBooth = exhibition.Booths.AddNew()
      booth.BoothNumber = "201"
      booth.SquareUnits = 100D
      Assert.True(products.Save(), AccountingTests.Issues(exhibition) & " " & AccountingTests.Issues(booth))
      ' The first detail of a new order for the exhibition should see booth 201 as free, since no
      ' order holds it.
      Assert.True(OrderTests.NewOrder(OrderTests.NewOrders(), exhibition.ProductId, 1).Details(0).IsBoothAvailable)
    End Sub
  End Class
End Namespace

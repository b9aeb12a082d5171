Imports Xunit
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Subscriptions: a subscription product fulfilled by issue, with its issues and a supplement,
  ''' saved through 006's rules with the product that holds it.
  ''' </summary>
  Public Class SubscriptionTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>
    ''' A new subscription product fulfilled by issue, with issues on 1 January and 1 February
    ''' 2031, mailed five days before.
    ''' </summary>
    Private Shared Function AddSubscription(products As IProducts) As IProduct
      Dim product As IProduct = ProductTests.AddProduct(products, "SUB", "Monthly journal")
      product.ProductTypeCode = product.ProductTypeCode.List("SUB").ToCodeObject()
      Dim subscription As ISubscriptionProduct = product.SubscriptionProduct
      subscription.FulfillmentTypeCodeString = "ISSUE"
      subscription.ShippingCountry = subscription.ShippingCountry.List("USA").ToCodeObject()
      subscription.Issues.CreateIssue(New Date(2031, 1, 1), 1, 5, "January")
      subscription.Issues.CreateIssue(New Date(2031, 2, 1), 2, 5, "February")
      Return product
    End Function

    <Fact>
    Public Sub SubscriptionIsSavedWithItsIssuesAndASupplement()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = AddSubscription(products)
      Dim supplement As ISubscriptionIssue = product.SubscriptionProduct.Issues.CreateSupplement(1, New Date(2031, 1, 15))
      Assert.Equal("Supplement 1 for Issue 1", supplement.Description)
      Assert.True(products.Save(), AccountingTests.Issues(product))

      Dim saved As ISubscriptionProduct = ProductTests.Find(product.ProductCode).SubscriptionProduct
      Assert.Equal("ISSUE", saved.FulfillmentTypeCodeString)
      Dim issues As ISubscriptionIssue() = saved.Issues.Cast(Of ISubscriptionIssue)().OrderBy(Function(i) i.IssueDate).ToArray()
      Assert.Equal({"1/0", "1/1", "2/0"}, issues.Select(Function(i) i.IssueSeq & "/" & i.SupplementSeq))
      Assert.Equal(New Date(2031, 1, 27), issues(2).MailDate)
    End Sub

    ''' <summary>
    ''' A supplement needs an issue and a date within that issue's span (up to the day before the
    ''' next issue); an issue-based product takes no volumes; an ordered quantity below what the
    ''' issue has already used is flagged and leaves the available quantity as it was.
    ''' </summary>
    <Fact>
    Public Sub SupplementsVolumesAndQuantitiesAreChecked()
      Dim issues As ISubscriptionIssues = AddSubscription(ProductTests.NewProducts()).SubscriptionProduct.Issues
      Assert.Null(issues.CreateSupplement(9, New Date(2031, 1, 15)))
      Assert.Null(issues.CreateSupplement(1, New Date(2030, 12, 31)))
      Assert.Null(issues.CreateSupplement(1, New Date(2031, 2, 1)))
      Assert.NotNull(issues.CreateSupplement(1, New Date(2031, 1, 31)))
      issues.CreateVolume(1, 4, ProductInfo.ProductInfoEnumerations.IssueInterval.Weekly, New Date(2032, 1, 1), 1)
      Assert.Equal(3, issues.Count)

      Dim january As ISubscriptionIssue = issues(0)
      january.OrderedQuantity = 100
      january.DamagedQuantity = 30
      Assert.Equal(70L, january.AvailableQuantity)
      january.OrderedQuantity = 20
      Assert.Contains(january.ValidationIssues.Cast(Of IIssue)(), Function(i) TypeOf i Is Global.CALNENIX.API.Base.SubscriptionInfo.InvalidSubscriptionsIssueQuantity)
      Assert.Equal(70L, january.AvailableQuantity)
    End Sub

    ''' <summary>
    ''' The single issue of the seed's magazine, edited through the media linked to it, is saved.
    ''' </summary>
    <Fact>
    Public Sub TheOnlyIssueOfAMediaIsSavedWhenChanged()
      Dim media As API.Core.IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AdvertisingInfo, "AdvertisingMediaList")
      media.Filter.Add("MediaCode", "MAGADS")
      media.Fill()
      CType(media(0), API.AdvertisingInfo.IAdvertisingMedia).SubscriptionIssues(0).Description = "Summer"
      Assert.True(media.Save(), AccountingTests.Issues(media(0)))
      Assert.Equal("Summer", ProductTests.Find("MAGAZINE").SubscriptionProduct.Issues(0).Description)
    End Sub

    ''' <summary>
    ''' An order line of the seeded journal (fulfilled by issue, without back issues) has its start
    ''' issue cleared: 0 is no issue of the journal, and the line keeps it.
    ''' </summary>
    <Fact>
    Public Sub OrderLineTakesAStartIssueTheJournalDoesNotDefine()
      Dim line As API.OrderInfo.IOrderDetail = OrderTests.NewOrder(OrderTests.NewOrders(), 90011, 1).Details(0)
      line.StartIssue = 0
      Assert.Equal(0L, line.StartIssue)
    End Sub
  End Class
End Namespace

Imports Xunit
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo

Namespace Areas
  ''' <summary>
  ''' Meetings: a meeting product with its dates and capacity, saved through 006's rules with the
  ''' product that holds it.
  ''' </summary>
  Public Class MeetingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    <Fact>
    Public Sub MeetingIsSavedWithItsDatesAndCapacity()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = ProductTests.AddProduct(products, "MTG", "Annual meeting")
      Dim code As String = product.ProductCode
      Assert.Equal("M", product.ProductTypeCodeString)
      Dim meeting As IMeetingProduct = product.MeetingProduct
      meeting.StartDate = Date.Today.AddDays(60).AddHours(9)
      meeting.EndDate = Date.Today.AddDays(62).AddHours(17)
      meeting.Capacity = 200
      Assert.True(products.Save(), AccountingTests.Issues(product) & " " & AccountingTests.Issues(meeting))

      Dim saved As IMeetingProduct = ProductTests.Find(code).MeetingProduct
      Assert.Equal(200, saved.Capacity)
      Assert.Equal(Date.Today.AddDays(60).AddHours(9), saved.StartDate)
    End Sub

    ''' <summary>
    ''' A session at the top level and a session whose parent meeting does not exist are refused.
    ''' </summary>
    <Fact>
    Public Sub MeetingTypesAndParentsAreChecked()
      Dim topSession As IProduct = ProductTests.AddProduct(ProductTests.NewProducts(), "MTG", "Annual meeting")
      topSession.ProductTypeCode = topSession.ProductTypeCode.List("S").ToCodeObject()
      topSession.Validate()
      Assert.Contains("InvalidMeetingProductTypeIssue", AccountingTests.IssueKinds(topSession))

      Dim orphan As IProduct = ProductTests.AddProduct(ProductTests.NewProducts(), "MTG", "Annual meeting", "NOMEETING")
      orphan.ProductTypeCode = orphan.ProductTypeCode.List("S").ToCodeObject()
      orphan.Validate()
      Assert.Equal({"XBTParentProductIssues"}, AccountingTests.IssueKinds(orphan))
    End Sub
  End Class
End Namespace

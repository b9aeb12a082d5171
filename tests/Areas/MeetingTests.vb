Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Meetings: a meeting product with its dates and capacity, saved through 006's rules with the
  ''' product that holds it.
  ''' </summary>
  Public Class MeetingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>A new meeting product under the given parent code (its own code when Nothing).</summary>
    Private Shared Function AddMeeting(products As IProducts, Optional parent As String = Nothing) As IProduct
      Dim product As IProduct = products.AddNew()
      product.Subsystem = product.Subsystem.List("MTG").ToCodeObject()
      Dim code As String = "M" & product.ProductId
      product.ParentProduct = If(parent, code)
      product.ProductCode = code
      product.ShortName = "Annual meeting"
      Return product
    End Function

    Private Shared Function IssueKinds(item As IBusinessObject) As IEnumerable(Of String)
      Return item.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.GetType().Name)
    End Function

    <Fact>
    Public Sub MeetingIsSavedWithItsDatesAndCapacity()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = AddMeeting(products)
      Dim code As String = product.ProductCode
      Assert.Equal("M", product.ProductTypeCodeString)
      Dim meeting As IMeetingProduct = product.MeetingProduct
      meeting.StartDate = Date.Today.AddDays(60).AddHours(9)
      meeting.EndDate = Date.Today.AddDays(62).AddHours(17)
      meeting.Capacity = 200
      Assert.True(products.Save(), AccountingTests.Issues(product) & " " & AccountingTests.Issues(meeting))

      Dim found As IProducts = ProductTests.NewProducts()
      found.Filter.Add("ProductCode", code)
      found.Fill()
      Dim saved As IMeetingProduct = found(0).MeetingProduct
      Assert.Equal(200, saved.Capacity)
      Assert.Equal(Date.Today.AddDays(60).AddHours(9), saved.StartDate)
    End Sub

    ''' <summary>
    ''' A session at the top level and a session whose parent meeting does not exist are refused.
    ''' </summary>
    <Fact>
    Public Sub MeetingTypesAndParentsAreChecked()
      Dim topSession As IProduct = AddMeeting(ProductTests.NewProducts())
      topSession.ProductTypeCode = topSession.ProductTypeCode.List("S").ToCodeObject()
      topSession.Validate()
      Assert.Contains("InvalidMeetingProductTypeIssue", IssueKinds(topSession))

      Dim orphan As IProduct = AddMeeting(ProductTests.NewProducts(), "NOMEETING")
      orphan.ProductTypeCode = orphan.ProductTypeCode.List("S").ToCodeObject()
      orphan.Validate()
      Assert.Equal({"XBTParentProductIssues"}, IssueKinds(orphan))
    End Sub
  End Class
End Namespace

Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace Core
  ''' <summary>
  ''' Properties and relationships taken as what they are whatever alias their schema wrote: a code
  ''' property marked Reference, a value property marked CodeValue and a Child list it owns, each
  ''' through the collections of Global and 006's rules.
  ''' </summary>
  Public Class PropertyKindTests
    Public Sub New()
      DataAccessTests.Connect()
    End Sub

    Private Shared Function NewCode() As String
      Return "T" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
    End Function

    Private Shared Sub Saves(items As IBusinessObjectCollection, item As IBusinessObject)
      Assert.True(items.Save(), Areas.AccountingTests.Issues(item))
    End Sub

    ''' <summary>
    ''' A requirement's CertificationCode (a code marked Reference) is read as a code when the
    ''' requirement numbers itself: two requirements of a new certification take ids and sort
    ''' positions 1 and 2 and the certification's code.
    ''' </summary>
    <Fact>
    Public Sub CodePropertyMarkedReferenceIsACode()
      Dim programs As ICertifications = CType(Areas.ProgramTests.Area(NamespaceEnum.CertificationInfo, "Certifications"), ICertifications)
      Dim program As ICertification = programs.AddNew()
      Dim code As String = NewCode()
      program.CertificationCode = code
      program.Description = "Certified planner"
      program.EffectiveDate = New Date(2030, 1, 1)
      program.CertificationTypeCode = New Code("CERTIFICATION")
      program.CustomerTypeCode = New Code("I")
      program.Requirements.AddNew().Description = "Ethics"
      program.Requirements.AddNew().Description = "Practice"
      Saves(programs, program)

      Dim found As ICertifications = CType(Areas.ProgramTests.Area(NamespaceEnum.CertificationInfo, "Certifications"), ICertifications)
      found.Filter.Add("CertificationCode", code)
      found.Fill()
      Dim requirements As ICertificationRequirement() = Assert.Single(found.Cast(Of ICertification)()).Requirements.Cast(Of ICertificationRequirement)().OrderBy(Function(r) r.SortOrder).ToArray()
      Assert.Equal({"1 1 Ethics " & code, "2 2 Practice " & code}, requirements.Select(Function(r) r.RequirementId & " " & r.SortOrder & " " & r.Description & " " & r.CertificationCodeString))
    End Sub

    ''' <summary>A GL company's plain string properties, marked CodeValue, are values.</summary>
    <Fact>
    Public Sub ValuePropertyMarkedCodeValueIsAValue()
      Dim companies As IGLCompanies = CType(Areas.ProgramTests.Area(NamespaceEnum.GeneralLedgerInfo, "GLCompanies"), IGLCompanies)
      Dim company As IGLCompany = companies.AddNew()
      Dim number As String = NewCode().Substring(0, 5)
      company.OrganizationId = "CALNENIX"
      company.OrganizationUnitId = "CALNENIX"
      company.CompanyNumber = number
      company.CompanyName = "Branch " & number
      Saves(CType(companies, IBusinessObjectCollection), company)

      Dim found As IGLCompanies = CType(Areas.ProgramTests.Area(NamespaceEnum.GeneralLedgerInfo, "GLCompanies"), IGLCompanies)
      found.Filter.Add("CompanyNumber", number)
      found.Fill()
      Dim read As IGLCompany = CType(Assert.Single(found), IGLCompany)
      Assert.Equal(number, read.CompanyNumber)
      Assert.Equal("Branch " & number, read.CompanyName)
    End Sub

    ''' <summary>
    ''' An async order's Details (a Child list) are its own: saved with it, as 006's speed donation
    ''' entry writes them.
    ''' </summary>
    <Fact>
    Public Sub ChildListIsSavedWithItsParent()
      Dim orders As IOrderMasterAsyncs = CType(Areas.ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs)
      Dim order As IOrderMasterAsync = orders.AddNew()
      order.OrderDate = New Date(2030, 1, 1)
      order.BillMasterCustomerId = "ORDERCUST001"
      order.PayorMasterCustomerId = "ORDERCUST001"
      order.ReceiptTypeCode.ValidateCode = False
      order.ReceiptTypeCode.Code = "CASH"
      order.ProcessingStatusCode.ValidateCode = False
      order.ProcessingStatusCode.Code = "PENDING"
      For line As Integer = 1 To 2
        Dim detail As IOrderDetailAsync = order.Details.AddNew()
        detail.OnsiteOrderLineNumber = line
        detail.Description = "Gift " & line
        detail.Amount = 10 * line
      Next
      Saves(CType(orders, IBusinessObjectCollection), order)

      Dim found As IOrderMasterAsyncs = CType(Areas.ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs)
      found.Filter.Add("OrderMasterAsyncId", order.OrderMasterAsyncId.ToString())
      found.Fill()
      Dim read As IOrderMasterAsync = CType(Assert.Single(found), IOrderMasterAsync)
      Assert.Equal({"Gift 1", "Gift 2"}, read.Details.Cast(Of IOrderDetailAsync)().Select(Function(d) d.Description).OrderBy(Function(d) d))
    End Sub
  End Class
End Namespace

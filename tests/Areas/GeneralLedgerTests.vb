Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' The general ledger's chart of accounts through Global and 006's rules, under the
  ''' organization's fixed account length of db/seed.sql (8).
  ''' </summary>
  Public Class GeneralLedgerTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    <Fact>
    Public Sub AccountIsAddedToTheChartAndReadBack()
      Dim accounts As IGLAccountMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
      Dim account As IGLAccountMaster = accounts.AddNew()
      account.Account = "4" & (Date.Now.Ticks \ 10000 Mod 10000000).ToString("0000000")
      account.Description = "Dues revenue"
      account.AccountClassCode = account.AccountClassCode.List("R").ToCodeObject()
      account.AccountFunctionCode = account.AccountFunctionCode.List("REV").ToCodeObject()
      account.CompanyNumberString = "01"
      account.Validate()
      Assert.True(account.ValidationIssues.Count = 0, AccountingTests.Issues(account))
      Assert.True(CType(accounts, IBusinessObjectCollection).Save(), AccountingTests.Issues(account))

      Dim found As IGLAccountMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
      found.Filter.Add("Account", account.Account)
      found.Fill()
      Dim read As IGLAccountMaster = CType(Assert.Single(found), IGLAccountMaster)
      Assert.Equal("Dues revenue", read.Description)
      Assert.Equal("Revenue", read.AccountClassCode.Description)
      Assert.True(read.ActiveFlag)

      ' An account of another length than the organization's is flagged.
      Dim shorter As IGLAccountMaster = found.AddNew()
      shorter.Account = "4010"
      shorter.Validate()
      Assert.Contains(shorter.ValidationIssues.Cast(Of Validation.IIssue)(), Function(i) i.Message = "Invalid Account 4010 Entered")
    End Sub

    ''' <summary>
    ''' db/seed.sql's deferred revenue account 2400 is the product account defaults' PPL account and
    ''' in none of their other columns, so it is referenced and cannot be deleted.
    ''' </summary>
    <Fact>
    Public Sub AccountReferencedInOneColumnCannotBeDeleted()
      Dim found As IGLAccountMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
      found.Filter.Add("Account", "2400")
      found.Fill()
      Dim account As IGLAccountMaster = CType(Assert.Single(found), IGLAccountMaster)
      Assert.False(account.CanDelete)
      Assert.Contains(account.ValidationIssues.Cast(Of Validation.IIssue)(), Function(i) i.Message = "Account 2400 cannot be deleted: it is referenced in GL Product Account Defaults.")
    End Sub

    ''' <summary>
    ''' db/seed.sql's organization GLMASK (accounts of 10 characters, separator "-", no accounts
    ''' yet) given segments of 3, 2 and 2: the mask saved with it holds each segment in its place in
    ''' the account and the place left over, "###-##-##$".
    ''' </summary>
    <Fact>
    Public Sub AccountStructureSavesTheMaskOfItsSegmentsPlaces()
      Dim organizations As API.ApplicationInfo.IApplicationOrganizations = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ApplicationInfo, "ApplicationOrganizations"), API.ApplicationInfo.IApplicationOrganizations)
      organizations.Fill("GLMASK")
      Dim organization As API.ApplicationInfo.IApplicationOrganization = organizations(0)
      For Each length As Integer In {3, 2, 2}
        Dim segment As IGLAccountStructure = CType(organization.GLAccountStructures.AddNew(), IGLAccountStructure)
        segment.SegmentDescription = "Segment of " & length
        segment.GLSegmentTypeCode = segment.GLSegmentTypeCode.List("NATURAL").ToCodeObject()
        segment.SegmentLength = length
      Next
      Assert.True(CType(organizations, IBusinessObjectCollection).Save(), AccountingTests.Issues(organization) & " " & AccountingTests.Issues(organization.GLAccountStructures(2)))
      Dim found As API.ApplicationInfo.IApplicationOrganizations = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ApplicationInfo, "ApplicationOrganizations"), API.ApplicationInfo.IApplicationOrganizations)
      found.Fill("GLMASK")
      Assert.Equal("###-##-##$", found(0).GLAccountMask)
    End Sub
  End Class
End Namespace

' Tests of sales territories, which are set up through a few shared helpers. GetTerritories
' connects and returns a new territory collection from Global. AddTerritory and AddGoal fill the
' required fields on new rows, and CustomerTests.AssertSaved saves them. Setting a territory's
' group code fills its group level, setting its subsystem fills its commission rule, and setting a
' parent checks that parent. Each read-back uses a new collection filtered by SalesTerritory, so
' the values asserted come from the store, not from the objects just added.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Sales force: a sales territory with its group level, the commission rule of its subsystem and
  ''' a goal, saved and read back.
  ''' </summary>
  Public Class SalesForceTests
    ''' <summary>
    ''' The class has no constructor, so the connection is made here, before every collection is
    ''' fetched.
    ''' </summary>
    Private Shared Function GetTerritories() As ISalesForceAutomationSalesTerritories
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.SalesForceAutomationInfo, "SalesForceAutomationSalesTerritories"), ISalesForceAutomationSalesTerritories)
    End Function

    ''' <summary>A new active sales territory of the given group, keyed uniquely.</summary>
    Private Shared Function AddTerritory(territories As ISalesForceAutomationSalesTerritories, group As String) As ISalesForceAutomationSalesTerritory
      Dim territory As ISalesForceAutomationSalesTerritory = territories.AddNew()
      ' The key is "T" plus twelve uppercase hex digits of a new GUID, thirteen characters in all,
      ' so the read-back filter matches only the row added in this run.
      territory.SalesTerritory = "T" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpperInvariant()
      territory.SalesTerritoryDescription = "East"
      territory.SalesTerritoryTypeCodeString = "SALES"
      territory.SalesTerritoryStatusCodeString = "ACTIVE"
      territory.SalesTerritoryGroupCodeString = group
      Return territory
    End Function

    Private Shared Function AddGoal(territory As ISalesForceAutomationSalesTerritory, begins As Date, ends As Date) As ISalesForceAutomationSalesTerritoryGoal
      Dim goal As ISalesForceAutomationSalesTerritoryGoal = territory.Goals.AddNew()
      goal.BeginDate = begins
      goal.EndDate = ends
      goal.GoalAmount = 50000D
      ' The period is taken from the property's own code list by its code, ANNUAL, and turned into
      ' a code object.
      goal.GoalPeriodCode = goal.GoalPeriodCode.List("ANNUAL").ToCodeObject()
      Return goal
    End Function

    <Fact>
    Public Sub TerritoryWithGoalTakesItsLevelAndCommissionRuleAndSaves()
      Dim territories As ISalesForceAutomationSalesTerritories = GetTerritories()
      Dim territory As ISalesForceAutomationSalesTerritory = AddTerritory(territories, "REGION")
      ' Setting the REGION group fills level 1; DISTRICT gives level 2 below.
      Assert.Equal(1, territory.SalesTerritoryGroupLevelNumber)
      territory.SubsystemString = "SFA"
      ' The commission rule is read straight after the subsystem is set, so setting SFA is what
      ' filled it.
      Assert.Equal("RATE_CODE", territory.CommissionPercentRuleCodeString)
      AddGoal(territory, New Date(2030, 1, 1), New Date(2030, 12, 31))
      CustomerTests.AssertSaved(territories)

      ' A new collection, so the territory and its goal are read back from the store, not from the
      ' objects above.
      Dim found As ISalesForceAutomationSalesTerritories = GetTerritories()
      found.Filter.Add("SalesTerritory", territory.SalesTerritory)
      found.Fill()
      Dim saved As ISalesForceAutomationSalesTerritory = Assert.Single(found.Cast(Of ISalesForceAutomationSalesTerritory)())
      Assert.Equal("REGION", saved.SalesTerritoryGroupCodeString)
      Assert.Equal("RATE_CODE", saved.CommissionPercentRuleCodeString)
      Dim goal As ISalesForceAutomationSalesTerritoryGoal = Assert.Single(saved.Goals.Cast(Of ISalesForceAutomationSalesTerritoryGoal)())
      Assert.Equal(50000D, goal.GoalAmount)
      Assert.Equal(New Date(2030, 12, 31), goal.EndDate)
    End Sub

    ''' <summary>
    ''' A district under an inactive region keeps no parent; a goal ending before it begins is
    ''' refused.
    ''' </summary>
    <Fact>
    Public Sub ParentsAndGoalDatesAreChecked()
      Dim territories As ISalesForceAutomationSalesTerritories = GetTerritories()
      Dim district As ISalesForceAutomationSalesTerritory = AddTerritory(territories, "DISTRICT")
      Assert.Equal(2, district.SalesTerritoryGroupLevelNumber)
      district.CurrentParentSalesTerritory = "CLOSEDREG"
      ' The parent is not kept: it reads back as an empty string, and an issue is raised.
      Assert.Equal("", district.CurrentParentSalesTerritory)
      Assert.Contains(district.ValidationIssues.Cast(Of IIssue)(), Function(i) TypeOf i Is API.Base.SalesForceAutomationInfo.CurrentParentSalesTerritoryIssue)

      ' The region goes into a second collection, so saving its goals does not involve the
      ' district above.
      Dim region As ISalesForceAutomationSalesTerritory = AddTerritory(GetTerritories(), "REGION")
      ' The goal begins in June and ends the January before, so Save refuses it.
      Dim backwards As ISalesForceAutomationSalesTerritoryGoal = AddGoal(region, New Date(2031, 6, 1), New Date(2031, 1, 1))
      Assert.False(region.Goals.Save())
      Assert.Contains(backwards.ValidationIssues.Cast(Of IIssue)(), Function(i) TypeOf i Is API.Base.SalesForceAutomationInfo.BeginAndEndDateIssue)
    End Sub

    ''' <summary>
    ''' A hierarchy link built under a district names the district's region with the region's
    ''' group and level, and is saved and read back so.
    ''' </summary>
    <Fact>
    Public Sub HierarchyLinkTakesItsParentsGroupAndLevel()
      Dim regions As ISalesForceAutomationSalesTerritories = GetTerritories()
      Dim region As ISalesForceAutomationSalesTerritory = AddTerritory(regions, "REGION")
      ' The region is saved before the district names it as its parent.
      CustomerTests.AssertSaved(regions)
      Dim territories As ISalesForceAutomationSalesTerritories = GetTerritories()
      Dim district As ISalesForceAutomationSalesTerritory = AddTerritory(territories, "DISTRICT")
      district.CurrentParentSalesTerritory = region.SalesTerritory
      ' The link is added with no fields set; what it holds after the save comes from the
      ' district's current parent.
      district.Hierarchies.AddNew()
      CustomerTests.AssertSaved(territories)

      Dim found As ISalesForceAutomationSalesTerritories = GetTerritories()
      found.Filter.Add("SalesTerritory", district.SalesTerritory)
      found.Fill()
      ' Exactly one territory is read back, and it has exactly one hierarchy link.
      Dim link As ISalesForceAutomationSalesTerritoryHierarchy = Assert.Single(Assert.Single(found.Cast(Of ISalesForceAutomationSalesTerritory)()).Hierarchies.Cast(Of ISalesForceAutomationSalesTerritoryHierarchy)())
      Assert.Equal(region.SalesTerritory, link.RelatedSalesTerritory)
      Assert.Equal("REGION", link.RelatedSalesTerritoryGroupCodeString)
      Assert.Equal(1, link.RelatedSalesTerritoryGroupLevelNumber)
    End Sub
  End Class
End Namespace

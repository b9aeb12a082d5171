' Checks that a business-intelligence membership goal is refused while its medium range equals its
' low range, saves once the medium range is raised, and can be read back by its category key.
' GetGoals connects before returning each new collection, so the test calls it a second time to
' get a separate collection for the read-back.
Imports Xunit
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX.API.Base.BusinessIntelligenceSystemInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A membership goal for the business-intelligence dashboards: its medium range (a percentage) must
  ''' lie above its low range.
  ''' </summary>
  Public Class BusinessIntelligenceTests
    Private Shared Function GetGoals() As IBusinessIntelligenceMembershipGoals
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.BusinessIntelligenceSystemInfo, "BusinessIntelligenceMembershipGoals"), IBusinessIntelligenceMembershipGoals)
    End Function

    <Fact>
    Public Sub MembershipGoalRangesRiseAndSave()
      Dim goals As IBusinessIntelligenceMembershipGoals = GetGoals()
      Dim goal As IBusinessIntelligenceMembershipGoal = goals.AddNew()
      goal.MemberGroupString = "REGULAR"
      goal.Level1 = "ALL"
      ' The category key is taken from NextNumber and is the only filter used for the read-back,
      ' so Assert.Single there depends on this key matching just the new goal.
      goal.CategoryKey = [Global].App.NextNumber("BIS_MEMBERSHIP_GOAL", "CATEGORY_KEY")
      goal.YearGoalValue = 1200
      goal.GoalLowRange = 40
      ' Medium equal to low (40 and 40) is not above it, so the save fails with exactly one issue.
      goal.GoalMediumRange = 40
      Assert.False(goals.Save())
      Assert.IsType(Of InvalidGoalRangeIssue)(Assert.Single(goals.ValidationIssues.Cast(Of Object)()))
      ' At 80 the medium range lies above the low range of 40, so the same collection now saves.
      goal.GoalMediumRange = 80
      CustomerTests.AssertSaved(goals)

      Dim found As IBusinessIntelligenceMembershipGoals = GetGoals()
      found.Filter.Add("CategoryKey", goal.CategoryKey.ToString())
      found.Fill()
      Dim saved As IBusinessIntelligenceMembershipGoal = Assert.Single(found.Cast(Of IBusinessIntelligenceMembershipGoal)())
      Assert.Equal("REGULAR", saved.MemberGroupString)
      Assert.Equal(80, saved.GoalMediumRange)
    End Sub
  End Class
End Namespace

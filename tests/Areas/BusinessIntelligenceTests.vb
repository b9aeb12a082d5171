Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Business intelligence's goals through Global and 006's rules: the membership goal a dashboard
  ''' measures a member group against.
  ''' </summary>
  Public Class BusinessIntelligenceTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Goals() As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.BusinessIntelligenceSystemInfo, "BusinessIntelligenceMembershipGoals")
    End Function

    ''' <summary>
    ''' A goal is saved with its yearly value and the default ranges, and read back; one whose
    ''' medium range is not above its low range is refused.
    ''' </summary>
    <Fact>
    Public Sub MembershipGoalIsSavedWithOrderedRanges()
      Dim all As IBusinessObjectCollection = Goals()
      Dim goal As IBusinessIntelligenceMembershipGoal = CType(all.AddNew(), IBusinessIntelligenceMembershipGoal)
      goal.MemberGroupString = "REGULAR"
      goal.Level1 = "ALL"
      goal.CategoryKey = Date.Now.Ticks Mod 1000000000
      goal.YearGoalValue = 1200
      Assert.True(all.Save(), AccountingTests.Issues(goal))

      Dim found As IBusinessObjectCollection = Goals()
      found.Filter.Add("CategoryKey", goal.CategoryKey.ToString())
      found.Fill()
      Dim read As IBusinessIntelligenceMembershipGoal = CType(Assert.Single(found), IBusinessIntelligenceMembershipGoal)
      Assert.Equal(1200L, read.YearGoalValue)
      Assert.Equal({50L, 75L}, {read.GoalLowRange, read.GoalMediumRange})

      read.GoalMediumRange = 50
      Assert.False(found.Save())
      Assert.IsType(Of CALNENIX.API.Base.BusinessIntelligenceSystemInfo.InvalidGoalRangeIssue)(Assert.Single(read.ValidationIssues))
    End Sub
  End Class
End Namespace

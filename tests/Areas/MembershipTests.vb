Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Base.MembershipInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A membership dues schedule set up in the back office: its details' basis ranges may not
  ''' overlap, a maximum amount may not fall below the minimum, and the approach is fixed once
  ''' details exist.
  ''' </summary>
  Public Class MembershipTests
    Private Shared Function GetSchedules() As IMembershipDuesSchedules
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipDuesSchedules"), IMembershipDuesSchedules)
    End Function

    <Fact>
    Public Sub DuesScheduleKeepsItsRangesApartAndSaves()
      Dim schedules As IMembershipDuesSchedules = GetSchedules()
      Dim schedule As IMembershipDuesSchedule = schedules.AddNew()
      schedule.Description = "Dues by income"
      schedule.BasisCategoryCodeString = "INCOME"
      schedule.BasisTypeCodeString = "VALUE"
      schedule.ScheduleApproachCodeString = "SCHEDULE"
      Dim low As IMembershipDuesScheduleDetail = schedule.Details.AddNew()
      low.BasisFrom = 0 : low.BasisTo = 100 : low.DuesAmount = 50 : low.MinAmount = 10 : low.MaxAmount = 5
      Dim high As IMembershipDuesScheduleDetail = schedule.Details.AddNew()
      high.BasisFrom = 50 : high.BasisTo = 200 : high.DuesAmount = 80
      schedule.ScheduleApproachCodeString = "COMMISSION"
      Assert.Equal("SCHEDULE", schedule.ScheduleApproachCodeString)

      Assert.False(schedules.Save())
      Dim issues As IEnumerable(Of Object) = schedules.ValidationIssues.Cast(Of Object)()
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidScheduleAmountIssue)
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidScheduleBasisIssue)
      low.MaxAmount = 20
      high.BasisFrom = 101
      CustomerTests.AssertSaved(schedules)

      Dim found As IMembershipDuesSchedules = GetSchedules()
      found.Filter.Add("ScheduleId", schedule.ScheduleId)
      found.Fill()
      Dim details As IMembershipDuesScheduleDetail() = Assert.Single(found.Cast(Of IMembershipDuesSchedule)()).Details.Cast(Of IMembershipDuesScheduleDetail)().OrderBy(Function(d) d.BasisFrom).ToArray()
      Assert.Equal({0D, 101D}, details.Select(Function(d) d.BasisFrom))
      Assert.Equal(10D, details(0).MinAmount)
    End Sub
  End Class
End Namespace

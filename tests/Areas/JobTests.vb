Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Background jobs: a job submitted from a user's setup of a reporting application, with the
  ''' setup's parameters, queue and priority, and the schedule that runs such a setup.
  ''' </summary>
  Public Class JobTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Area(name As String) As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ReportingInfo, name)
    End Function

    ''' <summary>
    ''' ReportingJobs.CreateJob makes a NEW job of the seeded setup, taking its priority, queue and
    ''' parameters and logging its first status; it is saved and read back by its numbered id.
    ''' </summary>
    <Fact>
    Public Sub JobIsCreatedFromItsSetupAndSaved()
      Dim jobs As IReportingJobs = CType(Area("ReportingJobs"), IReportingJobs)
      Dim job As IReportingJob = jobs.CreateJob("RENEWRPT", "MONTHLY", "NEW", "Monthly renewals")
      Assert.Equal(3, job.JobPriority)
      Assert.Equal("RENEWQ", job.JobQueueString)
      Assert.True(jobs.Save(), AccountingTests.Issues(job))

      Dim found As IReportingJobs = CType(Area("ReportingJobs"), IReportingJobs)
      found.Filter.Add("ReportingJobId", job.ReportingJobId.ToString())
      found.Fill()
      Dim saved As IReportingJob = Assert.Single(found.Cast(Of IReportingJob)())
      Assert.Equal("NEW", saved.StatusCodeString)
      Assert.Equal("ADMIN", saved.SubmittedBy)
      Dim parameter As IReportingJobParameter = Assert.Single(saved.Parameters.Cast(Of IReportingJobParameter)())
      Assert.Equal("REGION", parameter.ParameterName)
      Assert.Equal("WEST", parameter.ParameterValue)
      Assert.Equal("NEW", Assert.Single(saved.Statuses.Cast(Of IReportingJobStatus)()).StatusCodeString)
    End Sub

    ''' <summary>
    ''' A job that is not on hold is not released: ReleaseHold answers False and logs no status.
    ''' </summary>
    <Fact>
    Public Sub JobNotOnHoldIsNotReleased()
      Dim jobs As IReportingJobs = CType(Area("ReportingJobs"), IReportingJobs)
      Dim job As IReportingJob = jobs.CreateJob("RENEWRPT", "MONTHLY", "NEW", "Monthly renewals")
      Assert.True(jobs.Save(), AccountingTests.Issues(job))
      Assert.False(jobs.ReleaseHold("RENEWRPT", job.ReportingJobId))
      Assert.Equal("NEW", Assert.Single(job.Statuses.Cast(Of IReportingJobStatus)()).StatusCodeString)
    End Sub

    ''' <summary>
    ''' A weekly schedule starting in the past with no weekday is refused on both counts; starting
    ''' tomorrow on Mondays it is taken, and runs next on the first Monday from its start.
    ''' </summary>
    <Fact>
    Public Sub ScheduleStartsAheadOnAChosenDay()
      Dim schedule As IReportingScheduleSetup = CType(Area("ReportingScheduleSetupList").AddNew(), IReportingScheduleSetup)
      schedule.Application = "RENEWRPT"
      schedule.SetupCode = "MONTHLY"
      schedule.SchedulePatternCode = "W"
      schedule.ScheduleStartDate = Date.Today.AddDays(-1).AddHours(9)
      schedule.Validate()
      Dim issues As String = AccountingTests.Issues(schedule)
      Assert.Contains("Start Date cannot be less than current date.", issues)
      Assert.Contains("No Day has been selected for Weekly Schedule.", issues)

      Dim start As Date = Date.Today.AddDays(1).AddHours(9)
      schedule.ScheduleStartDate = start
      schedule.WeeklyMondayFlag = True
      schedule.Validate()
      Assert.True(schedule.ValidationIssues.ErrorCount = 0, AccountingTests.Issues(schedule))
      Assert.Equal(start.AddDays((8 - start.DayOfWeek) Mod 7), schedule.NextRunDate)
    End Sub
  End Class
End Namespace

Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.Base.ReportingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Reporting's job queues through Global and 006's rules: one queue is the default the reporting
  ''' server takes jobs for.
  ''' </summary>
  Public Class ReportingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Queues() As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ReportingInfo, "ReportingJobQueues")
    End Function

    ''' <summary>A queue saved, after Yes to replacing another default queue when one exists.</summary>
    Private Shared Function NewQueue(isDefault As Boolean) As IReportingJobQueue
      Dim all As IBusinessObjectCollection = Queues()
      Dim queue As IReportingJobQueue = CType(all.AddNew(), IReportingJobQueue)
      queue.JobQueue = "Q" & Date.Now.Ticks Mod 100000000
      queue.JobQueueName = "Queue " & queue.JobQueue
      queue.MaxJobsAllowed = 5
      queue.DefaultQueueFlag = isDefault
      queue.Validate()
      Dim replace As IIssue = queue.ValidationIssues(DefaultQueueExistsIssue.GetKey(queue))
      If replace IsNot Nothing Then replace.Responses.SelectedResponse = replace.Responses(StandardResponseEnum.Yes)
      Assert.True(all.Save(), AccountingTests.Issues(queue))
      Return queue
    End Function

    Private Shared Function Read(queue As String) As IReportingJobQueue
      Dim found As IBusinessObjectCollection = Queues()
      found.Filter.Add("JobQueue", queue)
      found.Fill()
      Return CType(Assert.Single(found), IReportingJobQueue)
    End Function

    ''' <summary>
    ''' A new default queue takes the default from the one before once the user says Yes; a queue
    ''' that is not the default saves while another is; and none may leave the queues without one.
    ''' </summary>
    <Fact>
    Public Sub OneQueueIsTheDefault()
      Dim first As IReportingJobQueue = NewQueue(True)
      Assert.Equal("Queue " & first.JobQueue, Read(first.JobQueue).JobQueueName)
      Dim second As IReportingJobQueue = NewQueue(True)
      Assert.False(Read(first.JobQueue).DefaultQueueFlag)
      Assert.True(Read(second.JobQueue).DefaultQueueFlag)
      NewQueue(False)

      ' The default queue given up leaves none.
      Dim all As IBusinessObjectCollection = Queues()
      all.Filter.Add("JobQueue", second.JobQueue)
      all.Fill()
      Dim last As IReportingJobQueue = CType(all(0), IReportingJobQueue)
      last.DefaultQueueFlag = False
      last.Validate()
      Assert.IsType(Of NoDefaultQueueIssue)(Assert.Single(last.ValidationIssues))
    End Sub

    ''' <summary>
    ''' A second setup of the seeded application made the default takes the default from the
    ''' seeded setup once the user says Yes.
    ''' </summary>
    <Fact>
    Public Sub SetupConfirmedAsTheDefaultTakesItOver()
      Dim apps As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ReportingInfo, "ReportingApplications")
      apps.Filter.Add("Application", "RENEWRPT")
      apps.Fill()
      Dim setups As IReportingUserSetupList = CType(Assert.Single(apps), IReportingApplication).UserSetupList
      Dim monthly As IReportingUserSetup = CType(setups.FindObject("SetupCode", "MONTHLY"), IReportingUserSetup)
      Assert.True(monthly.DefaultFlag)
      Dim weekly As IReportingUserSetup = setups.AddNew()
      weekly.SetupCode = "WEEKLY"
      [Global].App.AutoResponses.Add(apps.ItemType, GetType(ConfirmDefaultFlagChangeIssue), StandardResponseEnum.Yes)
      Try
        weekly.DefaultFlag = True
      Finally
        [Global].App.AutoResponses.Remove(apps.ItemType, GetType(ConfirmDefaultFlagChangeIssue))
      End Try
      Assert.True(weekly.DefaultFlag)
      Assert.False(monthly.DefaultFlag)
    End Sub
  End Class
End Namespace

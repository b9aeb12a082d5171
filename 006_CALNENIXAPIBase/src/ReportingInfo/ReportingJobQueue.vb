' Keeps a single default reporting job queue and reorders the jobs waiting in a queue. Validate
' compares this queue's DefaultQueueFlag with the database through IsDefaultQueueExisting. It asks
' through DefaultQueueExistsIssue whether another queue's default should be cleared, and a Yes
' sets _IsDefaultQueuesAlreadyExists. GetCommands reads that field, so Validate must run first:
' the update that clears the other defaults is queued ahead of this queue's own save.
' AdjustPriority swaps JobPriority values between neighbouring jobs in the lazily loaded
' JobsInProcess list.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.Shared
Imports CALNENIX.SqlObjects

Namespace ReportingInfo
  <Serializable()> Public Class ReportingJobQueue
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingJobQueue

    ''' <summary>
    ''' Filled on first read of JobsInProcess and then reused, so later changes to the jobs in the
    ''' database are not reloaded.
    ''' </summary>
    Private _JobsInProcess As IReportingJobs
    Private _JobQueues As IReportingJobQueues
    ''' <summary>
    ''' Set only by a Yes answer in Validate, and cleared once GetCommands has queued the update.
    ''' </summary>
    Private _IsDefaultQueuesAlreadyExists As Boolean

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

    End Sub

#End Region   ' Constructors

#Region " Properties "

    Public Overrides ReadOnly Property JobsInProcess As IReportingJobs
      Get
        ' Only jobs with status "New" in this queue are loaded.
        If _JobsInProcess Is Nothing Then
          Dim Jobs As IReportingJobs = CType(GetCollection(NamespaceEnum.ReportingInfo, "ReportingJobs"), IReportingJobs)
          Jobs.Filter.Add("StatusCode", "New")
          Jobs.Filter.Add("JobQueue", Me.JobQueue)
          Jobs.Fill()
          _JobsInProcess = Jobs
        End If
        Return _JobsInProcess
      End Get
    End Property

    Public Overrides ReadOnly Property JobQueues As IReportingJobQueues
      Get
        If _JobQueues Is Nothing Then
          Dim Queues As IReportingJobQueues = CType(GetCollection(NamespaceEnum.ReportingInfo, "ReportingJobQueues"), IReportingJobQueues)
          Queues.Fill()
          _JobQueues = Queues
        End If
        Return _JobQueues
      End Get
    End Property

#End Region ' Properties

#Region " Methods "

#Region " Validate "

    Public Overrides Sub Validate()

      MyBase.Validate()

      ' Raised when this queue is not the default and no other queue is the default either.
      NoDefaultQueueIssue.Assert(Not (Me.DefaultQueueFlag OrElse Me.IsDefaultQueueExisting()), Me)

      _IsDefaultQueuesAlreadyExists = False

      ' An issue still in the collection here is one raised by an earlier Validate call.
      Dim DefaultQueueExistsIssueBase As IIssue = Me.ValidationIssues.Item(DefaultQueueExistsIssue.GetKey(Me))
      If DefaultQueueExistsIssueBase IsNot Nothing Then
        With DefaultQueueExistsIssueBase
          If Not DefaultQueueExistsIssueBase.Responded Then
            ' With no answer yet, the field stays False and the issue stays in place.
            Exit Sub
          End If
          If DefaultQueueExistsIssueBase.Response.StandardResponseValue = StandardResponseEnum.Yes Then
            _IsDefaultQueuesAlreadyExists = True
          Else
            ' Any answer other than Yes keeps the other default and drops this queue's flag.
            Me.DefaultQueueFlag = False
          End If
          ' The issue is removed once answered, so the next Validate asks again if the conflict
          ' remains.
          Me.ValidationIssues.Remove(DefaultQueueExistsIssueBase)
        End With
      Else
        DefaultQueueExistsIssue.Assert(Me.DefaultQueueFlag AndAlso Me.IsDefaultQueueExisting(), Me)
      End If

    End Sub

#End Region ' Valide

#Region " GetCommands "

    Public Overrides Function GetCommands() As IRequestSet

      Dim Commands As IRequestSet = New DataAccess.RequestSet
      Dim Request As New DataAccess.UpdateRequest

      ' Any open validation issue blocks the update, even when the answer was Yes.
      If _IsDefaultQueuesAlreadyExists AndAlso ValidationIssues.Count = 0 Then

        With Request
          .TableName = "TRS_JOB_QUEUE"
          .AddColumn("DEFAULT_QUEUE_FLAG", Common.Functions.QuoteString("N"))
          .AddColumn("MODOPER", Common.Functions.QuoteString(App.Context.UserId))
          .AddColumn("MODDATE", Common.Functions.QuoteString(Functions.InvariantDateFormat(ServerDateTime.Date)))
          ' Every queue except this one gets DEFAULT_QUEUE_FLAG 'N'.
          .AddCondition($"JOB_QUEUE <> {Common.Functions.QuoteString(Me.JobQueue)}")
        End With

        If Commands IsNot Nothing Then
          Commands.Add(Request)
        End If

        'since the command is added, then the flag is reset.
        _IsDefaultQueuesAlreadyExists = False

      End If

      ' The base commands are added after the update, so they run after the other defaults are
      ' cleared.
      Commands.Add(MyBase.GetCommands())

      Return Commands

    End Function

#End Region ' GetCommands

#Region " AdjustPriority "
    ''' <summary>
    ''' Returns False when JobID is not in the list or is its last entry.
    ''' </summary>
    Public Overrides Function AdjustPriority(ByVal JobID As Long, ByVal IncreasePriority As Boolean) As Boolean
      Dim count As Integer = 0
      Dim NextPriority As Long
      ' -1 means the job has not been found yet.
      Dim CurrentPriority As Long = -1
      Dim List As List(Of CALNENIX.API.Core.IBusinessObject)
      Dim SwappedJob As IReportingJob
      'Need to increase the Priority
      If IncreasePriority Then
        ' An ascending sort swaps the job with the next larger JobPriority; a descending sort
        ' swaps it with the next smaller one.
        List = JobsInProcess.GetSortedList("JobPriority", System.ComponentModel.ListSortDirection.Ascending)
      Else 'Need to decrease the Priority
        List = JobsInProcess.GetSortedList("JobPriority", System.ComponentModel.ListSortDirection.Descending)
      End If
      If List IsNot Nothing AndAlso List.Count > 0 Then
        For Each VeryOldJobsInProcess As IReportingJob In List
          count += 1
          If VeryOldJobsInProcess.ReportingJobId = JobID Then
            CurrentPriority = VeryOldJobsInProcess.JobPriority
          Else
            ' Example: with ascending priorities 1, 2, 3 and JobID at 2, the job gets 3 and the
            ' job holding 3 gets 2.
            If CurrentPriority <> -1 Then
              NextPriority = VeryOldJobsInProcess.JobPriority
              ' The swap is written to ReportingJobs as well as to the sorted list.
              SwappedJob = CType(ReportingJobs.FindObject("ReportingJobId", JobID), IReportingJob)
              SwappedJob.JobPriority = CInt(NextPriority)
              SwappedJob = CType(ReportingJobs.FindObject("ReportingJobId", VeryOldJobsInProcess.ReportingJobId), IReportingJob)
              SwappedJob.JobPriority = CInt(CurrentPriority)

              VeryOldJobsInProcess.JobPriority = CInt(CurrentPriority)
              ' count - 2 is the entry just before the current one, which is the job being moved.
              CType(List.Item(count - 2), IReportingJob).JobPriority = CInt(NextPriority)
              AdjustPriority = True
              Exit For
            End If

          End If
        Next
      End If
    End Function
#End Region

#Region " IsDefaultQueueExisting "
    Public Function IsDefaultQueueExisting() As Boolean

      Dim Request As New CALNENIX.SqlObjects.ExistsRequest("TRS_JOB_QUEUE")
      With Request
        .Tables.Add("TRS_JOB_QUEUE")
        .QueryParameters.Add("TRS_JOB_QUEUE", "DEFAULT_QUEUE_FLAG", "DEFAULT_QUEUE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal)
        ' Finds rows flagged 'Y' in other queues, so this queue's own flag does not count.
        .QueryParameters.Add("TRS_JOB_QUEUE", "JOB_QUEUE", "JOB_QUEUE", Me.JobQueue, ParameterDirection.Input, QueryOperatorType.NotEqual)
      End With
      Dim qr As IQueryResult = App.Execute(Request)
      ' A failed query or one that returns no table falls through and returns False.
      If qr IsNot Nothing AndAlso qr.Success AndAlso qr.DataSet IsNot Nothing AndAlso qr.DataSet.Tables.Count > 0 Then
        Return qr.DataSet.Tables(0).Rows.Count > 0
      End If
    End Function
#End Region

#End Region ' Methods

  End Class
End Namespace

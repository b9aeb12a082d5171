' Manages reporting jobs: submitting, resubmitting, cancelling and releasing held jobs, with
' permission checks and a check against the job table for jobs still active. ReportingJobs keeps
' the job it is working on in a shared field. FindObject or AddNew sets that field at the start of
' each operation, and the private helpers (parameter, file and status creation, cancel and
' release) act on whatever it holds, so the lookup must come before them. Status changes are made
' in memory, each with a history row, and are written by the public method's Save call. The other
' classes block printer deletion while a printer is in use, substitute parameter defaults into
' list SQL, and turn a date mask into a date through a stored procedure.
Imports System.Runtime.Serialization
Imports System.Text
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Generated.ReportingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Common.Utilities

Namespace ReportingInfo

  ''' <summary>
  ''' Job collection whose public operations check the user's RUN permission on the application
  ''' before they change or create a job.
  ''' </summary>
  <Serializable()>
  Public Class ReportingJobs
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingJobs

    ''' <summary>
    ''' Current job shared by the methods below; each lookup or AddNew replaces it, so a helper
    ''' called after another lookup acts on the newer job.
    ''' </summary>
    Dim oReportingJob As CALNENIX.API.ReportingInfo.IReportingJob
    Dim oReportJobParameter As CALNENIX.API.ReportingInfo.IReportingJobParameter
    Dim oReportJobFile As CALNENIX.API.ReportingInfo.IReportingJobFile
    Dim oReportingJobStatus As CALNENIX.API.ReportingInfo.IReportingJobStatus

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; it only forwards to the
    ''' base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>Creates a new instance of a BusinessObject</summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary> Just used to initialize a business object - do not use to find an existing one </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Overrides Function AlreadyRunning(Application As String, Optional DesiredStartTime As String = "") As Boolean

      Dim bolAlreadyRunning As Boolean = False

      ' Counts TRS_JOB rows for the application whose status is not in this list, so any NEW,
      ' STARTED, RUNNING, CANCEL REQUEST or other unlisted status counts as running. HOLD is
      ' listed, so a held job never blocks another run.
      bolAlreadyRunning = GetTRSJobs(Application, "'FAILED','COMPLETED','PURGE_REQUEST','PRINT FAILED','PRINT COMPLETE', 'ABORTED', 'CANCEL COMPLETE', 'CANCEL FAILED', 'HOLD'")
      Return bolAlreadyRunning

    End Function

    ''' <summary>Cancel a job</summary>
    Public Overrides Function CancelJob(Application As String, lngJobId As Long) As Boolean
      Dim isSuccess As Boolean
      ' Returns False both when the job already has a finished status in its history (via Exit
      ' Function) and when it cannot be cancelled; True only after the cancel is saved.
      Try
        If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN") Then
          Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not permission to submit this job")
        End If

        oReportingJob = FindObject("ReportingJobId", lngJobId)

        If oReportingJob.CanCancelJob Then
          ' Exit Function leaves isSuccess at its default False, so a job with a COMPLETED or
          ' CANCEL COMPLETE history entry is reported as not cancelled, and nothing is saved.
          If CheckStatus(Application, lngJobId).Equals(True) Then Exit Function
          ' CancelJobId repeats the lookup and records the status change in memory; Save must
          ' follow to persist both the history row and the new status.
          CancelJobId(lngJobId)
          Save()
          isSuccess = True
        Else
          CanNotCacelJobIssue.Assert(True, oReportingJob)
        End If
      Catch ex As Exception
        Throw
      End Try

      Return isSuccess

    End Function

    ''' <summary>Release a job from being on hold</summary>
    ''' <param name="lngJobId">ID of the Job to be reset</param>
    ''' <returns>True if the old job was successfully released</returns>
    Public Overrides Function ReleaseHold(Application As String, lngJobId As Long) As Boolean
      ' Holds the application's AllowConcurrentRunsFlag, despite its name; when the flag is set,
      ' the running-job check is skipped.
      Dim bolAlreadyRunning As Boolean = False

      If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN") Then
        Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not permission to submit this job")
      End If
      ' A job that ever had a CANCEL REQUEST entry in its history is never released.
      If IsJobCancelRequested(Application, lngJobId) Then Return False
      Dim oRptApp As IReportingApplication = GetTRSApplication(Application)

      bolAlreadyRunning = oRptApp.AllowConcurrentRunsFlag
      ' Example: if concurrent runs are not allowed and another job for the application is
      ' RUNNING, the release is refused and the held job stays on HOLD.
      If Not bolAlreadyRunning AndAlso AlreadyRunning(Application) Then
        Return False
      End If

      oReportingJob = FindObject("ReportingJobId", lngJobId)
      ' Only a job whose current status is HOLD can be released; any other status returns False
      ' without changes.
      If Not StringsEqual(oReportingJob.StatusCodeString, "HOLD") Then Return False

      ReleaseJobId(lngJobId)
      Save()
      Return True

    End Function

    ''' <summary>Resubmits a previously completed job.</summary>
    Public Overrides Function ReSubmitJob(Application As String, lngJobId As Long) As Long

      ' Returns the new job's id, or 0 when concurrent runs are not allowed and another job for
      ' the application is active.
      Dim bolAlreadyRunning As Boolean = False
      ' This local shadows the class field; CreateJob sets the field and returns the same job, so
      ' both refer to the new copy.
      Dim oReportingJob As IReportingJob
      Dim oReportingJobSelect As IReportingJob

      Try
        If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN") Then
          Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not permission to submit this job")
        End If

        Dim oRptApp As IReportingApplication = GetTRSApplication(Application)

        bolAlreadyRunning = oRptApp.AllowConcurrentRunsFlag

        If Not bolAlreadyRunning AndAlso AlreadyRunning(Application) Then
          Return 0
        End If

        oReportingJobSelect = FindObject("ReportingJobId", lngJobId)

        With oReportingJobSelect
          ' Passing the old id as ParentJobId makes CreateJobParameters copy the old job's
          ' parameter values instead of the user setup defaults; the start time is left empty.
          oReportingJob = CreateJob(.Application, .SetupCode, "NEW", .Description, .JobPriority, .JobQueueString, .PrinterName, "", lngJobId)
        End With

        Save()
        ' The id is read after Save, so any value the save assigns is the one returned.
        Return oReportingJob.ReportingJobId
      Catch ex As Exception
        Throw
      End Try

    End Function

    ''' <summary>Creates a TRS_JOB object from a TRS_SETUP object for submition.</summary>
    Public Overrides Function CreateJob(Application As String, SetupCode As String, JobStatus As String, SetupDesc As String, Optional JobPriority As Integer = 0, Optional JobQueue As String = "", Optional Printer As String = "", Optional DesiredStartTime As String = "", Optional ParentJobId As Long = 0, Optional UserSetup As IReportingUserSetup = Nothing) As IReportingJob

      ' Builds the job in layers: user setup defaults first, then any non-empty arguments, then
      ' the default queue if none is set yet. Parameter, file and status rows are added
      ' afterwards, because those helpers read the job through the shared field.
      If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN") Then
        Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not permission to submit this job")
      End If

      oReportingJob = AddNew()

      With oReportingJob
        .Application = Application
        .SetupCode = SetupCode
        .SubmittedBy = [Global].App.Context.UserId
        .Description = SetupDesc
        ' These reads go through the new job's UserSetup, which is expected to follow from
        ' Application and SetupCode assigned just above.
        .JobPriority = .UserSetup.JobPriority
        .PrinterName = .UserSetup.PrinterName.Code
        .JobQueue.Code = .UserSetup.JobQueue.Code

        ' Example: JobPriority 0 keeps the setup's priority, while 5 replaces it; empty JobQueue
        ' or Printer strings keep the setup values.
        If JobPriority > 0 Then .JobPriority = JobPriority
        If JobQueue.Length > 0 Then .JobQueue.Code = JobQueue
        If Printer.Length > 0 Then .PrinterName = Printer
        ' A start time that does not parse as a date is ignored silently.
        If DesiredStartTime.Length > 0 AndAlso IsDate(DesiredStartTime) Then .DesiredStartTime = CDate(DesiredStartTime)
        ' Fallback queue when neither the setup nor the caller gave one; it may still be empty if
        ' no active default queue exists.
        If .JobQueueString.Length = 0 Then .JobQueue.Code = GetDefaultQueue()

        If ParentJobId > 0 Then .ParentJobId = ParentJobId

        ' An empty status becomes NEW before it is used for both the job's status code and its
        ' first history row.
        If JobStatus.Length = 0 Then JobStatus = "NEW"

        .StatusCode = .StatusCode.List(JobStatus).ToCodeObject
      End With

      ' An explicit UserSetup only affects where parameters come from; files always come from the
      ' job's own setup.
      CreateJobParameters(ParentJobId, UserSetup)
      CreateJobFiles()
      CreateJobStatus(JobStatus)

      Return oReportingJob
    End Function

    ''' <summary>
    ''' Returns the first active queue flagged as default, or an empty string when there is none.
    ''' </summary>
    Private Function GetDefaultQueue() As String
      Dim rptJobQueues As CALNENIX.API.ReportingInfo.IReportingJobQueues = GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingJobQueues")

      With rptJobQueues
        .FillMode = CALNENIX.Enumerations.CollectionFillModeEnum.FillModeFiltered
        .Filter.Add("ActiveFlag", "Y")
        .Filter.Add("DefaultQueueFlag", "Y")
        .Fill()
      End With

      If rptJobQueues.Count > 0 Then
        Return rptJobQueues.Item(0).JobQueue
      Else
        Return ""
      End If
    End Function

    ''' <summary>
    ''' For date parameters (datatype D), a literal date is normalised to invariant format and
    ''' anything else is treated as a date mask. Non-date or unmatched parameters return the default
    ''' as stored.
    ''' </summary>
    Private Function GetDefaultValue(oRptUserParam As CALNENIX.API.ReportingInfo.IReportingUserParameter) As String
      Dim oRptApplicationParameter As CALNENIX.API.ReportingInfo.IReportingApplicationParameter
      Dim strDefaultValue As String = Nothing
      'Defect#7784 : Set Dates from array field based on User Preference date.
      oRptApplicationParameter = oRptUserParam.ApplicationParameters.FindObject("ParameterName", oRptUserParam.ParameterName)
      ' The matching application parameter decides the datatype; when none is found, the value is
      ' passed through unchanged.
      If oRptApplicationParameter IsNot Nothing AndAlso oRptApplicationParameter.DatatypeCodeString = "D" Then
        ' An empty date default leaves the result as Nothing.
        If Not oRptUserParam.DefaultValue.Equals(String.Empty) Then
          If CALNENIX.Common.Functions.IsDate(oRptUserParam.DefaultValue) Then
            strDefaultValue = CALNENIX.Common.Functions.InvariantDateFormat(oRptUserParam.DefaultValue)
          Else
            ' Mask resolution goes through the stored procedure in ReportingCommon; an unresolved
            ' mask yields the default Date value, which is then formatted.
            strDefaultValue = CALNENIX.Common.Functions.InvariantDateFormat(CALNENIX.API.Base.ReporingInfo.ReportingCommon.GetSelectedDate(oRptUserParam.DefaultValue, BusinessContext.OrgId))
          End If
        End If
      Else
        strDefaultValue = oRptUserParam.DefaultValue
      End If
      Return strDefaultValue
    End Function


    ''' <summary>
    ''' A new job takes its parameters from the user setup; a resubmitted job copies the parent
    ''' job's values, so the rerun uses the same inputs.
    ''' </summary>
    Private Sub CreateJobParameters(ParentJobId As Long, Optional UserSetup As ReportingUserSetup = Nothing)
      Dim oParentJob As IReportingJob
      Dim oUserSetup As ReportingUserSetup

      If UserSetup IsNot Nothing Then
        oUserSetup = UserSetup
      Else
        oUserSetup = oReportingJob.UserSetup
      End If

      If ParentJobId = 0 Then
        For Each oReportParam As CALNENIX.API.ReportingInfo.IReportingUserParameter In oUserSetup.Parameters
          oReportJobParameter = oReportingJob.Parameters.CreateNew
          With oReportJobParameter
            .ParameterName = oReportParam.ParameterName
            'Defect #7756 : setting default date from array field.
            .ParameterValue = GetDefaultValue(oReportParam)
          End With
          oReportingJob.Parameters.Add(oReportJobParameter)
        Next

      Else
        ' Replaces the shared field with the parent, so the next loop must use the new job
        ' captured in oReportingJob.Parameters.
        oParentJob = FindObject("ReportingJobId", ParentJobId)

        For Each oReportParam As CALNENIX.API.ReportingInfo.IReportingJobParameter In oParentJob.Parameters
          oReportJobParameter = oReportingJob.Parameters.CreateNew
          With oReportJobParameter
            .ParameterName = oReportParam.ParameterName
            ' Parent values that parse as dates are rewritten in invariant format; other values
            ' are copied as they are.
            If CALNENIX.Common.Functions.IsDate(oReportParam.ParameterValue) Then
              .ParameterValue = CALNENIX.Common.Functions.InvariantDateFormat(oReportParam.ParameterValue)
            Else
              .ParameterValue = oReportParam.ParameterValue
            End If
          End With
          oReportingJob.Parameters.Add(oReportJobParameter)
        Next
      End If

    End Sub

    ''' <summary>
    ''' Copies each user-setup file onto the job; a file with no printer of its own inherits the
    ''' job's printer.
    ''' </summary>
    Private Sub CreateJobFiles()

      For Each oFile As CALNENIX.API.ReportingInfo.IReportingUserFile In oReportingJob.UserSetup.Files
        oReportJobFile = oReportingJob.Files.AddNew
        With oReportJobFile
          .FileSeq = oFile.FileSeq
          .FileTypeCode = oFile.FileTypeCode
          .FileName = oFile.FileName
          If oFile.PrinterName.Length > 0 Then
            .PrinterName = oFile.PrinterName
          Else
            .PrinterName = oReportingJob.PrinterName
          End If
          .PrintStyleCode = oFile.PrintStyleCode
          .PrintFlag = oFile.PrintFlag
          .Copies = oFile.Copies
        End With
      Next

    End Sub

    ''' <summary>
    ''' Appends a history row for the given status, stamped with server time, to the current job; it
    ''' does not change the job's own status code.
    ''' </summary>
    Private Sub CreateJobStatus(JobStatus As String)
      Dim oReportJobStatus As IReportingJobStatus = oReportingJob.Statuses.CreateNew

      With oReportJobStatus
        .StatusCode = .StatusCode.List(JobStatus).ToCodeObject
        .Description = .StatusCode.List(JobStatus).Description
        .StatusTimestamp = [Global].App.ServerDateTime
        .LogMessage = ""
      End With

      oReportingJob.Statuses.Add(oReportJobStatus)

    End Sub

    ''' <summary>Checks job to see in what status it is in</summary>
    Public Function CheckStatus(Application As String, lngJobId As Long) As Boolean

      ' Scans the whole status history, not just the current status, so a job that once reached
      ' PRINT REQUEST still returns True after later changes.
      oReportingJob = FindObject("ReportingJobId", lngJobId)

      With oReportingJob.Statuses

        For Each oReportJobStatus As IReportingJobStatus In oReportingJob.Statuses
          If StringsEqual(oReportJobStatus.StatusCodeString, "COMPLETED") Or
              StringsEqual(oReportJobStatus.StatusCodeString, "PRINT COMPLETE") Or
              StringsEqual(oReportJobStatus.StatusCodeString, "PRINT FAILED") Or
              StringsEqual(oReportJobStatus.StatusCodeString, "PRINT REQUEST") Or
              StringsEqual(oReportJobStatus.StatusCodeString, "CANCEL COMPLETE") Or
              StringsEqual(oReportJobStatus.StatusCodeString, "CANCEL FAILED") Then

            ' With no matching entry, the function ends without a Return and yields False.
            Return True
          End If
        Next

      End With

    End Function

    Public Overrides Function IsJobCancelRequested(Application As String, lngJobId As Long) As Boolean

      ' Returns True if any history row is CANCEL REQUEST, otherwise falls through to False.
      oReportingJob = FindObject("ReportingJobId", lngJobId)

      With oReportingJob.Statuses

        For Each oReportJobStatus As IReportingJobStatus In oReportingJob.Statuses

          If StringsEqual(oReportJobStatus.StatusCodeString, "CANCEL REQUEST") Then
            Return True
          End If

        Next

      End With

    End Function

    ''' <summary>
    ''' Clears and refills the current job's Statuses with rows whose code is in JobStatus. The
    ''' argument is placed inside IN ( ) as is, so the caller must pass an already quoted list such
    ''' as 'NEW','HOLD'.
    ''' </summary>
    Private Function GetJobStatus(Application As String, lngJobId As Long, JobStatus As String) As IReportingJobStatus
      Dim oReportJobStatuses As IReportingJobStatuses

      oReportingJob = FindObject("ReportingJobId", lngJobId)
      oReportJobStatuses = oReportingJob.Statuses

      With oReportJobStatuses
        .Clear()
        .Filter.Reset()
        .FillMode = Enumerations.CollectionFillModeEnum.FillModeFiltered

        .Filter.Add(New FilterItem(" Status_Code in ( " & _
                                   "" & JobStatus & "" & _
                                   " ) "))
        .Fill(True)
      End With

      Return oReportJobStatuses

    End Function

    ''' <summary>
    ''' Always logs a CANCEL REQUEST history row. A NEW job is cancelled outright, a started,
    ''' running or print-requested job only moves to CANCEL REQUEST, and other statuses keep their
    ''' code.
    ''' </summary>
    Private Sub CancelJobId(ByVal lngJobId As Long)
      oReportingJob = FindObject("ReportingJobId", lngJobId)
      CreateJobStatus("CANCEL REQUEST")

      With oReportingJob
        Select Case .StatusCodeString.ToUpper
          Case "NEW"
            .StatusCode = .StatusCode.List("CANCEL COMPLETE").ToCodeObject
          Case "STARTED", "RUNNING", "PRINT REQUEST"
            .StatusCode = .StatusCode.List("CANCEL REQUEST").ToCodeObject
        End Select
      End With
    End Sub

    ''' <summary>
    ''' Logs a NEW history row; the job's status changes only when it is currently HOLD, which
    ''' ReleaseHold has already checked.
    ''' </summary>
    Private Sub ReleaseJobId(ByVal lngJobId As Long)
      Dim ostr As String

      oReportingJob = FindObject("ReportingJobId", lngJobId)

      CreateJobStatus("NEW")

      With oReportingJob
        ostr = .StatusCodeString.ToUpper
        Select Case ostr
          Case "HOLD"
            .StatusCode = .StatusCode.List("NEW").ToCodeObject
        End Select
      End With
    End Sub

    ''' <summary>
    ''' Returns True when at least one TRS_JOB row for the application has a status outside
    ''' JobStatus. JobStatus goes into NOT IN ( ) unescaped, so it must be a quoted, comma-separated
    ''' list.
    ''' </summary>
    Private Function GetTRSJobs(Application As String, Optional JobStatus As String = "") As Boolean
      Dim ds As DataSet
      Dim rs As CALNENIX.Interfaces.IResultSet
      ' Raptor datadictionary\3NF\tables\TRS_JOB.prc

      'Defect #13589 /11251 : "Condition fails to detect existing job running.
      Dim select1 As New CALNENIX.DataAccess.SelectRequest
      With select1
        Try
          .AddColumn(" COUNT (1) ")
          .AddTable(" TRS_JOB ", "")
          ' Single quotes in the application name are doubled, and Nothing is treated as an empty
          ' name.
          .AddCondition(String.Format(" Application = '{0}' ", If(Application, "").Replace("'", "''")))
          .AddCondition(String.Format(" Status_Code Not in ({0}) ", JobStatus))

          rs = [Global].App.GetData(select1)
          ds = rs.Unpack
          ' COUNT(1) returns one row; any value above zero means an active job exists.
          If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso CInt(ds.Tables(0).Rows(0)(0)) > 0 Then
            Return True
          Else
            Return False
          End If
        Catch ex As SystemException
          ' A SystemException is recorded as a validation issue on this collection and then
          ' rethrown, so callers still see the failure.
          Me.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message + " AlreadyRunning " + Me.GetType().ToString))
          Throw
        Finally
          select1 = Nothing
          rs = Nothing
          ds = Nothing
        End Try
      End With

    End Function


    ''' <summary>
    ''' Returns the first application record whose name matches; the name's quotes are doubled for
    ''' the filter.
    ''' </summary>
    Private Function GetTRSApplication(Application As String) As IReportingApplication
      Dim rptApps As CALNENIX.API.ReportingInfo.IReportingApplications = GetCollection(Enumerations.NamespaceEnum.ReportingInfo, "ReportingApplications")

      With rptApps
        .Clear()
        .Filter.Reset()
        .FillMode = Enumerations.CollectionFillModeEnum.FillModeFiltered

        .Filter.Add(New FilterItem(" Application = '" & _
                                   "" & If(Application, "").Replace("'", "''") & "" & _
                                   "'"))
        .Fill()
      End With

      Return rptApps.Item(0)

    End Function

  End Class

  ''' <summary>
  ''' Printer collection that refuses removal of printers still in use.
  ''' </summary>
  <Serializable()>
  Public Class ReportingPrinters
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingPrinters

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' When the printer is in use, the validation issue is asserted and MyBase.RemoveItem is not
    ''' called.
    ''' </summary>
    Protected Overrides Sub RemoveItem(index As Integer)

      If IsPrinterDeleteValid(Me.Item(index)) Then
        MyBase.RemoveItem(index)
      Else
        DeleteOfPrinterNotAllowedIssue.Assert(True, Me.Item(index))
      End If
    End Sub

    ''' <summary>
    ''' A printer is in use when any user setup or any user file refers to it.
    ''' </summary>
    Private Function IsPrinterDeleteValid(Item As CALNENIX.API.ReportingInfo.IReportingPrinter) As Boolean
      Dim bolRetVal As Boolean = True

      If Item.UserSetupList.Count > 0 OrElse Item.UserFiles.Count > 0 Then
        bolRetVal = False
      End If

      Return bolRetVal
    End Function
  End Class

  ''' <summary>
  ''' User parameter collection that substitutes #name# tokens in list SQL with those parameters'
  ''' default values.
  ''' </summary>
  <Serializable()>
  Public Class ReportingUserParameters
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingUserParameters
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Example: "where d = '#FromDate#'" yields the token #FromDate#, which matches the parameter
    ''' FromDate and is replaced by its default with quotes doubled. Tokens with no matching
    ''' parameter stay in the SQL as they are.
    ''' </summary>
    Public Overrides Function GetProcessedListSQL(ByVal SQLString As String) As String
      Dim arrParameters() As String
      Dim oListItem As IBusinessObject = Nothing
      arrParameters = GetArrayParameters(SQLString)
      If arrParameters.Length > 0 Then
        For Each sPamameter As String In arrParameters
          oListItem = Me.FindObject("ParameterName", sPamameter.Replace("#", ""))
          If oListItem IsNot Nothing Then
            SQLString = SQLString.Replace(sPamameter, DirectCast(oListItem, API.ReportingInfo.IReportingUserParameter).DefaultValue.ToString.Replace("'", "''"))
          End If
        Next
      End If
      Return SQLString
    End Function

    Public Overrides Sub Fill()
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Collects text between pairs of # characters. The first # starts a token, the second closes
    ''' it and a comma is added. For "a #P1# b #P2#", this builds "#P1#,#P2#,", then drops the final
    ''' comma and splits into two tokens.
    ''' </summary>
    Private Function GetArrayParameters(ByVal strStmt As String) As String()
      Dim strChar As String
      Dim addSingleQuote As Boolean
      Dim addComma As Boolean
      Dim sb As New StringBuilder
      For index As Integer = 0 To strStmt.Length - 1 Step 1
        strChar = strStmt.Substring(index, 1)
        If strChar = "#" Then
          If addComma = True Then
            addSingleQuote = True
          Else
            addComma = True
          End If
        End If
        If addComma = True Then
          sb.Append(strChar)
          If addSingleQuote = True Then
            sb.Append(",")
            addComma = False
            addSingleQuote = False
          End If
        End If
      Next
      ' No # in the statement gives an empty array, so the caller skips substitution.
      If sb.Length = 0 Then Return New String() {}
      Return sb.ToString.Substring(0, sb.Length - 1).Split(",")
    End Function
  End Class


End Namespace

Namespace ReporingInfo
  ''' <summary>
  ''' Shared helper that resolves a date mask for an organisation through the database.
  ''' </summary>
  <Serializable()>
  Public Class ReportingCommon
    ''' <summary>
    ''' Returns the default Date value when the mask is empty, the procedure fails or returns no
    ''' rows, or the returned text does not parse.
    ''' </summary>
    Public Shared Function GetSelectedDate(ByVal DateMask As String, ByVal OrgId As String) As DateTime
      Dim strDate As String = String.Empty
      Dim sdRetDate As Date

      If Not String.IsNullOrEmpty(DateMask) Then
        Dim storedProcedure As SqlObjects.IStoredProcedureRequest = New SqlObjects.StoredProcedureRequest("GetSelectedDate_SP")
        storedProcedure.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_mask_of_selection", DateMask, ParameterDirection.Input))
        storedProcedure.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_date", strDate, ParameterDirection.Output))
        storedProcedure.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_org_id", OrgId, ParameterDirection.Input))
        Dim queryRequest As SqlObjects.IQueryRequest = New SqlObjects.QueryRequest(storedProcedure, Nothing)
        Dim qr As SqlObjects.IQueryResult = [Global].App.Execute(queryRequest)
        If qr.Success AndAlso qr.DataSet IsNot Nothing AndAlso qr.DataSet.Tables.Count > 0 AndAlso qr.DataSet.Tables(0).Rows.Count > 0 Then
          ' The result is read from the ParameterValue column of the first row, not from the
          ' output parameter object.
          strDate = CStr(qr.DataSet.Tables(0).Rows(0)("ParameterValue"))
          Date.TryParse(strDate, sdRetDate)
        End If
      End If
      Return sdRetDate
    End Function
  End Class
End Namespace

' Shared helpers for the API layer. The IsRecordExist overloads build ExistsRequest queries and
' run them through App.Execute, and the array overload calls the single-table one for each table.
' ExecuteSQL and ReturnDataTableQuery fetch a DataSet through App.GetData, and
' ExecuteSQLAndReturnSingleValue reads the first cell from ExecuteSQL. SubmitTRSJob chains the
' other reporting helpers in a fixed order: the concurrency checks (IsConcurrentJobsAllowed, then
' JobAlreadyRunning), then the default user setup lookup, CreateTRSJobParameters, and last
' ProcessJobSubmission.
Imports CALNENIX.API.Base
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Generated.Common
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Enumerations
Imports CALNENIX.IdentityString

Namespace Global.CALNENIX.API
<Serializable>
Public Class CommonHelper
    ''' <summary>
    ''' TRUE                          - IF RECORD EXIST.
    ''' FALSE                         - IF RECORD DOES NOT EXIST.
    ''' </summary>
    ''' <param name="TableName">NAME OF TABLE; CANNOT BE NULL OR EMPTY</param>
    ''' <param name="ColumnNameValues">COLLECTION OF COLUMNS NAME/VALUES PAIR; CANNOT BE EMPTY</param>
    ''' <param name="ColumnOperator">OPTIONAL COLLECTION OF COLUMNS NAME/OPERATOR PAIR; LEAVE NOTHING FOR COLUMN EQUAL TO TO VALUES </param>
    Public Shared Function IsRecordExist(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, ByVal ColumnOperator As Hashtable) As Boolean
        ' Starts at True, so a null table name, null values, or a failed query are all reported as
        ' "exists" rather than "absent".
        Dim IsExist As Boolean = True
        If ColumnNameValues IsNot Nothing AndAlso Not TableName Is Nothing Then
            Dim ExistCheck As New ExistsRequest(TableName)
            With ExistCheck
                .Tables.Add(TableName)
                ' Each key becomes one query parameter, with the column name also used as the
                ' parameter name.
                For Each ColumnName As String In ColumnNameValues.Keys
                    Dim Operator1 As QueryOperatorType
                    ' A Hashtable returns Nothing for a missing key, so a column absent from
                    ' ColumnOperator also falls back to Equal; e.g. {"STATUS"->"A"} with
                    ' ColumnOperator Nothing queries STATUS = "A".
                    If ColumnOperator IsNot Nothing AndAlso ColumnOperator.Item(ColumnName) IsNot Nothing Then
                        Operator1 = ColumnOperator.Item(ColumnName)
                    Else
                        Operator1 = QueryOperatorType.Equal
                    End If
                    .QueryParameters.Add(TableName, ColumnName, ColumnName, ColumnNameValues.Item(ColumnName), ParameterDirection.Input, Operator1)
                Next

            End With
            Dim Result As IQueryResult
            Result = App.Execute(ExistCheck)
            If Result.Success Then
                ' Existence means the query returned at least one row.
                IsExist = (Result.DataSet.Tables(0).Rows.Count > 0)
            End If
        End If
        Return IsExist
    End Function


    ''' <summary>
    ''' TRUE                          - IF RECORD EXIST.
    ''' FALSE                         - IF RECORD DOES NOT EXIST.
    ''' </summary>
    ''' <param name="TableName">NAME OF TABLE; CANNOT BE NULL OR EMPTY</param>
    ''' <param name="ColumnName">COLUMN NAME</param>
    ''' <param name="Value">VALUES TOBE CHECK</param>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableName As String, ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean
        ' Same True default as the overload above: missing arguments or a failed query report the
        ' record as existing.
        Dim IsExist As Boolean = True
        If Not TableName Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then
            Dim ExistCheck As New ExistsRequest(TableName)
            With ExistCheck
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, ColumnName, ColumnName, Value)
                ' With AddOrgColumns the match is limited to the given org and org unit; without
                ' it, a value in any org counts.
                If AddOrgColumns Then
                    .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", OrgId)
                    .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId)
                End If
            End With
            Dim Result As IQueryResult
            Result = App.Execute(ExistCheck)
            If Result.Success Then
                IsExist = (Result.DataSet.Tables(0).Rows.Count > 0)
            End If
        End If
        Return IsExist
    End Function

    ''' <summary>
    ''' Stops at the first table where the record exists. Null or empty names are skipped. An empty
    ''' array leaves IsExist at True, so the result is True.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableNames As String(), ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean
        Dim IsExist As Boolean = True
        If TableNames IsNot Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then
            For Each TableName As String In TableNames
                If Not String.IsNullOrEmpty(TableName) Then
                    ' Each call overwrites IsExist, so with tables {"A","B"} and the value only in
                    ' B, A gives False, B gives True and the loop stops; if no table matches, the
                    ' last table's result is returned.
                    IsExist = IsRecordExist(OrgId, OrgUnitId, TableName, ColumnName, Value, AddOrgColumns)
                    If IsExist Then Exit For
                End If
            Next
        End If
        Return IsExist
    End Function


    ''' <summary>
    ''' Runs raw SQL wrapped in a SimpleRequest named sTablename and unpacks the result into a
    ''' DataSet. An exception from GetData or Unpack propagates after the Finally block has run.
    ''' </summary>
    Friend Shared Function ExecuteSQL(ByVal SQLString As String, ByVal sTablename As String) As System.Data.DataSet
        Dim ds As DataSet
        Dim req As SimpleRequest = Nothing
        Dim rSet As RequestSet = Nothing
        Dim res As IResultSet = Nothing
        ds = Nothing

        Try
            req = New SimpleRequest(sTablename, SQLString, Nothing)
            rSet = New RequestSet
            res = App.GetData(req)
            ds = res.Unpack()
        Finally
            If (rSet IsNot Nothing) Then
                rSet.Clear()
                rSet = Nothing
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, converted to T. It returns the default of T when
    ''' there is no DataSet, no table, no row or a DBNull cell; e.g. T = Integer with an empty
    ''' result gives 0.
    ''' </summary>
    Friend Shared Function ExecuteSQLAndReturnSingleValue(Of T)(ByVal SQLString As String) As T
        Dim ds As DataSet
        Dim Result As T = Nothing
        ds = ExecuteSQL(SQLString, "TEMP_TABLE")
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0)(0) IsNot DBNull.Value Then
            Result = ds.Tables(0).Rows(0)(0)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Fetches the request's data through App.GetData and unpacks it. Exceptions propagate to the
    ''' caller.
    ''' </summary>
    Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SelectRequest) As System.Data.DataSet
        Dim res As IResultSet = Nothing
        Dim ds As DataSet = Nothing
        Try
            res = App.GetData(pSelectRequest)
            ds = res.Unpack()
        Finally
            If (pSelectRequest IsNot Nothing) Then
                pSelectRequest = Nothing
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Keeps only word characters (letters, digits and underscore, as .NET regex defines them) and
    ''' dots; e.g. "a-b c.d" becomes "abc.d". Null or empty input is returned as given.
    ''' </summary>
    Public Shared Function RemoveSpecialCharacters(ByVal Value As String) As String
        If Not String.IsNullOrEmpty(Value) Then
            Return System.Text.RegularExpressions.Regex.Replace(Value, "[^\w\.]", "")
        Else
            Return Value
        End If
    End Function

    ''' <summary>
    ''' Reads the first reporting application matching the name and returns its
    ''' AllowConcurrentRunsFlag; no match gives False, which makes SubmitTRSJob run the running-job
    ''' check.
    ''' </summary>
    Public Shared Function IsConcurrentJobsAllowed(ByVal Application As String, ByVal orgId As String, ByVal OrgUnitId As String) As Boolean
        Dim reportingApps As ReportingInfo.IReportingApplications = Nothing
        Dim reportingApp As ReportingInfo.IReportingApplication

        Dim result As Boolean = False

        Try
            reportingApps = GetCollectionReadOnly(orgId, OrgUnitId, Enumerations.NamespaceEnum.ReportingInfo, "ReportingApplications")
            With reportingApps

                .Filter.Add("APPLICATION", Application)
                .Fill()
            End With
            If Not reportingApps Is Nothing AndAlso reportingApps.Count > 0 Then
                reportingApp = reportingApps.Item(0)
                result = reportingApp.AllowConcurrentRunsFlag
            End If
        Finally
            ' Disposed in Finally so the read-only collection is released even when Fill throws.
            reportingApps.Dispose()
            reportingApps = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' True when a job for the application is SUBMITTED, RUNNING, STARTED or NEW and its desired
    ''' start lies within one day of the server's current time.
    ''' </summary>
    Public Shared Function JobAlreadyRunning(ByVal Application As String, ByVal orgId As String, ByVal OrgUnitId As String) As Boolean
        Dim reportingJobs As ReportingInfo.IReportingJobs = Nothing

        Dim result As Boolean = False

        Try
            reportingJobs = GetCollectionReadOnly(orgId, OrgUnitId, Enumerations.NamespaceEnum.ReportingInfo, "ReportingJobs")
            With reportingJobs
                .Filter.Add("APPLICATION", Application)
                .Filter.Add("StatusCode", QueryOperatorEnum.In, "'SUBMITTED','RUNNING','STARTED','NEW'")
                .Fill()
                .Sort("DesiredStartTime", System.ComponentModel.ListSortDirection.Ascending)
            End With

            If Not reportingJobs Is Nothing AndAlso reportingJobs.Count > 0 Then
                For iCount As Integer = 0 To reportingJobs.Count - 1 Step 1
                    ' Both differences must be under 1440 minutes, i.e. the start is less than a
                    ' day before or after now. With the server at 10:00, a job wanted at 09:00 the
                    ' next day gives 1380 and -1380, so it counts; a job two days ahead gives 2880
                    ' and is skipped.
                    If DateDiff(DateInterval.Minute, Convert.ToDateTime(App.ServerDateTime), reportingJobs.Item(iCount).DesiredStartTime) < 1440 AndAlso DateDiff(DateInterval.Minute, reportingJobs.Item(iCount).DesiredStartTime, Convert.ToDateTime(App.ServerDateTime)) < 1440 Then
                        result = True
                        Exit For
                    End If
                Next
            End If
        Finally
            reportingJobs.Dispose()
            reportingJobs = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns the new job id, or 0 with ErrorMessage set. A job is refused only when concurrent
    ''' runs are disallowed and a nearby job exists. Otherwise the default setup (DEFAULTFLAG = "Y")
    ''' for the application is loaded, its parameters are filled from htJobParameters and it is
    ''' submitted.
    ''' </summary>
    Public Shared Function SubmitTRSJob(ByVal BO As Core.IBusinessObject, ByVal TRSApplication As String, ByVal htJobParameters As Hashtable, ByRef ErrorMessage As String) As Int64
        Dim JobId As Int64 = 0
        Dim oUserSetups As ReportingInfo.IReportingUserSetupList = Nothing
        If IsConcurrentJobsAllowed(TRSApplication, BO.BusinessContext.OrgId, BO.BusinessContext.OrgUnitId) = False Then
            If JobAlreadyRunning(TRSApplication, BO.BusinessContext.OrgId, BO.BusinessContext.OrgUnitId) Then
                ErrorMessage = "Concurrent runs for this report not allowed. Report is either already running or scheduled to run."
                Return JobId
            End If
        End If

        oUserSetups = GetCollection(BO.BusinessContext.OrgId, BO.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.ReportingInfo, "ReportingUserSetupList")
        With oUserSetups
            .Filter.Add("APPLICATION", TRSApplication)
            .Filter.Add("DEFAULTFLAG", "Y")
            .Fill()
        End With

        If Not oUserSetups Is Nothing AndAlso oUserSetups.Count > 0 Then
            CreateTRSJobParameters(oUserSetups, htJobParameters)
            JobId = ProcessJobSubmission(oUserSetups(0))
        Else
            ErrorMessage = "No Default setup found."
        End If
        Return JobId
    End Function
    ''' <summary>
    ''' Only the first setup's parameters are changed. A parameter's DefaultValue is replaced when
    ''' its upper-cased name is a key in the table; a default Hashtable compares keys by case, so
    ''' the key "STARTDATE" matches a parameter named StartDate but the key "StartDate" does not.
    ''' </summary>
    Public Shared Sub CreateTRSJobParameters(ByVal UserSetups As ReportingInfo.IReportingUserSetupList, ByVal htJobParameters As Hashtable)
        Dim oParameter As ReportingInfo.IReportingUserParameter
        For Each oParameter In UserSetups.Item(0).Parameters
            If htJobParameters.Contains(oParameter.ParameterName.ToUpper()) Then
                oParameter.DefaultValue = htJobParameters.Item(oParameter.ParameterName.ToUpper())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Creates a NEW job from the setup's application, code, description, priority and queue,
    ''' starting at the server's current time, then saves the setup's job collection. Returns the
    ''' job's ReportingJobId, or 0 when CreateJob gives Nothing.
    ''' </summary>
    Public Shared Function ProcessJobSubmission(ByVal oUserSetup As ReportingInfo.IReportingUserSetup) As Int64
        Dim oJob As ReportingInfo.IReportingJob = Nothing
        Dim JobId As Int64 = 0
        With oUserSetup
            oJob = .Jobs.CreateJob(.Application, .SetupCode, "NEW", .Description, .JobPriority, .JobQueue.Code, "", App.ServerDateTime, 0, Nothing)
            .Jobs.Save()
        End With
        If Not oJob Is Nothing Then
            ' The id is read after Save, so it reflects the job as it stands after the save.
            JobId = oJob.ReportingJobId
        End If
        Return JobId
    End Function

End Class
End Namespace

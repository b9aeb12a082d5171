' Extends the generated volunteer event job with derived fields, validation and volunteer
' assignment. Property setters keep the unassigned count, hourly rate, description and blank dates
' in step with their sources. Validate checks quantities, date order, the event's date range and
' the flagged weekdays. AssignVolunteer runs eligibility checks that each record their own issue,
' then a capacity check, before adding a job assignment; the array overload parses master|sub
' entries and delegates to the single overload. Volunteer status rows are queried lazily and
' cached for the terminated check.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.VolunteerInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.CustomerInfo
Imports System.Collections.Specialized
Imports System.Text

Namespace VolunteerInfo

    <Global.System.Serializable()> _
Partial Public Class VolunteerEventJob
        Inherits CALNENIX.API.Generated.VolunteerInfo.VolunteerEventJob

        Private _oCustomerVolunteers As ICustomerVolunteers = Nothing
        ''' <summary>
        ''' Holds the volunteer status rows for this org and org unit, filled by GetVolunteerData;
        ''' it stays Nothing until a query succeeds.
        ''' </summary>
        Private _dtVolData As DataTable = Nothing

#Region "Standard Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Property JobCategoryCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.JobCategoryCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.JobCategoryCode = Value

                Dim ocode As CALNENIX.API.ApplicationInfo.IApplicationCode
                ocode = CachedApplicationData.ApplicationDataCache.ApplicationCode("VOL", "JOB_CATEGORY", Value.Code)
                ' A non-empty Option1 on the VOL/JOB_CATEGORY code is read as the hourly rate
                ' through CDec, which throws if the text is not numeric. An empty or missing code
                ' leaves HourlyRate unchanged.
                If Not ocode Is Nothing AndAlso ocode.Option1.Length > 0 Then
                    HourlyRate = CDec(CachedApplicationData.ApplicationDataCache.ApplicationCode("VOL", "JOB_CATEGORY", Value.Code).Option1)
                End If
                JobDescription = JobCategoryCode.Description
            End Set
        End Property

        Public Overrides Property VolunteersQuantity() As Long
            Get
                Return MyBase.VolunteersQuantity
            End Get
            Set(ByVal Value As Long)
                MyBase.VolunteersQuantity = Value
                ' Unassigned is the quantity minus assigned and confirmed: 10 wanted with 3
                ' assigned and 2 confirmed gives 5. Lowering the quantity to 4 gives -1, which
                ' Validate reports through InvalidVolunteerQtyIssue.
                VolunteersUnassignedQuantity = Value - (VolunteersAssignedQuantity + VolunteersConfirmedQuantity)
            End Set
        End Property
        Public Overrides Property VolunteerEventId() As Long
            Get
                Return MyBase.VolunteerEventId
            End Get
            Set(ByVal Value As Long)
                MyBase.VolunteerEventId = Value
                If Not EventInfo Is Nothing Then
                    ' Only blank dates, held as MinValue, take the event's dates, so dates already
                    ' entered on the job survive a change of event.
                    If JobStartDate = Date.MinValue Then
                        JobStartDate = EventInfo.EventStartDate
                    End If
                    If JobEndDate = Date.MinValue Then
                        JobEndDate = EventInfo.EventEndDate
                    End If
                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Unlike the VolunteerEventId setter, SetDefaultValues overwrites both job dates from
            ' the event. The unassigned count is then computed from the new row's quantities.
            SetDefaultValues()
            VolunteersUnassignedQuantity = VolunteersQuantity - (VolunteersAssignedQuantity + VolunteersConfirmedQuantity)
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            InvalidVolunteerQtyIssue.Assert(VolunteersQuantity < (VolunteersAssignedQuantity + VolunteersConfirmedQuantity), Me)
            ' An end date of MinValue counts as blank and skips the order check.
            InvalidEventJobEndDateIssue.Assert(If((JobEndDate <> Date.MinValue AndAlso JobStartDate > JobEndDate), 1, 0), Me)
            Dim bMessage As Boolean = False
            If Not EventInfo Is Nothing Then
                'Job satrtdate should be in Event start Date - end date limit
                'Job enddate should be either in Event start Date - end date limit or blank ?
                bMessage = If((JobStartDate >= EventInfo.EventStartDate AndAlso (EventInfo.EventEndDate = Date.MinValue OrElse JobStartDate <= EventInfo.EventEndDate)), 0, 1)
                ' The end date is tested only when it is set and the start has already passed,
                ' since one failure is enough to raise the issue.
                If JobEndDate <> Date.MinValue AndAlso Not bMessage Then
                    bMessage = If((JobEndDate >= EventInfo.EventStartDate AndAlso (EventInfo.EventEndDate = Date.MinValue OrElse JobEndDate <= EventInfo.EventEndDate)), 0, 1)
                End If
            End If
            InvalidEventJobDatesIssue.Assert(bMessage, Me)

            'Validate the Assinged Volunteer Job days
            ValidateJobDays()

        End Sub

        ''' <summary>
        ''' Each of the three checks records its own issue when it fails, and AndAlso stops at the
        ''' first failure, so a non-volunteer is never tested for assignment or termination. The
        ''' function returns True in every case, so a refused assignment shows only in
        ''' ValidationIssues.
        ''' </summary>
        Public Overrides Function AssignVolunteer(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal AssignmentStatus As String) As Boolean
            'check the volunteer is already assigned with same job
            If Not (IsNotVolunteer(MasterCustomerId, SubCustomerId)) AndAlso Not VolunteerIsAssigned(MasterCustomerId, SubCustomerId) AndAlso Not VolunteerIsTerminated(MasterCustomerId, SubCustomerId) Then

                Dim _blnCanNotUpdate As Boolean
                If AssignmentStatus = "ASSIGNED" Then
                    ' Capacity is checked only for ASSIGNED status. With quantity 5, 3 assigned
                    ' and 1 confirmed, 5 < 5 is False and the assignment goes ahead; with 4
                    ' assigned, 5 < 6 blocks it. Any other status leaves the flag False, so Assert
                    ' clears the issue.
                    _blnCanNotUpdate = VolunteersQuantity < 1 + VolunteersAssignedQuantity + VolunteersConfirmedQuantity
                End If
                CannotUpdateVoluteerQuantityIssue.Assert(_blnCanNotUpdate, Me)
                If Not _blnCanNotUpdate Then
                    Dim _oJobAssignment = JobAssignments.AddNew
                    With _oJobAssignment
                        .MasterCustomerId = MasterCustomerId
                        .SubCustomerId = SubCustomerId
                        .AssignmentStatusCode.Code = AssignmentStatus
                        .VolunteerEventJobId = VolunteerEventJobId
                    End With
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' A null or empty array skips the body and returns False, the Boolean default.
        ''' </summary>
        Public Overrides Function AssignVolunteer(ByVal Volunteers() As String, ByVal AssignmentStatus As String) As Boolean
            If Not Volunteers Is Nothing AndAlso Volunteers.Length > 0 Then
                Dim _results As Boolean
                Dim _CannotUpdateVoluteerQuantity As Boolean
                If AssignmentStatus = "ASSIGNED" Then
                    ' The whole batch is checked against capacity up front. Quantity 10 with 6
                    ' assigned, 2 confirmed and three entries gives 10 < 11, so no entry is added
                    ' and the result stays False.
                    _CannotUpdateVoluteerQuantity = VolunteersQuantity < (Volunteers.Length + _
                                        VolunteersAssignedQuantity + VolunteersConfirmedQuantity)
                End If
                Dim strMasterCustomerId As String
                Dim intSubCustomerId As Integer
                Dim strTempArray() As String
                CannotUpdateVoluteerQuantityIssue.Assert(_CannotUpdateVoluteerQuantity, Me)
                If Not _CannotUpdateVoluteerQuantity Then
                    For Each str As String In Volunteers
                        ' IndexOf above 0 requires a pipe that is not the first character. An
                        ' entry without one sets the result to False and stops the loop, leaving
                        ' the earlier entries assigned. CInt throws when the part after the pipe
                        ' is not numeric.
                        If str.IndexOf("|") > 0 Then
                            strTempArray = str.Split("|"c)
                            strMasterCustomerId = strTempArray(0)
                            intSubCustomerId = CInt(strTempArray(1))
                            _results = AssignVolunteer(strMasterCustomerId, intSubCustomerId, AssignmentStatus)
                        Else
                            _results = False
                        End If
                        If Not _results Then
                            Exit For
                        End If
                    Next
                End If
                Return _results
            End If
        End Function

        Public Overrides ReadOnly Property UnassignedVolunteers() As CALNENIX.API.CustomerInfo.ICustomers
            Get
                MyBase.UnassignedVolunteers.Filter.Add("VolunteerFlag", "Y")
                Return MyBase.UnassignedVolunteers
            End Get
        End Property

        Private Sub GetVolunteerData()
            ' The query runs only while the cache is empty. A failed or table-less result leaves
            ' the cache as Nothing, so the next call queries again.
            If _dtVolData Is Nothing Then

                Dim _aRequest As New CALNENIX.SqlObjects.SelectRequest("CUSVOLUNTEER")
                With _aRequest
                    .Tables.Add("CUS_VOLUNTEER")
                    With .Tables("CUS_VOLUNTEER").ResultColumns
                        .Add("MASTER_CUSTOMER_ID")
                        .Add("SUB_CUSTOMER_ID")
                        .Add("VOLUNTEER_STATUS_CODE")
                    End With
                    ' Rows are limited to this job's organization and organization unit; only the
                    ' ids and the status column are read, which is all VolunteerIsTerminated
                    ' filters on.
                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("CUS_VOLUNTEER", "ORG_ID", "ORG_ID", OrganizationId))
                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("CUS_VOLUNTEER", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId))
                End With
                Dim _oResult As CALNENIX.SqlObjects.IQueryResult = [Global].App.Execute(_aRequest)

                If _oResult.Success AndAlso Not _oResult.DataSet Is Nothing AndAlso _oResult.DataSet.Tables.Count > 0 Then
                    _dtVolData = _oResult.DataSet.Tables(0)
                End If
            End If
        End Sub

        Private Function VolunteerIsAssigned(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean

            Dim ojobAssignments As ListDictionary = New ListDictionary
            ojobAssignments.Add("MasterCustomerId", MasterCustomerId)
            ojobAssignments.Add("SubCustomerId", SubCustomerId)
            ojobAssignments.Add("VolEventId", VolunteerEventId)
            ojobAssignments.Add("JobCode", JobCode)

            ' Matches an existing assignment by customer ids, event id and job code. When a match
            ' exists, the issue is added directly, and nothing here removes it on a later call.
            ' Without a match, the function returns False, its default.
            Dim obusobject As IBusinessObject = JobAssignments.FindObject(ojobAssignments)
            If Not obusobject Is Nothing Then
                VolunteerIsAssigned = True
                Me.ValidationIssues.Add(New JobAlreadyAssignedIssue(Me, "Job is already assigned to customer " & MasterCustomerId & "|" & SubCustomerId.ToString))
            End If

        End Function
        Private Function IsNotVolunteer(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
            'check customer is volunteer
            Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers")
            oCustomers.Fill(MasterCustomerId, SubCustomerId)

            ' Only an exact single match is examined; zero or several customers leave the result
            ' False, so the customer is treated as a volunteer.
            If Not oCustomers Is Nothing AndAlso _
                oCustomers.Count = 1 Then
                IsNotVolunteer = Not oCustomers(0).VolunteerFlag
                If IsNotVolunteer Then
                    Me.ValidationIssues.Add(New NotVolunteerIssue(Me, "This Customer is Not a Volunteer " & MasterCustomerId & "|" & SubCustomerId.ToString))

                End If
            End If

        End Function
        Private Sub SetDefaultValues()
            If Not VolunteerLevelCode.List.DefaultCode Is Nothing AndAlso VolunteerLevelCode.List.DefaultCode.Length > 0 Then
                VolunteerLevelCode.Code = VolunteerLevelCode.List.DefaultCode
            End If
            'Set default values for start and end date values
            If Not EventInfo Is Nothing Then
                JobStartDate = EventInfo.EventStartDate
                JobEndDate = EventInfo.EventEndDate
            End If

        End Sub
        Private Function VolunteerIsTerminated(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
            VolunteerIsTerminated = False
            GetVolunteerData()
            If Not _dtVolData Is Nothing AndAlso _dtVolData.Rows.Count > 0 Then
                ' Single quotes are doubled so the id can sit inside the quoted DataTable.Select
                ' literal: A'B becomes A''B. A Nothing id is replaced by String.Empty.
                Dim strFilterMasterCustomerId As String = If(MasterCustomerId Is Nothing, String.Empty, MasterCustomerId.Replace("'", "''"))
                Dim _aRows() As DataRow = _dtVolData.Select("MASTER_CUSTOMER_ID='" & strFilterMasterCustomerId & "' AND SUB_CUSTOMER_ID = '" & SubCustomerId.ToString & "' AND VOLUNTEER_STATUS_CODE = 'terminated'")
                If _aRows IsNot Nothing Then
                    ' Any matching row adds the terminated issue through Assert; when no row
                    ' matches, nothing is cleared here.
                    If _aRows.Length > 0 Then
                        VolunteerIsTerminated = True
                        VolunteerTerminatedIssue.Assert(VolunteerIsTerminated, Me, MasterCustomerId, SubCustomerId)
                    End If
                End If
            End If
        End Function

        Private ReadOnly Property EffectiveEndDate() As Date
            Get
                ' Falls back from the job end date to the event end date, and returns MinValue
                ' when neither is set, which ValidateJobDays treats as no range to check.
                If JobEndDate = Date.MinValue Then
                    If EventInfo Is Nothing OrElse EventInfo.EventEndDate = Date.MinValue Then
                        Return Date.MinValue
                    Else
                        Return EventInfo.EventEndDate
                    End If

                Else
                    Return JobEndDate
                End If
            End Get
        End Property

        Private Sub ValidateJobDays()
            Dim sb As StringBuilder = Nothing
            Dim str As String = String.Empty
            ' With no effective end date, the check is skipped, str stays empty, and the Assert at
            ' the end clears any earlier issue.
            If EffectiveEndDate <> Date.MinValue Then
                'Find all the job days that we are allowed
                Dim _posibleJobDays() As String

                ' if less than 7 days
                If EffectiveEndDate.Date.AddDays(-7) < JobStartDate.Date Then

                    ' Weekday checks run only when the end minus seven days is before the start,
                    ' which is a range of at most seven calendar days; a longer range reaches
                    ' every weekday. Example: a Friday start and an end on the following Sunday
                    ' give Friday, Saturday and Sunday, so a set MondayFlag is reported.
                    _posibleJobDays = GetPosibleJobDays()

                    'If day specified but not present in posible days
                    If MondayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Monday", _posibleJobDays) Then
                        ' sb is created only at the first invalid day, so it stays Nothing when
                        ' every flagged day is reachable.
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Monday,")
                    End If

                    'If day specified but not present in posible days
                    If TuesdayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Tuesday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Tuesday,")
                    End If

                    'If day specified but not present in posible days
                    If WednesdayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Wednesday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Wednesday,")
                    End If

                    'If day specified but not present in posible days
                    If ThursdayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Thursday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Thursday,")
                    End If

                    'If day specified but not present in posible days
                    If FridayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Friday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Friday,")
                    End If

                    'If day specified but not present in posible days
                    If SaturdayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Saturday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Saturday,")
                    End If

                    'If day specified but not present in posible days
                    If SundayFlag AndAlso Not CALNENIX.Common.Utilities.StringInArr("Sunday", _posibleJobDays) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder
                        End If
                        sb.Append("Sunday,")
                    End If

                    If sb IsNot Nothing Then
                        str = sb.ToString
                        ' Drops the trailing comma: Monday,Sunday, becomes Monday,Sunday.
                        str = str.Substring(0, str.Length - 1)
                    End If
                End If
            End If
            ' Adds the issue, with text such as "Invalid job days - Monday,Sunday.", when any day
            ' was collected; otherwise it removes the issue.
            InvalidJobDayIssue.Assert(str.Length > 0, Me, String.Format(" Invalid job days - {0}.", str))


        End Sub
        Private Function GetPosibleJobDays() As String()
            Dim sb As StringBuilder = Nothing
            Dim _currentDate As Date = JobStartDate.Date
            ' Walks each calendar date from the job start to the effective end inclusive. Each
            ' date is named with the invariant culture so the names match the English literals in
            ' ValidateJobDays.
            Do While _currentDate <= EffectiveEndDate.Date

                If sb Is Nothing Then
                    sb = New StringBuilder
                End If
                sb.AppendFormat("{0}|", _currentDate.ToString("dddd", System.Globalization.CultureInfo.InvariantCulture))
                _currentDate = _currentDate.AddDays(1)
            Loop
            If sb IsNot Nothing Then
                ' The trailing pipe leaves an empty last element: Friday|Saturday|Sunday| splits
                ' into the three names plus an empty string. A start after the end never enters
                ' the loop and yields a single empty element.
                Return sb.ToString.Split("|"c)
            Else
                Return New String() {""}
            End If

        End Function

    End Class

End Namespace

Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' One step of a prospect moves plan. The sort-order code below keeps TaskSortOrder numbered
    ''' 1..Count within the container. A completed status schedules the next task's projected
    ''' completion date.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingProspectMovesPlanTask
        Inherits Global.CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectMovesPlanTask

#Region "Fields"

        Private _TaskActivities As ICustomerActivities

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Initializes an instance of this class
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates an emtpy ProspectPlanTask object. Can be used both for saved (when
        ''' loading from database) and unsaved (when adding new task by user) notices
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates ProspectPlanTask object. This constructor is used when filling collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates ProspectPlanTask object. This constructor is used Add method of collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' This constructor creates an returns a new IFundRaisingProspectMovesPlanTasks object
        ''' with a an interface.
        ''' </summary>
        ''' <param name="Schema">You must send in a FundRaisingProspectMovesPlanTasksSchema object that implements the IFundRaisingProspectMovesPlanTasksSchema interface.</param>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Collection (grid) of activities related to this task.
        ''' </summary>
        Public Overrides ReadOnly Property TaskActivities As ICustomerActivities
            Get
                ' Refilled whenever the collection is missing or not yet filled, so the query runs
                ' on first use rather than at load.
                If _TaskActivities Is Nothing OrElse Not _TaskActivities.IsFilled Then

                    'Only fill collection as needed.
                    _TaskActivities = CType(GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities"), ICustomerActivities)
                    With _TaskActivities
                        ' Activities are matched by plan id and task name. A renamed task no
                        ' longer matches activities stored under its old name once the collection
                        ' is refilled.
                        .Filter.Add("FundRaisingProspectMovesPlanId", CStr(FundRaisingProspectMovesPlanId))
                        .Filter.Add("FundRaisingProspectMovesPlanTaskName", TaskName)
                        .Filter.Add("Subsystem", "MRM")
                        ' Only activities that are their own parent, the top-level ones, are
                        ' loaded.
                        .Filter.Add(New FilterItem(" cus_activity_id = parent_activity_id"))
                        .Fill()

                        'Sort by ActivityDate
                        .Sort("ActivityDate", ComponentModel.ListSortDirection.Descending)
                    End With

                End If

                Return _TaskActivities
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            'Set TaskSortOrder
            TaskSortOrder = GetSortOrder()

            'Set TaskStatusDate to today
            TaskStatusDate = App.ServerDateTime.Date

            ' While this flag is False, status and duration changes on this task schedule the next
            ' task.
            ConsiderPlanCompletedFlag = False

            'Sort Container by TaskSortOrder
            If Container IsNot Nothing Then
                ' Resorted, with ListChanged raised, so bound lists show the new task in its
                ' sorted place.
                Container.Sort("TaskSortOrder", ListSortDirection.Ascending)
                CType(Container, BusinessObjectCollection).RaiseListChanged()
            End If
        End Sub

        Public Overrides Property IfSuccessfulNextTaskName() As String
            Get
                Return MyBase.IfSuccessfulNextTaskName
            End Get
            Set(value As String)
                MyBase.IfSuccessfulNextTaskName = value

                ' SuccessTaskDescription is derived from this name, so both notifications are
                ' needed.
                NotifyPropertyChanged("IfSuccessfulNextTaskName")
                NotifyPropertyChanged("SuccessTaskDescription")
            End Set
        End Property

        Public Overrides ReadOnly Property PlanTypeCode As String
            Get
                ' Taken from the first owning plan. Returns an empty string when no plan is
                ' loaded.
                If ProspectMovesPlan IsNot Nothing AndAlso ProspectMovesPlan.Count > 0 Then
                    Return ProspectMovesPlan(0).MovesPlanTypeString
                End If
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ProspectLastFirstName As String
            Get
                ' Returns an empty string unless both a plan and its prospect customer are loaded.
                If ProspectMovesPlan IsNot Nothing AndAlso ProspectMovesPlan.Count > 0 Then
                    If ProspectMovesPlan(0).ProspectCustomer IsNot Nothing AndAlso ProspectMovesPlan(0).ProspectCustomer.Count > 0 Then
                        Return ProspectMovesPlan(0).ProspectCustomer(0).LastFirstName
                    End If
                End If
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ProspectPerTask() As CALNENIX.API.CustomerInfo.ICustomer
            Get
                If ProspectMovesPlan IsNot Nothing AndAlso ProspectMovesPlan.Count > 0 Then
                    If ProspectMovesPlan(0).ProspectCustomer IsNot Nothing AndAlso ProspectMovesPlan(0).ProspectCustomer.Count > 0 Then
                        Return ProspectMovesPlan(0).ProspectCustomer(0)
                    End If
                End If
                Return Nothing
            End Get
        End Property

        Public Overrides Property IfNotSuccessfulNextTaskName() As String
            Get
                Return MyBase.IfNotSuccessfulNextTaskName
            End Get
            Set(value As String)
                MyBase.IfNotSuccessfulNextTaskName = value

                NotifyPropertyChanged("IfNotSuccessfulNextTaskName")
                NotifyPropertyChanged("UnSuccessfulTaskDescription")
            End Set
        End Property

        Public Overrides ReadOnly Property SuccessTaskDescription As String
            Get
                ' Looked up by name among sibling tasks. Returns empty when no next task is set.
                If IfSuccessfulNextTaskName.Length > 0 Then
                    Return GetTaskDescriptionForTaskNumber(IfSuccessfulNextTaskName)
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property UnSuccessfulTaskDescription As String
            Get
                If IfNotSuccessfulNextTaskName.Length > 0 Then
                    Return GetTaskDescriptionForTaskNumber(IfNotSuccessfulNextTaskName)
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Returns True if object can be deleted.
        ''' </summary>
        ''' <remarks> Custom</remarks>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Reading this property changes data. It may blank other tasks' references to this
                ' task, and it renumbers the remaining tasks before deferring to the base result.
                Dim IssueKey As String = String.Empty
                '
                If IsNewObjectFlag Then
                    ' Unsaved tasks skip the checks and the renumbering.
                    Return True
                End If

                '
                'Don't allow delete if the task is referenced by another task
                '
                TaskAlreadyReferencedIssue.Assert(False, Me)

                '
                'Don't allow delete if task has related activity records.
                '
                TaskActivitiesExistIssue.Assert(False, Me)
                '
                'Check to see if there are any activities for this
                'Or Task has already been referenced by another task
                '
                If TaskActivities.Count > 0 Then

                    'If the object has activities, we can't allow the delete
                    TaskActivitiesExistIssue.Assert(True, Me)

                    ' Both issues were cleared above, so each read starts fresh. This one is
                    ' raised only while activities exist.
                    IssueKey = TaskActivitiesExistIssue.GetKey(Me)

                    ' An unanswered issue blocks the delete, and so does an Ok response. Any other
                    ' response drops the issue and goes on to the reference check.
                    If ValidationIssues(IssueKey).Responded Then
                        If ValidationIssues(IssueKey).Response.StandardResponseValue = StandardResponseEnum.Ok Then
                            'Return False since the did not resolve the issue
                            Return False
                        Else
                            ValidationIssues.Remove(IssueKey)
                        End If
                    Else
                        Return False
                    End If
                End If
                ' True when another task names this one as its next task, compared ignoring case.
                If IsTaskReferenced() Then
                    TaskAlreadyReferencedIssue.Assert(True, Me)
                    'If user selects ok, remove the referenced task before deleting.
                    IssueKey = TaskAlreadyReferencedIssue.GetKey(Me)

                    If ValidationIssues(IssueKey).Responded Then
                        ' Ok keeps the delete blocked. Any other response blanks the next-task
                        ' names pointing here, so no task is left pointing at a deleted one.
                        If ValidationIssues(IssueKey).Response.StandardResponseValue = StandardResponseEnum.Ok Then
                            'Return False since the did not resolve the issue
                            Return False
                        Else
                            RemoveReferencedTask()
                            ValidationIssues.Remove(IssueKey)
                        End If
                    Else
                        Return False
                    End If
                End If


                'Rebuild Sort order.
                ResetSortOrder()

                'If this record has no issue, then we need to just return true;
                Return MyBase.CanDelete
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the sort order for the task.
        ''' </summary>
        Public Overrides Property TaskSortOrder() As Integer
            Get
                Return MyBase.TaskSortOrder
            End Get
            Set(ByVal value As Integer)
                ' When PreventRecursion is False, a new value moves this task and shifts the tasks
                ' between the old and new positions. When it is True, the value is stored as
                ' given. The move methods set it on each sibling before adjusting it, so the shift
                ' is not repeated.
                If PreventRecursion = False Then
                    ' Assigning the current value does nothing.
                    If MyBase.TaskSortOrder > value Then
                        MoveSortOrderUp(value)
                    ElseIf MyBase.TaskSortOrder < value Then
                        MoveSortOrderDown(value)
                    End If
                Else
                    MyBase.TaskSortOrder = value
                    If Container IsNot Nothing Then
                        CType(Container, BusinessObjectCollection).RaiseListChanged()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Moves Task sort order down by one place. Does nothing if MovesPlan does not belong to a collection.
        ''' </summary>
        Public Overrides Sub MoveSortOrderDown()
            ' Passing the current order asks the overload to move one place down. The last task
            ' stays put.
            MoveSortOrderDown(TaskSortOrder)
        End Sub

        ''' <summary>
        ''' Moves Task sort order up by one place. Does nothing if MovesPlan does not belong to a collection.
        ''' </summary>
        Public Overrides Sub MoveSortOrderUp()
            ' Passing the current order asks the overload to move one place up. The first task
            ' stays put.
            MoveSortOrderUp(TaskSortOrder)
        End Sub

        Public Overrides Property TaskStatusCode As ICode
            Get
                Return MyBase.TaskStatusCode
            End Get
            Set(value As ICode)
                ' Captured before the assignment so the change can be detected and rolled back.
                Dim PrevStatusString As String = MyBase.TaskStatusCodeString

                'Set new status code
                MyBase.TaskStatusCode = value

                'Does status change requre any action?
                If PrevStatusString <> MyBase.TaskStatusCodeString Then

                    'Set TaskStatusDate to today
                    TaskStatusDate = App.ServerDateTime.Date

                    ' A SUCCESSFUL or UNSUCCESSFUL completed status needs a next task to schedule.
                    ' That is the task named for the outcome, or the task at TaskSortOrder + 1
                    ' when no name is set. If none is found, the previous code string is written
                    ' back. ConsiderPlanCompletedFlag skips this step.
                    If Not ConsiderPlanCompletedFlag AndAlso Not ValidateAndUpdateNextTaskCompletionDate() Then

                        'Roll back TaskStatusCode
                        MyBase.TaskStatusCode.Code = PrevStatusString
                    End If

                    ' Applies only to an edited saved row. Returning to the originally loaded
                    ' status restores the original status date and clears the projected date that
                    ' the previous status set on its next task.
                    If ObjectState = BusinessObjectState.eEditing Then

                        'Reset IfNextTask if TaskStatusCode set back to original value
                        If Utilities.StringsEqual(MyBase.TaskStatusCodeString, CStr(GetOriginalPropertyValue("TaskStatusCode"))) Then
                            TaskStatusDate = CDate(GetOriginalPropertyValue("TaskStatusDate"))
                            UndoProjectedCompletionDateForNextTask(PrevStatusString)
                        End If
                    End If


                End If
            End Set
        End Property


        Public Overrides Property DurationInDays As Integer
            Get
                Return MyBase.DurationInDays
            End Get
            Set(ByVal value As Integer)
                MyBase.DurationInDays = value

                'This is the duration for the current task.
                'If current task is complete, then determine completion date for
                'next task in sequence.
                If ConsiderPlanCompletedFlag = False AndAlso
                        IsTaskCompleted() AndAlso
                        ProjectedCompletionDate = Nothing Then
                    ' Set only when no projected date exists yet, so an existing date is kept.
                    ' Example: a duration of 10 on a completed task gives the server date plus 10
                    ' days.
                    ProjectedCompletionDate = App.ServerDateTime.Date.AddDays(value)
                End If
            End Set
        End Property

        Private Function UndoProjectedCompletionDateForNextTask(ByVal ChangedTaskCode As String) As Boolean

            ' Reverses scheduling for the previous status. The next task's date is cleared only if
            ' that task is still PENDING. Other statuses have nothing to undo.
            Select Case ChangedTaskCode
                Case "UNSUCCESSFUL"
                    SetProjectedCompletionDate(IfNotSuccessfulNextTaskName, True)

                Case "SUCCESSFUL"
                    SetProjectedCompletionDate(IfSuccessfulNextTaskName, True)

            End Select
        End Function

        ''' <summary>
        ''' Update completion date for next task in sequence
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ValidateAndUpdateNextTaskCompletionDate() As Boolean
            ' Defaults to True, so statuses that are not complete, and CANCEL, always succeed.
            ValidateAndUpdateNextTaskCompletionDate = True

            'This is a task code change. 
            'Status change task is complete. Therefore projected completion dates for next task(s)
            'need be set appropriately based on task status
            If IsTaskCompleted() Then

                Select Case TaskStatusCodeString
                    Case "UNSUCCESSFUL"
                        If Not SetProjectedCompletionDate(IfNotSuccessfulNextTaskName, False) Then ValidateAndUpdateNextTaskCompletionDate = False

                    Case "SUCCESSFUL"
                        'We know what tasks to complete now, do it now.
                        If Not SetProjectedCompletionDate(IfSuccessfulNextTaskName, False) Then ValidateAndUpdateNextTaskCompletionDate = False

                    ' A cancelled task is removed from every other task's next-task names.
                    Case "CANCEL"
                        RemoveReferencedTask()

                End Select

            End If

            'Make sure other tasks in this collection are refrenced, since this task was modified.
            If Container IsNot Nothing Then
                ' Raised on every status change so bound lists redraw their next-task
                ' descriptions.
                CType(Container, BusinessObjectCollection).RaiseListChanged()
            End If

            Return ValidateAndUpdateNextTaskCompletionDate

        End Function

        Private Function IsTaskCompleted() As Boolean
            'Determine if current task is completed
            Dim oApplicationCode As IApplicationCode

            ' A status counts as complete when its FND/TASK_STATUS application code has Option1 =
            ' "Y". An unknown code counts as not complete.
            oApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "TASK_STATUS", TaskStatusCodeString)

            If oApplicationCode IsNot Nothing AndAlso
                oApplicationCode.Option1.Length > 0 AndAlso
                    oApplicationCode.Option1 = "Y" Then
                Return True
            End If
            Return False
        End Function

        Private Function SetProjectedCompletionDate(ByVal NextTaskName As String, ByVal ResetCompletionDate As Boolean) As Boolean
            Dim oProspectPlanTask As IFundRaisingProspectMovesPlanTask

            'If there is no Next Task, then base next task on sortorder. If entry exists,
            'then any task with that situation code can be used.
            If NextTaskName.Length = 0 Then

                ' With no named next task, the task at TaskSortOrder + 1 is used. For the last
                ' task none is found, and False is returned.
                For Each oProspectPlanTask In CType(Container, IFundRaisingProspectMovesPlanTasks)
                    If oProspectPlanTask.TaskSortOrder = TaskSortOrder + 1 Then
                        If UpdateCompletionDate(oProspectPlanTask, ResetCompletionDate) Then
                            Return True
                        End If
                        'If we get here, then there was an error, so exit.
                        Exit For
                    End If
                Next

            Else
                'Find task with task name = NextTaskName
                oProspectPlanTask = CType(CType(Container, IFundRaisingProspectMovesPlanTasks).FindObject("TaskName", NextTaskName), IFundRaisingProspectMovesPlanTask)
                ' False when no task has that name.
                If oProspectPlanTask IsNot Nothing Then
                    If UpdateCompletionDate(oProspectPlanTask, ResetCompletionDate) Then
                        Return True
                    End If
                End If
            End If

            Return False
        End Function

        Private Function UpdateCompletionDate(ByVal oProspectPlanTask As IFundRaisingProspectMovesPlanTask, ByVal ResetCompletionDate As Boolean) As Boolean
            ' Cleared first so the warning shows only when this call finds an existing date.
            ProjectedCompletionDateExistsIssue.Assert(False, Me)

            If ResetCompletionDate Then
                ' The undo clears the date only on a task that is still PENDING.
                If oProspectPlanTask.TaskStatusCodeString = "PENDING" Then
                    oProspectPlanTask.ProjectedCompletionDate = Nothing
                End If
            Else
                If oProspectPlanTask.ProjectedCompletionDate <> Nothing Then
                    'If we get here, then next task already has a completion date. User should get a warning.
                    ProjectedCompletionDateExistsIssue.Assert(True, Me)
                    Dim strIssue As String = ProjectedCompletionDateExistsIssue.GetKey(Me)

                    ' An Ok response keeps the existing date. Any other response drops the issue
                    ' and overwrites the date. Before any response, the issue stays raised and the
                    ' date is still overwritten below.
                    If ValidationIssues(strIssue).Responded Then
                        If ValidationIssues(strIssue).Response.StandardResponseValue = StandardResponseEnum.Ok Then
                            Return True
                        Else
                            ValidationIssues.Remove(strIssue)
                        End If
                    End If
                End If

                'Set projected completion date for next task to something reasonable.
                oProspectPlanTask.ProjectedCompletionDate = App.ServerDateTime.Date.AddDays(oProspectPlanTask.DurationInDays)
            End If

            ' Always True, so a False from SetProjectedCompletionDate means no next task was
            ' found.
            Return True
        End Function

        ''' <summary>
        ''' Blanks both next-task names on every other task that points at this task's name,
        ''' compared ignoring case. Uses the same match as IsTaskReferenced, so the two must change
        ''' together.
        ''' </summary>
        Private Sub RemoveReferencedTask()
            Dim oProspectPlanTasks As IFundRaisingProspectMovesPlanTasks
            Dim oProspectPlanTask As IFundRaisingProspectMovesPlanTask
            '
            'Set all tasks that reference this task to ""
            '
            oProspectPlanTasks = CType(Container, IFundRaisingProspectMovesPlanTasks)
            For ii As Integer = 0 To oProspectPlanTasks.Count - 1
                oProspectPlanTask = oProspectPlanTasks(ii)
                If UniqueKey <> oProspectPlanTask.UniqueKey Then
                    If oProspectPlanTask.IfNotSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        oProspectPlanTask.IfNotSuccessfulNextTaskName = String.Empty
                    End If
                    If oProspectPlanTask.IfSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        oProspectPlanTask.IfSuccessfulNextTaskName = String.Empty
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' True when any other task names this one as a next task. Names compare ignoring case.
        ''' </summary>
        Private Function IsTaskReferenced() As Boolean
            Dim oProspectPlanTask As IFundRaisingProspectMovesPlanTask
            '
            'Return true if another task references this task.
            '
            For Each oProspectPlanTask In CType(Container, IFundRaisingProspectMovesPlanTasks)
                If UniqueKey <> oProspectPlanTask.UniqueKey Then
                    If oProspectPlanTask.IfNotSuccessfulNextTaskName.ToLower = TaskName.ToLower OrElse _
                    oProspectPlanTask.IfSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        Return True
                    End If
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Moves this task to ChangeSortNumber and moves each task in between back one place.
        ''' Example: moving 2 to 4 turns tasks 3 and 4 into 2 and 3, and this task into 4.
        ''' </summary>
        Private Overloads Sub MoveSortOrderDown(ByVal ChangeSortNumber As Integer)
            Dim CurrentProspectPlanTaskSortNumber As Integer = TaskSortOrder
            Dim ii As Integer
            Dim oProspectMovesPlanTasks As IFundRaisingProspectMovesPlanTasks

            oProspectMovesPlanTasks = CType(Container, IFundRaisingProspectMovesPlanTasks)

            ' A target equal to the current order means one place down. The last task keeps its
            ' place.
            If ChangeSortNumber = TaskSortOrder AndAlso TaskSortOrder <> oProspectMovesPlanTasks.Count Then
                ChangeSortNumber = TaskSortOrder + 1
            End If

            ' Targets outside 1..Count change nothing.
            If ValidateSortNumber(ChangeSortNumber) = False Then
                Exit Sub
            End If

            Dim ProspectMovesPlanTask As IFundRaisingProspectMovesPlanTask
            For ii = 0 To oProspectMovesPlanTasks.Count - 1
                ProspectMovesPlanTask = oProspectMovesPlanTasks(ii)
                ' Set so the assignment below stores the value instead of starting another move.
                ProspectMovesPlanTask.PreventRecursion = True
                If Utilities.StringsEqual(UniqueKey, ProspectMovesPlanTask.UniqueKey) = False AndAlso
                   ProspectMovesPlanTask.TaskSortOrder > CurrentProspectPlanTaskSortNumber AndAlso
                   ProspectMovesPlanTask.TaskSortOrder <= ChangeSortNumber Then
                    'If sort number is higher than the original ProspectPlanTaskSortNumber, ensure that it is equal or lower
                    'to the SortNumber, then take it down by one
                    ProspectMovesPlanTask.TaskSortOrder -= 1
                End If
                ProspectMovesPlanTask.PreventRecursion = False
            Next ii

            'Put self to the requested Sort Number. If only one entry, put it to the
            'First spot.
            If CType(Container, IFundRaisingProspectMovesPlanTasks).Count = 1 Then
                ' MyBase is used so this task's own assignment skips the shifting setter.
                MyBase.TaskSortOrder = 1
            Else
                MyBase.TaskSortOrder = ChangeSortNumber
            End If
            ' Resorted so container order matches the numbers. ResetSortOrder numbers tasks in
            ' container order.
            Container.Sort("TaskSortOrder", ListSortDirection.Ascending)

        End Sub

        ''' <summary>
        ''' Example: moving 4 to 2 turns tasks 2 and 3 into 3 and 4, and this task into 2.
        ''' </summary>
        Private Overloads Sub MoveSortOrderUp(ByVal ChangeSortNumber As Integer)


            Dim CurrentProspectMovesPlanTaskSortNumber As Integer = TaskSortOrder
            Dim ii As Integer

            ' A target equal to the current order means one place up. The first task keeps its
            ' place.
            If ChangeSortNumber = TaskSortOrder AndAlso TaskSortOrder <> 1 Then
                ChangeSortNumber = TaskSortOrder - 1
            End If

            If ValidateSortNumber(ChangeSortNumber) = False Then
                Exit Sub
            End If
            Dim oProspectMovesPlanTasks As IFundRaisingProspectMovesPlanTasks
            oProspectMovesPlanTasks = CType(Container, IFundRaisingProspectMovesPlanTasks)

            'Loop through MovesPlanTasks looking for task numbers between
            'current taskSortOrder and SortNumber. Then place them up one.
            Dim ProspectMovesPlanTask As IFundRaisingProspectMovesPlanTask

            For ii = 0 To oProspectMovesPlanTasks.Count - 1
                ProspectMovesPlanTask = oProspectMovesPlanTasks(ii)
                '
                'Dont allow the stuff to recursively execute
                '
                ProspectMovesPlanTask.PreventRecursion = True
                If Utilities.StringsEqual(UniqueKey, ProspectMovesPlanTask.UniqueKey) = False AndAlso
                   ProspectMovesPlanTask.TaskSortOrder < CurrentProspectMovesPlanTaskSortNumber AndAlso
                   ProspectMovesPlanTask.TaskSortOrder >= ChangeSortNumber Then
                    'If sort number is lower than the original ProspectPlanTaskSortNumber, ensure that it is equal or higher
                    'to the SortNumber, then take it up by one
                    ProspectMovesPlanTask.TaskSortOrder += 1
                End If
                ProspectMovesPlanTask.PreventRecursion = False
            Next ii

            'Put self to the requested Sort Number. If only one entry, put it to the
            'First spot.
            If CType(Container, IFundRaisingProspectMovesPlanTasks).Count = 1 Then
                MyBase.TaskSortOrder = 1
            Else
                MyBase.TaskSortOrder = ChangeSortNumber
            End If
            Container.Sort("TaskSortOrder", ListSortDirection.Ascending)

        End Sub

        ''' <summary>
        ''' Renumbers every other task 1, 2, 3 and so on in container order, leaving this task out.
        ''' Example: deleting task 2 of 1, 2, 3 leaves 1, 2.
        ''' </summary>
        Private Sub ResetSortOrder()
            Dim ii As Integer
            Dim CurrentSortOrder As Integer
            '
            'Get all tasks and sort in ascending order.
            '
            Dim oProspectMovesPlanTasks As IFundRaisingProspectMovesPlanTasks
            oProspectMovesPlanTasks = CType(Container, IFundRaisingProspectMovesPlanTasks)
            If oProspectMovesPlanTasks.Count > 0 Then
                For ii = 0 To oProspectMovesPlanTasks.Count - 1
                    If UniqueKey <> oProspectMovesPlanTasks(ii).UniqueKey Then
                        CurrentSortOrder += 1
                        oProspectMovesPlanTasks(ii).PreventRecursion = True
                        oProspectMovesPlanTasks(ii).TaskSortOrder = CurrentSortOrder
                        oProspectMovesPlanTasks(ii).PreventRecursion = False
                    End If
                Next ii
            End If

        End Sub

        ''' <summary>
        ''' Get description for given taskName. 
        ''' </summary>
        ''' <param name="Task"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetTaskDescriptionForTaskNumber(ByVal Task As String) As String
            Dim oProspectMovesPlanTask As IFundRaisingProspectMovesPlanTask
            Dim taskDescription As String = String.Empty

            For Each oProspectMovesPlanTask In CType(Container, IFundRaisingProspectMovesPlanTasks)
                ' Exact name match. If several tasks share a name, the last one's description is
                ' returned. Empty when none matches.
                If oProspectMovesPlanTask.TaskName = Task Then
                    taskDescription = oProspectMovesPlanTask.TaskDescription
                End If
            Next

            Return taskDescription
        End Function


        Private Function ValidateSortNumber(ByVal SortNumber As Integer) As Boolean
            ' Valid targets run from 1 to Count.
            If SortNumber > CType(Container, IFundRaisingProspectMovesPlanTasks).Count OrElse SortNumber < 1 Then
                Return False
            End If
            Return True
        End Function

        Private Function GetSortOrder() As Integer
            ' A container of three tasks gives 3. An empty container gives 1.
            If CType(Container, IFundRaisingProspectMovesPlanTasks).Count > 0 Then
                'Set sort order to result of last records sort order +1
                Container.Sort("TaskSortOrder", ListSortDirection.Ascending)
                'Sort Container by TaskSortOrder
                Return CType(Container, IFundRaisingProspectMovesPlanTasks).Count
            End If
            Return 1
        End Function
#End Region

    End Class

End Namespace

' Models one task of a moves plan template and keeps the tasks in its container numbered 1 to
' Count by TaskSortOrder. Setting TaskSortOrder moves the task and shifts the others between the
' old and new positions. The PreventRecursion flag on each task makes its setter store the value
' directly, which lets the move and renumbering code rewrite neighbours without starting further
' moves. Tasks link to one another by name through their success and failure next-task fields.
' Deleting a task therefore first checks for such links, clears or keeps them depending on the
' user's response, and renumbers the rest.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.Interfaces
Imports CALNENIX.API.FundRaisingInfo.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingMovesPlanTaskTemplate
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingMovesPlanTaskTemplate


#Region "ConstructorsSerialization"
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        'Place custom serialization code here
    End Sub

    Sub New()
        MyBase.New()

    End Sub

    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)

    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(Schema As ISchema)
        MyBase.New(Schema)

    End Sub
#End Region

    Protected Overrides Sub BuildRow()
        ' A new row takes the container's count as its position, or 1 with no container or an
        ' empty one; the container is then resorted and ListChanged raised so bound lists show the
        ' new order.
        MyBase.BuildRow()
        MyBase.TaskSortOrder = GetSortOrder()

        If Not Container Is Nothing Then
            Container.Sort("TaskSortOrder", ComponentModel.ListSortDirection.Ascending)
            CType(Container, BusinessObjectCollection).RaiseListChanged()
        End If

    End Sub


    Public Overrides Property IfSuccessfulNextTaskName As String
        Get
            Return MyBase.IfSuccessfulNextTaskName
        End Get
        Set(value As String)
            MyBase.IfSuccessfulNextTaskName = value
            ' Notifications for the name and its derived description are raised only for a
            ' non-empty value; clearing the name raises none.
            If value.Length > 0 Then
                NotifyPropertyChanged("IfSuccessfulNextTaskName")
                NotifyPropertyChanged("SuccessTaskDescription")
            End If
        End Set
    End Property

    Public Overrides Property IfNotSuccessfulNextTaskName As String
        Get
            Return MyBase.IfNotSuccessfulNextTaskName
        End Get
        Set(value As String)
            MyBase.IfNotSuccessfulNextTaskName = value
            If value.Length > 0 Then
                NotifyPropertyChanged("IfNotSuccessfulNextTaskName")
                NotifyPropertyChanged("UnSuccessfulDescription")
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SuccessTaskDescription As String
        Get
            If IfSuccessfulNextTaskName.Length > 0 Then
                Return GetTaskDescriptionForTaskNumber(IfSuccessfulNextTaskName)
            End If
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property UnSuccessfulDescription As String
        Get
            If IfNotSuccessfulNextTaskName.Length > 0 Then
                Return GetTaskDescriptionForTaskNumber(IfNotSuccessfulNextTaskName)
            End If
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim key As String = String.Empty

            ' The issue is cleared on every check so an assertion from an earlier call does not
            ' linger.
            TaskAlreadyReferencedIssue.Assert(False, Me)

            ' In DeleteAll mode, which the owning plan template sets before deleting everything,
            ' reference checks and renumbering are skipped.
            If Not CType(Container, IFundRaisingMovesPlanTaskTemplates).DeleteAll Then
                If IsTaskReferenced() Then
                    TaskAlreadyReferencedIssue.Assert(True, Me)
                    key = TaskAlreadyReferencedIssue.GetKey(Me)
                    ' A Yes response keeps the task. Any other response clears the links in other
                    ' tasks and lets the delete proceed. When there is no response yet, the issue
                    ' is removed and the delete is refused.
                    If ValidationIssues(key).Responded Then
                        If ValidationIssues.Item(key).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.[Yes] Then
                            Return False
                        Else
                            RemoveReferencedTask()
                            ValidationIssues.Remove(key)
                        End If
                    Else
                        ValidationIssues.Remove(key)
                        Return False
                    End If
                End If
                ' Other tasks are renumbered here, before the base decision, as though this task
                ' were already gone.
                ResetSortOrder()
            End If
            Return MyBase.CanDelete
        End Get

    End Property

    Public Overrides Property TaskSortOrder As Integer
        Get
            Return MyBase.TaskSortOrder
        End Get
        Set(value As Integer)
            ' Without PreventRecursion, a change is routed through a move that shifts the other
            ' tasks and then stores the value itself, and an equal value does nothing. With it,
            ' the value is stored as given and ListChanged is raised.
            If Not PreventRecursion Then
                If MyBase.TaskSortOrder > value Then
                    MoveSortOrderUp(value)
                ElseIf MyBase.TaskSortOrder < value Then
                    MoveSortOrderDown(value)
                End If
            Else
                MyBase.TaskSortOrder = value
                If Not Container Is Nothing Then
                    CType(Container, BusinessObjectCollection).RaiseListChanged()
                End If
            End If
        End Set
    End Property



    ''' <summary>
    ''' Moves this task to a later position. With tasks 1 to 5, moving 2 to 4 turns the tasks at 3
    ''' and 4 into 2 and 3, and this task becomes 4. When the target equals the current position and
    ''' that is not the last one, the target becomes one step further, which is how the
    ''' parameterless overload moves by one.
    ''' </summary>
    Private Overloads Sub MoveSortOrderDown(ChangeSortNumber As Integer)
        Dim iCurrentSortNumber As Integer = TaskSortOrder
        Dim iItemIndex As Integer
        Dim selectedCollection As IFundRaisingMovesPlanTaskTemplates = CType(Container, IFundRaisingMovesPlanTaskTemplates)

        If ChangeSortNumber = TaskSortOrder AndAlso TaskSortOrder <> selectedCollection.Count Then
            ChangeSortNumber = TaskSortOrder + 1
        End If
        ' Targets outside 1 to Count are ignored and nothing changes.
        If Not ValidateSortNumber(ChangeSortNumber) Then
            Return
        End If

        For iItemIndex = 0 To selectedCollection.Count - 1
            With selectedCollection.Item(iItemIndex)
                ' PreventRecursion makes each neighbour's setter store its new value directly
                ' instead of starting its own move.
                .PreventRecursion = True
                If Not UniqueKey = .UniqueKey Then
                    If .TaskSortOrder > iCurrentSortNumber AndAlso .TaskSortOrder <= ChangeSortNumber Then
                        .TaskSortOrder = .TaskSortOrder - 1
                    End If
                End If
                .PreventRecursion = False
            End With
        Next

        If selectedCollection.Count = 1 Then
            MyBase.TaskSortOrder = 1
        Else
            MyBase.TaskSortOrder = ChangeSortNumber
        End If

        Container.Sort("TaskSortOrder", ComponentModel.ListSortDirection.Ascending)

    End Sub

    Public Overrides Sub MoveSortOrderDown()
        MoveSortOrderDown(TaskSortOrder)
    End Sub

    Public Overrides Sub MoveSortOrderUp()
        MoveSortOrderUp(TaskSortOrder)
    End Sub

    ''' <summary>
    ''' Mirror of the downward move. With tasks 1 to 5, moving 4 to 2 turns the tasks at 2 and 3
    ''' into 3 and 4, and this task becomes 2. At position 1, the parameterless call keeps the
    ''' target equal, so nothing shifts.
    ''' </summary>
    Private Overloads Sub MoveSortOrderUp(ChangeSortNumber As Integer)
        Dim iCurrentSortNumber As Integer = TaskSortOrder
        If ChangeSortNumber = TaskSortOrder AndAlso TaskSortOrder <> 1 Then
            ChangeSortNumber = TaskSortOrder - 1
        End If
        If Not ValidateSortNumber(ChangeSortNumber) Then
            Return
        End If

        Dim iItemIndex As Integer

        Dim selectedCollection As IFundRaisingMovesPlanTaskTemplates = CType(Container, IFundRaisingMovesPlanTaskTemplates)

        For iItemIndex = 0 To selectedCollection.Count - 1
            With selectedCollection.Item(iItemIndex)
                .PreventRecursion = True
                If Not UniqueKey = .UniqueKey Then
                    If .TaskSortOrder < iCurrentSortNumber AndAlso .TaskSortOrder >= ChangeSortNumber Then
                        .TaskSortOrder = .TaskSortOrder + 1
                    End If
                End If
                .PreventRecursion = False
            End With
        Next

        If selectedCollection.Count = 1 Then
            MyBase.TaskSortOrder = 1
        Else
            MyBase.TaskSortOrder = ChangeSortNumber
        End If

        Container.Sort("TaskSortOrder", ComponentModel.ListSortDirection.Ascending)

    End Sub

    Private Sub RemoveReferencedTask()
        Dim coll As IFundRaisingMovesPlanTaskTemplates = CType(Container, IFundRaisingMovesPlanTaskTemplates)
        Dim i As Integer
        For i = 0 To coll.Count - 1
            With coll.Item(i)
                If Not UniqueKey = .UniqueKey Then
                    ' Names compare case-insensitively, and every other task that points to this
                    ' one through either link has that link cleared.
                    If .IfNotSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        .IfNotSuccessfulNextTaskName = String.Empty
                    End If
                    If .IfSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        .IfSuccessfulNextTaskName = String.Empty
                    End If
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Compares case-insensitively like RemoveReferencedTask; the length check stops a blank task
    ''' name matching two blank links from counting as a reference.
    ''' </summary>
    Private Function IsTaskReferenced() As Boolean
        For Each temp As IFundRaisingMovesPlanTaskTemplate In CType(Container, IFundRaisingMovesPlanTaskTemplates)
            With temp
                If Not UniqueKey = .UniqueKey Then
                    If .IfNotSuccessfulNextTaskName.ToLower = TaskName.ToLower OrElse .IfSuccessfulNextTaskName.ToLower = TaskName.ToLower Then
                        If .IfNotSuccessfulNextTaskName.Length > 0 OrElse .IfSuccessfulNextTaskName.Length > 0 Then
                            Return True
                        End If
                    End If
                End If
            End With
        Next
        Return False
    End Function

    Private Sub ResetSortOrder()
        Dim iIndex As Integer
        Dim iActualIndex As Integer
        Dim coll As IFundRaisingMovesPlanTaskTemplates = CType(Container, IFundRaisingMovesPlanTaskTemplates)
        If coll.Count > 0 Then
            ' Assigns 1, 2, 3 and so on, in current container order, to every other task; e.g.
            ' removing the task at 2 of 4 leaves the others at 1, 2 and 3.
            For iIndex = 0 To coll.Count - 1
                If Not UniqueKey = coll(iIndex).UniqueKey Then
                    iActualIndex = iActualIndex + 1
                    coll.Item(iIndex).PreventRecursion = True
                    coll.Item(iIndex).TaskSortOrder = iActualIndex
                    coll.Item(iIndex).PreventRecursion = False
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Scans the whole container without stopping, so if several tasks share the name the last one
    ''' found wins; no match gives an empty string.
    ''' </summary>
    Private Function GetTaskDescriptionForTaskNumber(Task As String) As String

        Dim plantask As IFundRaisingMovesPlanTaskTemplate
        Dim taskdesc As String = String.Empty
        For Each plantask In CType(Container, IFundRaisingMovesPlanTaskTemplates)
            With plantask
                If .TaskName = Task Then
                    taskdesc = .TaskDescription
                End If
            End With
        Next
        Return taskdesc

    End Function

    Private Function ValidateSortNumber(SortNumber As Integer) As Boolean
        If SortNumber > CType(Container, IFundRaisingMovesPlanTaskTemplates).Count OrElse SortNumber < 1 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sorts the container as a side effect before counting.
    ''' </summary>
    Private Function GetSortOrder() As Integer

        If Container IsNot Nothing AndAlso CType(Container, IFundRaisingMovesPlanTaskTemplates).Count > 0 Then
            Container.Sort("TaskSortOrder", ComponentModel.ListSortDirection.Ascending)
            Return CType(Container, IFundRaisingMovesPlanTaskTemplates).Count
        Else
            Return 1
        End If

    End Function

End Class

End Namespace

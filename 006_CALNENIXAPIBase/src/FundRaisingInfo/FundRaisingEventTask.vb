Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.Common

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingEventTask
    Inherits Generated.FundRaisingInfo.FundRaisingEventTask

#Region "Methods"
    ''' <summary>
    ''' Each Assert raises its issue when its condition is True. #12:00:00 AM# is the default Date,
    ''' which means the date is unset. Unset dates skip the order checks.
    ''' </summary>
    Public Overrides Sub Validate()
        'Bug 26006 : Completed Date cannot be greater than Current Date
        MyBase.Validate()

        'Bug 21906: CompletedDate and StartDate connot be less than DateAssigned.
        CompletedDateCannotBeGreaterThenCurrentDate.Assert(CompletedDate > App.ServerDateTime.Date, Me)
        ' The completed date may not be before the assigned date or the start date. A completed
        ' date later than the server's current date also fails.
        CompletedDateCannotBeLessThenAssignedDate.Assert(CompletedDate <> #12:00:00 AM# AndAlso (CompletedDate < DateAssigned Or CompletedDate < StartDate), Me)
        StartDateCannotBeLessThenAssignedDate.Assert(StartDate <> #12:00:00 AM# AndAlso StartDate < DateAssigned, Me)
        NeedDateCannotBeLessThenAssignedDate.Assert(NeededDate <> #12:00:00 AM# AndAlso NeededDate < DateAssigned, Me)
    End Sub
    ''' <summary>
    ''' Defaults for a new row. TaskSequenceNumber is set to the task id as text. DateAssigned is
    ''' set to the server's current date without time, which is the value the date rules in Validate
    ''' compare against.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' OnFillComplete and the ReqFlag setters later overwrite these two Required entries from
        ' the flags.
        SetRequiredFields()
        'FSP-121 
        '6.80 SP-932 - Setting up default TaskSequenceNumber value
        MyBase.TaskSequenceNumber = CType(MyBase.FundRaisingEventTaskId, String)
        'end 6.80 SP-932
        '6.90 - Bug 24956
        MyBase.DateAssigned = App.ServerDateTime.Date
    End Sub

    ''' <summary>
    ''' A task can be deleted only if the base allows it, it has no activities, and no other task
    ''' refers to it through ReletedToID. When the base says no, the property ends without a Return
    ''' and gives False. Each read runs a fill.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim FundRaisingEventTasks As IFundRaisingEventTasks
            FundRaisingEventTasks = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTasks"), IFundRaisingEventTasks)
            FundRaisingEventTasks.Filter.Add("ReletedToID", CType(MyBase.FundRaisingEventTaskId, String))
            FundRaisingEventTasks.Fill()
            If MyBase.CanDelete Then
                If MyBase.TaskActivities.Count > 0 OrElse FundRaisingEventTasks.Count > 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property

    '24012: Manage Task - Created Flags for StartDateReqFlag & CompletedDateReqFlag to handle requireness of both the fields separately based on the Task Status i.e Started & Completed respectively.
    Public Overrides Sub OnFillComplete()
        ' Required is always the inverse of the matching flag, the same rule the flag setters
        ' apply.
        MyBase.OnFillComplete()
        'FSP-1271
        Me.Required("StartDate") = Not StartDateReqFlag
        Me.Required("CompletedDate") = Not CompletedDateReqFlag
    End Sub
    'Defect #22947
    Public Overrides Function AssignTaskToProcurement(ProcurementIDs As String, TaskID As Int64) As Boolean
        Dim aryProcurementIDs As String()
        ' ProcurementIDs is a comma-separated list, and empty entries are skipped: "12,,15"
        ' updates two procurements. Each procurement is loaded and saved separately. The function
        ' has no Return, so it gives False.
        If Not String.Equals(ProcurementIDs, "") AndAlso ProcurementIDs.Length > 0 Then
            aryProcurementIDs = ProcurementIDs.Split(","c)
            For Each ProcID As String In aryProcurementIDs
                If Not String.Equals(ProcID, "") Then
                    Dim FundRaisingProcurments As IFundRaisingProcurements
                    FundRaisingProcurments = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingProcurements"), IFundRaisingProcurements)
                    FundRaisingProcurments.Filter.Add("FundRaisingProcurementId", ProcID)
                    FundRaisingProcurments.Fill()
                    ' Each id must match a stored procurement. Only the first match is relinked.
                    FundRaisingProcurments(0).FundRaisingEventTaskId = TaskID
                    FundRaisingProcurments.Save()
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' This does not delete the procurement. It only clears the procurement's link to a task and
    ''' saves it. It gives False.
    ''' </summary>
    Public Overrides Function DeleteProcurement(ProcurementID As Int64, TaskId As Int64) As Boolean
        Dim procurments As IFundRaisingProcurements

        procurments = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingProcurements"), IFundRaisingProcurements)
        procurments.Filter.Add("FundRaisingProcurementId", CType(ProcurementID, String))
        procurments.Fill()
        procurments(0).SetNull("FundRaisingEventTaskId")
        procurments.Save()

    End Function
#End Region

#Region "RunTime Properties"
    '24012: Manage Task - Created Flags for StartDateReqFlag & CompletedDateReqFlag to handle requireness of both the fields separately based on the Task Status i.e Started & Completed respectively.
    Public Overrides Property CompletedDateReqFlag As Boolean
        Get
            Return MyBase.CompletedDateReqFlag
        End Get
        Set(ByVal value As Boolean)
            ' Required is set before the flag is stored, and always to the flag's inverse.
            MyBase.Required("CompletedDate") = Not value
            MyBase.CompletedDateReqFlag = value
        End Set
    End Property
    Public Overrides Property StartDateReqFlag As Boolean
        Get
            Return MyBase.StartDateReqFlag
        End Get
        Set(ByVal value As Boolean)
            Me.Required("StartDate") = Not value
            MyBase.StartDateReqFlag = value
        End Set
    End Property
    Public Overrides Property CompletedDate As Date
        Get
            Return MyBase.CompletedDate
        End Get
        Set(ByVal value As Date)
            MyBase.CompletedDate = value
            ' CompletedFlag follows whether a date is set. Assigning Nothing clears it.
            MyBase.CompletedFlag = (Not value = Nothing)
        End Set
    End Property
    Public Overrides Property FundRaisingEventDetailId() As Int64
        Get
            Return (MyBase.FundRaisingEventDetailId)
        End Get
        Set(ByVal value As Int64)
            MyBase.FundRaisingEventDetailId = value
            '6.70 Bug 21679
            If EventDetailInfo IsNot Nothing Then
                ' Without event detail info, the master id keeps its previous value.
                MyBase.FundRaisingEventMasterId = EventDetailInfo.FundRaisingEventMasterId
            End If
        End Set
    End Property
#End Region
#Region " PrivateMethods "
    Private Sub SetRequiredFields()
        '16453 - Fundrsing : Started Date and Completed date should not be required
        Me.Required("StartDate") = True
        Me.Required("CompletedDate") = True
    End Sub
#End Region
    Public Overrides ReadOnly Property ProspectName As String
        Get
            ' ProspectCustomer must be loaded, because there is no null check.
            Return Me.ProspectCustomer.LabelName
        End Get
    End Property
#Region " Constructors "

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor for use when deserializing and for Null object setup.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase to add new object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase.Fill() to add object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    ''' <param name="Row">The DataRow from which to fill property data.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used for Null Object setup.
    ''' </summary>
    ''' <param name="Schema">A ISchema instance used for Null Object setup.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

End Class

End Namespace

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingEventTaskActivity
    Inherits Generated.FundRaisingInfo.FundRaisingEventTaskActivity

#Region "Methods"
    ''' <summary>
    ''' Loaded once, on the first Validate. A later change to FundRaisingEventTaskId does not reload
    ''' it.
    ''' </summary>
    Private OTasks As Generated.FundRaisingInfo.FundRaisingEventTasks = Nothing

    Public Overrides Sub Validate()
        MyBase.Validate()
        If OTasks Is Nothing Then
            FillTasks()
        End If
        ' Raised when the activity date is before its task's assigned date. If either date is
        ' unset, the check is skipped. If no stored task matches the task id, the check is also
        ' skipped.
        ActivityCannotBeLessThenTaskAssignedDate.Assert(Me.ActivityDate <> #12:00:00 AM# AndAlso Me.OTasks.Count > 0 AndAlso Me.OTasks(0).DateAssigned <> #12:00:00 AM# AndAlso Me.ActivityDate < OTasks(0).DateAssigned, Me)
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

    End Sub

    ''' <summary>
    ''' Loads the tasks whose id equals this activity's task id.
    ''' </summary>
    Private Sub FillTasks()
        OTasks = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTasks"), Generated.FundRaisingInfo.FundRaisingEventTasks)
        OTasks.Filter.Add("FundRaisingEventTaskId", CType(Me.FundRaisingEventTaskId, String))
        OTasks.Fill()
    End Sub
#End Region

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

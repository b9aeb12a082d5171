Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.ReportingInfo.Validation

Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the JOB table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingJob
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingJob

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "

#End Region

#Region "  Properties "

        ''' <summary>
        ''' Indicated whether or not the current user has RUN permission for this application.
        ''' </summary>
        ''' <value>True or False</value>
        Public Overrides ReadOnly Property HasRunPermission() As Boolean
            Get
                ' The same persona lookup as ReportingApplication, on the job's Application.
                Return [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN")
            End Get
        End Property

        ''' <summary>
        ''' Indicated whether or not the current user has VIEW permission for this application.
        ''' </summary>
        ''' <value>True or False</value>
        Public Overrides ReadOnly Property HasViewPermission() As Boolean
            Get
                Return [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "VIEW")
            End Get
        End Property

        Public Overrides ReadOnly Property CanCancelJob() As Boolean
            Get
                ' Follows the application's AllowKillFlag, so UserSetup and its ApplicationInfo
                ' must be reachable.
                Return Me.UserSetup.ApplicationInfo.AllowKillFlag
            End Get
        End Property

#End Region

#Region "  Overrides "

        ''' <summary>
        ''' Overload the base class BuildRow method to initialize required fields.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' New jobs start with no parent job and no OS process id, stored as DBNull after the
            ' base defaults.
            SourceRow("PARENT_JOB_ID") = System.DBNull.Value
            SourceRow("OS_PROCESS_ID") = System.DBNull.Value
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            CanNotCacelJobIssue.Assert(False, Me)
        End Sub

#End Region

    End Class
End Namespace

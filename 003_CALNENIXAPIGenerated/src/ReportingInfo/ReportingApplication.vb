Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo

  ''' <summary>
  ''' One reporting application record. Most values are stored by the base class and read or written
  ''' by property name through Getter and Setter.
  ''' </summary>
  <Serializable()> _
  <Description("Reporting Application")> _
  Public Class ReportingApplication
    Inherits BusinessObject
    Implements IReportingApplication

    ''' <summary>
    ''' These four fields bypass Getter and Setter, so they are not part of the row data. They stay
    ''' Nothing or False until other code in the assembly assigns them.
    ''' </summary>
    Friend _UserSetups As ICodeList
    Friend _HasViewPermission As Boolean
    Friend _HasRunPermission As Boolean
    Friend _CanReportParameterBeRefreshed As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing as the row creates the object inside its container without any loaded
      ' data.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization needs this constructor to rebuild the object through the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Tells the base class which collection type owns instances of this class.
        Return GetType(ReportingApplications)
      End Get
    End Property

    Public Overridable Property Application() As String
      Get
        Return Me.Getter(Of String)("Application")
      End Get
      Set(value As String)
        Me.Setter("Application", value)
      End Set
    End Property

    Public Overridable Property ApplicationTypeCode() As ICode Implements IReportingApplication.ApplicationTypeCode
      Get
        Return Me.Getter(Of ICode)("ApplicationTypeCode")
      End Get
      Set(value As ICode)
        Me.Setter("ApplicationTypeCode", value)
      End Set
    End Property

    ''' <summary>
    ''' This is the read write property for ApplicationTypeCode.
    ''' It is of type CodeObject.
    ''' </summary>
    Public Property ApplicationTypeCodeString() As String Implements IReportingApplication.ApplicationTypeCodeString
      Get
        ' Reads the same ApplicationTypeCode slot as the ICode property, so the string and code
        ' forms never disagree.
        Return Me.Getter(Of String)("ApplicationTypeCode", True)
      End Get
      Set(value As String)
        ' The string is looked up in the code list and turned into a code object. It is stored
        ' through the typed setter, so one value backs both properties.
        Me.ApplicationTypeCode = ApplicationTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ProgramName() As String Implements IReportingApplication.ProgramName
      Get
        Return Me.Getter(Of String)("ProgramName")
      End Get
      Set(value As String)
        Me.Setter("ProgramName", value)
      End Set
    End Property

    Public Overridable Property HelpText() As String
      Get
        Return Me.Getter(Of String)("HelpText")
      End Get
      Set(value As String)
        Me.Setter("HelpText", value)
      End Set
    End Property

    Public Overridable Property JobPriority() As Integer
      Get
        Return Me.Getter(Of Integer)("JobPriority")
      End Get
      Set(value As Integer)
        Me.Setter("JobPriority", value)
      End Set
    End Property

    Public Overridable Property AllowKillFlag() As Boolean
      Get
        Return Me.Getter(Of Boolean)("AllowKillFlag")
      End Get
      Set(value As Boolean)
        Me.Setter("AllowKillFlag", value)
      End Set
    End Property

    Public Overridable Property SubmitTypeCode() As ICode Implements IReportingApplication.SubmitTypeCode
      Get
        Return Me.Getter(Of ICode)("SubmitTypeCode")
      End Get
      Set(value As ICode)
        Me.Setter("SubmitTypeCode", value)
      End Set
    End Property

    ''' <summary>
    ''' This is the read write property for SubmitTypeCode.
    ''' It is of type CodeObject.
    ''' </summary>
    Public Property SubmitTypeCodeString() As String Implements IReportingApplication.SubmitTypeCodeString
      Get
        ' Shares the SubmitTypeCode slot with the ICode property, so both forms report the same
        ' value.
        Return Me.Getter(Of String)("SubmitTypeCode", True)
      End Get
      Set(value As String)
        Me.SubmitTypeCode = SubmitTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter here, so callers can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
      Get
        Return Me.Getter(Of String)("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date
      Get
        Return Me.Getter(Of Date)("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
      Get
        Return Me.Getter(Of String)("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
      Get
        Return Me.Getter(Of Date)("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long
      Get
        Return Me.Getter(Of Long)("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' Child collections are exposed read-only. Callers change their contents, but cannot replace
    ''' the collection itself.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationFiles() As IReportingApplicationFiles Implements IReportingApplication.ApplicationFiles
      Get
        Return Me.Getter(Of IReportingApplicationFiles)("ApplicationFiles")
      End Get
    End Property

    Public Overridable ReadOnly Property ApplicationParameters() As IReportingApplicationParameters Implements IReportingApplication.ApplicationParameters
      Get
        Return Me.Getter(Of IReportingApplicationParameters)("ApplicationParameters")
      End Get
    End Property

    Public Overridable ReadOnly Property RunDates() As IReportingRunDates Implements IReportingApplication.RunDates
      Get
        Return Me.Getter(Of IReportingRunDates)("RunDates")
      End Get
    End Property

    Public Overridable ReadOnly Property UserSetupList() As IReportingUserSetupList Implements IReportingApplication.UserSetupList
      Get
        Return Me.Getter(Of IReportingUserSetupList)("UserSetupList")
      End Get
    End Property

    Public Overridable ReadOnly Property PublicUserSetupList() As IReportingUserSetupList Implements IReportingApplication.PublicUserSetupList
      Get
        Return Me.Getter(Of IReportingUserSetupList)("PublicUserSetupList")
      End Get
    End Property

    Public Overridable ReadOnly Property UserSetupBases() As IReportingUserSetupBases Implements IReportingApplication.UserSetupBases
      Get
        Return Me.Getter(Of IReportingUserSetupBases)("UserSetupBases")
      End Get
    End Property

    Public Overridable Property AllowConcurrentRunsFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplication.AllowConcurrentRunsFlag
      Get
        Return Me.Getter(Of Boolean)("AllowConcurrentRunsFlag")
      End Get
      Set(value As Boolean)
        Me.Setter("AllowConcurrentRunsFlag", value)
      End Set
    End Property

    ''' <summary>
    ''' UserSetups and the permission flags come from the Friend fields, not from the row. They are
    ''' also absent from the PropertyDescriptors sort order.
    ''' </summary>
    Public Overridable ReadOnly Property UserSetups() As ICodeList
      Get
        Return _UserSetups
      End Get
    End Property

    Public Overridable ReadOnly Property HasViewPermission() As Boolean
      Get
        Return _HasViewPermission
      End Get
    End Property

    Public Overridable ReadOnly Property HasRunPermission() As Boolean
      Get
        Return _HasRunPermission
      End Get
    End Property

    Public Overridable ReadOnly Property PSMApplicationInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
      Get
        Return Me.Getter(Of API.PersonaSecurityInfo.IPersonaSecurityApplication)("PSMApplicationInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property OnlineReportInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReport
      Get
        Return Me.Getter(Of API.PersonaSecurityInfo.IPersonaSecurityOnlineReport)("OnlineReportInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property CanReportParameterBeRefreshed() As Boolean
      Get
        Return _CanReportParameterBeRefreshed
      End Get
    End Property

    Public Overridable Property IsOrgLevelReportFlag() As Boolean
      Get
        Return Me.Getter(Of Boolean)("IsOrgLevelReportFlag")
      End Get
      Set(value As Boolean)
        Me.Setter("IsOrgLevelReportFlag", value)
      End Set
    End Property

    ''' <summary>
    ''' This procedure is to refresh the reportparameters values if overridden
    ''' </summary>
    Public Overridable Function RefreshReportParameters() As String Implements IReportingApplication.RefreshReportParameters
      ' The four methods below always throw in this class. Any callable behaviour must come from
      ' an overriding type.
      Throw New NotImplementedException(" RefreshReportParameters is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This procedure will check for TRS jobs for all the userSetup selected
    ''' </summary>
    Public Overridable Function IsTRSJobsExistsForUserSetup(ByVal Application As String, ByVal Setup_Code As String) As Boolean Implements IReportingApplication.IsTRSJobsExistsForUserSetup
      Throw New NotImplementedException(" IsTRSJobsExistsForUserSetup is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This procedure is to check if TRS process is running
    ''' </summary>
    Public Overridable Function IsTRSProcessRunning(ByVal Application As String, ByVal Setup_Code As String) As Boolean Implements IReportingApplication.IsTRSProcessRunning
      Throw New NotImplementedException(" IsTRSProcessRunning is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function DeleteUserSetUpRecords(Application As String, Setup_Code As String) As String Implements IReportingApplication.DeleteUserSetUpRecords
      Throw New NotImplementedException(" DeleteUserSetUpRecords is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Returns the bindable properties of the type registered for IReportingApplication. The
    ''' sortOrder names come first in that order, and any other bindable properties follow
    ''' alphabetically.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim baseProps As PropertyDescriptorCollection

      Dim sortOrder() As String = { _
      "Application", "ApplicationTypeCode", "ProgramName", "HelpText", "JobPriority", "AllowKillFlag", "SubmitTypeCode" _
      , "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "AllowConcurrentRunsFlag", "IsOrgLevelReportFlag"}
      Dim attrs(0) As Attribute
      attrs(0) = New BindableAttribute(True)
      ' The registered API type is used rather than this class, so properties added by an
      ' overriding type are included.
      baseProps = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IReportingApplication)), attrs)
      Return baseProps.Sort(sortOrder)
    End Function

  End Class

End Namespace

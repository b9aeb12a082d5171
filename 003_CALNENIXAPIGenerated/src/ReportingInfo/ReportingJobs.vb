Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace ReportingInfo

  ''' <summary>
  ''' This collection holds ReportingJob items over the TRS_JOB table, loads them by job number, and
  ''' defines the table's columns, code lookups and child lists in InitializeSchema.
  ''' </summary>
  <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of ReportingJob objects.")>
Public Class ReportingJobs
  Inherits BusinessObjectCollection
  Implements API.ReportingInfo.IReportingJobs


#Region " Generated Code "

#Region " Constructors "
  Public Sub New()
    '- call base class constructor with default schema
  End Sub
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    '- call base class constructor with default schema
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    '- call base class constructor with constructed schema
    MyBase.New(Name, ParentObject)
  End Sub
  ''' <summary>
  ''' Deserialization of this Serializable collection goes through this constructor. Removing it
  ''' stops a serialized collection from being restored.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    '- call base class constructor with a set of serialized values
    MyBase.New(info, context)
  End Sub
#End Region  '- Constructors

#Region " InitializeClass "
  Protected Overrides Sub InitializeClass()
    ' A name given through the Name and ParentObject constructor is kept. "ReportingJobs" is used
    ' only when no name was supplied.
    If Me.Name.Length = 0 Then
      Me.Name = "ReportingJobs"
    End If
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
    Me._ListInterface = GetType(API.ReportingInfo.IReportingJobs)
    ' The concrete list and item types are resolved through the application's interface-to-type
    ' mapping rather than named directly. A type registered for these interfaces takes effect here
    ' without changing this class.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

    _ItemInterface = GetType(API.ReportingInfo.IReportingJob)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
  End Sub
#End Region

#Region " Item (default property) "
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ReportingInfo.IReportingJob Implements CALNENIX.API.ReportingInfo.IReportingJobs.Item
    Get '- defined here to return specific implementation (if required in the future).
      ' An index outside 0 to Count - 1 returns Nothing instead of raising an error, so callers
      ' must check the result. A negative index and an index equal to Count both give Nothing.
      If nIndex >= 0 And nIndex < MyBase.Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), API.ReportingInfo.IReportingJob)
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

#Region " Fill "
  Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long) Implements API.ReportingInfo.IReportingJobs.Fill
    ' Reset clears any earlier filter criteria so that only the job number limits this load.
    ' Without it, conditions left over from an earlier Fill would also apply.
    Me.Filter.Reset()
    ' The number is passed as text, for example 42 becomes "42".
    Me.Filter.Add("ReportingJobId", CStr(ReportingJobId))
    Me.Fill()
  End Sub
#End Region

#Region " Add "
  Public Function Add(ByVal Item As API.ReportingInfo.IReportingJob) As Integer Implements API.ReportingInfo.IReportingJobs.Add
    MyBase.Add(Item)
    ' Returns Count - 1, the position of the item just appended. Adding to a list of three items
    ' returns 3.
    Return MyBase.Count - 1
  End Function
  Public Shadows Function AddNew() As API.ReportingInfo.IReportingJob Implements API.ReportingInfo.IReportingJobs.AddNew
    Return DirectCast(MyBase.AddNew, API.ReportingInfo.IReportingJob)
  End Function

  Public Function CreateNew() As API.ReportingInfo.IReportingJob Implements API.ReportingInfo.IReportingJobs.CreateNew
    Dim o As IBusinessObject = MyBase.BaseCreateNew()
    ' CreateNew sets IsNewObjectFlag itself on the object returned by BaseCreateNew. AddNew leaves
    ' that to the base class.
    o.IsNewObjectFlag = True
    Return DirectCast(o, API.ReportingInfo.IReportingJob)
  End Function

#End Region

#Region " Remove "
  Public Shadows Sub Remove(ByVal Item As API.ReportingInfo.IReportingJob) Implements API.ReportingInfo.IReportingJobs.Remove
    MyBase.Remove(Item)
  End Sub
#End Region

#Region " IsJobCancelRequested "

  ''' <summary>
  ''' This and the job-control methods below always throw NotImplementedException here. Each is
  ''' Overridable, so any working behaviour has to come from an override.
  ''' </summary>
  Public Overridable Function IsJobCancelRequested(ByVal Application As String, ByVal lngJobId As Long) As Boolean Implements API.ReportingInfo.IReportingJobs.IsJobCancelRequested
    Throw New NotImplementedException(" IsJobCancelRequested is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

#End Region

#Region " CreateJob "
  ''' <summary>
  ''' The optional arguments default to empty strings, priority 0, parent job 0L and no user setup.
  ''' Any override that implements this method receives these values when callers omit the
  ''' arguments.
  ''' </summary>
  Public Overridable Function CreateJob(ByVal Application As String, ByVal SetupCode As String, ByVal JobStatus As String, ByVal SetupDesc As String, Optional ByVal JobPriority As Integer = 0, Optional ByVal JobQueue As String = "", Optional ByVal Printer As String = "", Optional ByVal DesiredStartTime As String = "", Optional ByVal ParentJobId As Long = 0L, Optional ByVal UserSetup As API.ReportingInfo.IReportingUserSetup = Nothing) As API.ReportingInfo.IReportingJob Implements API.ReportingInfo.IReportingJobs.CreateJob
    Throw New NotImplementedException(" CreateJob is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
#End Region

#Region " CancelJob "
  Public Overridable Function CancelJob(ByVal Application As String, ByVal lngJobId As Long) As Boolean Implements API.ReportingInfo.IReportingJobs.CancelJob
    Throw New NotImplementedException(" CancelJob is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
#End Region

#Region " ReSubmitJob "
  Public Overridable Function ReSubmitJob(ByVal Application As String, ByVal JobId As Long) As Long Implements API.ReportingInfo.IReportingJobs.ReSubmitJob
    Throw New NotImplementedException(" ReSubmitJob is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
#End Region

#Region " ReleaseHold "
  Public Overridable Function ReleaseHold(ByVal Application As String, ByVal JobId As Long) As Boolean Implements API.ReportingInfo.IReportingJobs.ReleaseHold
    Throw New NotImplementedException(" ReleaseHold is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
#End Region

#Region " AlreadyRunning "
  Public Overridable Function AlreadyRunning(ByVal Application As String, Optional ByVal DesiredStartTime As String = "") As Boolean Implements API.ReportingInfo.IReportingJobs.AlreadyRunning
    Throw New NotImplementedException(" AlreadyRunning is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
#End Region

#Region " Schema "
  ''' <summary>
  ''' The order of the Add calls below sets the order of the properties in the schema.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim oSchema As ISchema = New Schema()
    With oSchema
      ' The schema name comes from _ListInterface, so InitializeClass must have set it before this
      ' runs. Otherwise this line fails on Nothing.
      .Name = _ListInterface.FullName
      .ItemCaption = "Reporting Job"
      .TableName = "TRS_JOB"
      .DatabaseObjectType = DatabaseObjectTypeEnum.Table
      '--------------------------------------------------------------------
      Dim prop As LongValuePropertyInfo
      prop = New LongValuePropertyInfo()
      With prop
        .Name = "ReportingJobId"
        .ColumnName = "TRS_JOB_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job"
        .Description = "This value property displays the reporting job ID."
        .IsValueType = True
        ' The job number is the single key column (KeyPosition 1) and is auto-numbered. Its range
        ' is 0 to 999999999999, which is twelve digits.
        .IsAutoNumbered = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .KeyPosition = 1
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(prop)
      '--------------------------------------------------------------------
      Dim pApp As New StringValuePropertyInfo()
      With pApp
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 120
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      .Add(pApp)
      '--------------------------------------------------------------------
      Dim pOrg As New StringValuePropertyInfo()
      With pOrg
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        ' Organization ids are held in capitals, at most 8 characters long. The same rule applies
        ' to OrganizationUnitId.
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      .Add(pOrg)
      Dim pOrgUnit As New StringValuePropertyInfo()
      With pOrgUnit
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      .Add(pOrgUnit)
      '--------------------------------------------------------------------
      Dim prop2 As New StringValuePropertyInfo
      With prop2
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "LONG_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(prop2)
      '--------------------------------------------------------------------
      Dim prop6 As New IntegerValuePropertyInfo
      With prop6
        .Name = "JobPriority"
        .ColumnName = "JOB_PRIORITY"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job Priority"
        .Description = "This value property displays the job priority."
        .IsValueType = True
        .IsRequired = True
        ' Priority may be negative, and the full range is -999 to 999. CreateJob's optional
        ' priority default of 0 lies inside it.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      .Add(prop6)
      '--------------------------------------------------------------------
      Dim prop7 As New LongValuePropertyInfo
      With prop7
        .Name = "ParentJobId"
        .ColumnName = "PARENT_JOB_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Parent Job"
        .Description = "This value property displays the parent job ID."
        .IsValueType = True
        ' ParentJobId is optional and uses the same twelve-digit range as the job number.
        ' CreateJob's default of 0L is within that range.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(prop7)
      '--------------------------------------------------------------------
      Dim prop3 As New DateValuePropertyInfo
      With prop3
        .Name = "DesiredStartTime"
        .ColumnName = "DESIRED_START_TIME"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Desired Start Time"
        .Description = "This value property displays the time you want the report to start running."
        .IsValueType = True
        .IsRequired = True
        ' The server time is read once, when this schema is built, and stored as a fixed Date
        ' value. New jobs therefore default to the moment the schema was built, not to the moment
        ' each job is created.
        .DefaultValue = [Global].App.ServerDateTime
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(prop3)
      '--------------------------------------------------------------------
      Dim prop15 As New DateValuePropertyInfo
      With prop15
        .Name = "StartTime"
        .ColumnName = "START_TIME"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Start Time"
        .Description = "This value property displays the start time."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(prop15)
      '--------------------------------------------------------------------
      Dim prop5 As New DateValuePropertyInfo
      With prop5
        .Name = "EndTime"
        .ColumnName = "END_TIME"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "End Time"
        .Description = "This value property displays the end time."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(prop5)
      '--------------------------------------------------------------------
      Dim pSubBy As New StringValuePropertyInfo
      With pSubBy
        .Name = "SubmittedBy"
        .ColumnName = "SUBMITTED_BY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Submitted By"
        .Description = "This value property displays the person who submitted the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' User id columns (SubmittedBy, AddedBy, ChangedBy) are capitalised and limited to 20
        ' characters.
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(pSubBy)
      '--------------------------------------------------------------------
      Dim prop8 As New IntegerValuePropertyInfo
      With prop8
        .Name = "OsProcessId"
        .ColumnName = "OS_PROCESS_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "OS Process ID"
        .Description = "This value property displays the OS process ID."
        .IsValueType = True
        .MinValue = 0
        ' The process id is limited to 0 through 99999, five digits.
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      .Add(prop8)
      '--------------------------------------------------------------------
      Dim prop9 As New StringValuePropertyInfo
      With prop9
        .Name = "PrinterName"
        .ColumnName = "PRINTER_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Printer"
        .Description = "This value property displays the name of the printer the report will print on."
        .IsValueType = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "TABLE_VIEW_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(prop9)
      '--------------------------------------------------------------------
      Dim prop11 As New BooleanValuePropertyInfo
      With prop11
        .Name = "PurgeJobFlag"
        .ColumnName = "PURGE_JOB_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Purge Job"
        .Description = "This value property allows for the setting of the Purg Job flag."
        .IsValueType = True
        ' New jobs are flagged for purging unless this is set otherwise.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(prop11)
      '--------------------------------------------------------------------
      Dim pAddedBy As New StringValuePropertyInfo
      With pAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(pAddedBy)
      Dim prop1 As New DateValuePropertyInfo
      With prop1
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(prop1)
      '--------------------------------------------------------------------
      Dim prop13 As New StringValuePropertyInfo
      With prop13
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(prop13)
      '--------------------------------------------------------------------
      Dim prop14 As New DateValuePropertyInfo
      With prop14
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(prop14)
      '--------------------------------------------------------------------
      Dim prop16 As New LongValuePropertyInfo
      With prop16
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(prop16)
      '--------------------------------------------------------------------
      Dim pSCode As New StringValuePropertyInfo
      With pSCode
        .Name = "SetupCode"
        .ColumnName = "SETUP_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Setup Code"
        .Description = "This value property displays the setup code."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(pSCode)
      '--------------------------------------------------------------------
      Dim prop10 As New CodePropertyInfo
      With prop10
        .Name = "StatusCode"
        .ColumnName = "STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Status"
        .Description = "Job Status"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
        ' Status codes are looked up only among codes with subsystem TRS and type STATUS.
        .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
        .Parameters.Add(New CodeParameter("Type", "STATUS", False))
      End With
      .Add(prop10)
      '--------------------------------------------------------------------
      Dim prop12 As New CodePropertyInfo
      With prop12
        .Name = "JobQueue"
        .ColumnName = "JOB_QUEUE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        ' Job queue values come from ReportingJobQueueList rather than from a subsystem and type
        ' lookup like StatusCode above.
        .Type = GetType(ReportingJobQueueList)
        .Caption = "Job Queue"
        .Description = "This code property displays job queue."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop12)
      '--------------------------------------------------------------------
      Dim prop17 As New ListPropertyInfo
      With prop17
        .Name = "Files"
        .Type = GetType(API.ReportingInfo.IReportingJobFiles)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the files."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobFiles)
          .MinOccurs = 0
          .MaxOccurs = 0
          ' The child rows take ReportingJobId from this job, and with Always propagation the
          ' value is pushed down each time. AutoDelete is set only for Files and Parameters, so
          ' deleting a job is set up to remove those two lists but not Statuses.
          .Add(New RelationshipPair("ReportingJobId", "ReportingJobId", True, ValuePropogationFlags.Always))
          .AutoDelete = True
          .RelationshipType = RelationshipTypeEnum.AggregateExclusive
        End With
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop17)
      '--------------------------------------------------------------------
      Dim prop18 As New ListPropertyInfo
      With prop18
        .Name = "Parameters"
        .Type = GetType(API.ReportingInfo.IReportingJobParameters)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the different parameters."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobParameters)
          .MinOccurs = 0
          .MaxOccurs = 0
          .Add(New RelationshipPair("ReportingJobId", "ReportingJobId", True, ValuePropogationFlags.Always))
          .AutoDelete = True
          .RelationshipType = RelationshipTypeEnum.AggregateExclusive
        End With
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop18)
      '--------------------------------------------------------------------
      Dim prop19 As New ListPropertyInfo
      With prop19
        .Name = "SortedParameters"
        .Type = GetType(API.ReportingInfo.IReportingJobParameterViewList)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Sorted Parameters"
        .Description = "This list property displays the different Sorted Parameters from the view."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobParameterViewList)
          .MinOccurs = 0
          .MaxOccurs = 0
          .Add(New RelationshipPair("ReportingJobId", "ReportingJobId", True, ValuePropogationFlags.Always))
          ' SortedParameters is built from a view and joined on the same job key. Unlike
          ' Parameters it sets no AutoDelete, so it has nothing of its own to remove when a job is
          ' deleted.
          .RelationshipType = RelationshipTypeEnum.AggregateExclusiveView
        End With
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop19)
      '--------------------------------------------------------------------
      Dim prop20 As New ListPropertyInfo
      With prop20
        .Name = "Statuses"
        .Type = GetType(API.ReportingInfo.IReportingJobStatuses)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the statuses of the jobs."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobStatuses)
          .MinOccurs = 0
          .MaxOccurs = 0
          .Add(New RelationshipPair("ReportingJobId", "ReportingJobId", True, ValuePropogationFlags.Always))
          .RelationshipType = RelationshipTypeEnum.AggregateExclusive
        End With
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop20)
      '--------------------------------------------------------------------
      Dim prop21 As New ListPropertyInfo
      With prop21
        .Name = "UserSetup"
        .Type = GetType(API.ReportingInfo.IReportingUserSetup)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the user setup."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.ReportingInfo.IReportingUserSetupList)
          .MinOccurs = 0
          .MaxOccurs = 1
          ' The user setup is matched on all four keys together: Application, OrganizationId,
          ' OrganizationUnitId and SetupCode. Each of the four is marked required above, so all of
          ' them should be filled before this lookup is used. MaxOccurs of 1 limits the match to
          ' at most one setup.
          .Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Always))
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
          .Add(New RelationshipPair("SetupCode", "SetupCode", True, ValuePropogationFlags.Always))
          .RelationshipType = RelationshipTypeEnum.AggregateExclusiveView
        End With
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(prop21)
      '--------------------------------------------------------------------
      Dim prop4 As New BooleanValuePropertyInfo
      With prop4
        ' This property and the two that follow set no ColumnName, so they are not mapped to a
        ' TRS_JOB column. Each defaults to True until something else sets it.
        .Name = "HasRunPermission"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Has Run Permission?"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = True
      End With
      .Add(prop4)
      '--------------------------------------------------------------------
      Dim prop22 As New BooleanValuePropertyInfo
      With prop22
        .Name = "HasViewPermission"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Has View Permission?"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = True
      End With
      .Add(prop22)
      '--------------------------------------------------------------------
      Dim prop11b As New BooleanValuePropertyInfo
      With prop11b
        .Name = "CanCancelJob"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Cancel Job?"
        .Description = "This transient property displays if Job can be cacelled or not."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = True
      End With
      .Add(prop11b)
    End With
    Schemas.Add(oSchema)

  End Sub
#End Region  '- Schema

#Region " PropertyDescriptors "
  ''' <summary>
  ''' This is a shared method, so it can describe the item properties without a collection instance.
  ''' It asks the registered item type for its own static PropertyDescriptors, including inherited
  ''' ones through FlattenHierarchy.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingJob))
    Dim m As System.Reflection.MethodInfo
    m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    ' When the item type has no such method, the descriptors come from the standard TypeDescriptor
    ' reflection over that type instead.
    If m Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Else
      Dim p As Object = Nothing
      ' The target passed to Invoke is Nothing because the method found above is static.
      Return DirectCast(m.Invoke(p, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
#End Region  '- PropertyDescriptors

#End Region  '- Generated Code

End Class '- ReportingJobs

End Namespace

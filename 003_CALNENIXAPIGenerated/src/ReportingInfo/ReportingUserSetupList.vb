' Holds a bindable, serializable list of reporting user setup records that are read from and
' written to the TRS_USER_SETUP table through the Core.BusinessObjectCollection base.
' InitializeClass names the list, sets its namespace and looks up the concrete list and item types
' from their API interfaces through [Global].App. InitializeSchema reads _ListInterface, so it
' depends on InitializeClass having set that field first. The schema it builds lists the columns,
' the four key properties, the code lookups and the child collections. Fill turns the four key
' values into filter conditions and loads the list, while Item, Add, AddNew, CreateNew and Remove
' wrap the base members and cast between Core.IBusinessObject and
' API.ReportingInfo.IReportingUserSetup.
Namespace ReportingInfo
  ''' <summary>
  ''' A collection of ReportingUserSetup objects.
  ''' </summary>
  <Serializable(), _
     System.ComponentModel.ListBindable(True), _
     System.ComponentModel.Bindable(True), _
     System.ComponentModel.Description("A collection of ReportingUserSetup objects.")> _
  Public Class ReportingUserSetupList
    Inherits Core.BusinessObjectCollection
    Implements API.ReportingInfo.IReportingUserSetupList

#Region " Generated Code "

    ''' <summary>
    ''' The default constructor.
    ''' </summary>
    Public Sub New()
      ' Adds nothing of its own; naming, type lookup and schema setup come from the overrides
      ' below.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The constructor that accepts the organization id to be loaded.
    ''' </summary>
    ''' <param name="OrgId">The organization id whose settings will be loaded.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' The organization unit id is passed to the base together with the organization id, and this
      ' class does no more with either value.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a list that belongs to a parent business object under the given name. InitializeClass
    ''' keeps a non-empty name, so the name passed here wins over the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Uses the constructor signature that .NET serialization expects when it rebuilds a
    ''' Serializable object, and passes everything to the base.
    ''' </summary>
    Public Sub New( _
          ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type information that the base and InitializeSchema read later.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Fills in the class name only when no name was set, so lists built with a name through the
      ' parent-object constructor keep that name.
      If Name.Length = 0 _
      Then Name = "ReportingUserSetupList"

      CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo

      ' The concrete list and item types are not named here. They are resolved from the interfaces
      ' at run time, so they are whatever classes [Global].App maps to IReportingUserSetupList and
      ' IReportingUserSetup. _ListInterface must be set before InitializeSchema runs, because the
      ' schema name is read from it.
      _ListInterface = GetType(API.ReportingInfo.IReportingUserSetupList)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.ReportingInfo.IReportingUserSetup)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the base indexer so callers get the item interface directly. An index outside 0 to
    ''' Count-1 returns Nothing instead of raising an error: with 3 items, indexes -1 and 3 both
    ''' give Nothing and index 2 gives the last item.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ReportingInfo.IReportingUserSetup Implements API.ReportingInfo.IReportingUserSetupList.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), API.ReportingInfo.IReportingUserSetup)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the records that match the four properties given KeyPosition 1 to 4 in the schema:
    ''' Application, OrganizationId, OrganizationUnitId and SetupCode.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SetupCode As String) Implements API.ReportingInfo.IReportingUserSetupList.Fill
      ' Clears the conditions left by any earlier fill, so they are not combined with the four
      ' added below.
      Filter.Reset()
      Filter.Add("Application", Application)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("SetupCode", SetupCode)
      ' The parameterless base Fill runs the load using the Filter built just above.
      Fill()
    End Sub

    ''' <summary>
    ''' Returns the position of the new item on the assumption that the base appends it at the end.
    ''' If the list held 2 items, Count becomes 3 after the add and the method returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.ReportingInfo.IReportingUserSetup) As Integer Implements API.ReportingInfo.IReportingUserSetupList.Add
      MyBase.Add(CType(Item, Core.IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Casts to BindingList(Of Core.IBusinessObject) to call the inherited AddNew. Calling AddNew
    ''' on Me would bind to this shadowing method again. The result is cast to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As API.ReportingInfo.IReportingUserSetup Implements API.ReportingInfo.IReportingUserSetupList.AddNew
      Return CType(CType(Me, System.ComponentModel.BindingList(Of Core.IBusinessObject)).AddNew(), API.ReportingInfo.IReportingUserSetup)
    End Function

    ''' <summary>
    ''' Gets the object from BaseCreateNew instead of the binding list's add path, then sets
    ''' IsNewObjectFlag so the object is marked as new before the caller gets it.
    ''' </summary>
    Public Function CreateNew() As API.ReportingInfo.IReportingUserSetup Implements API.ReportingInfo.IReportingUserSetupList.CreateNew
      Dim oItem As Core.IBusinessObject = MyBase.BaseCreateNew()
      oItem.IsNewObjectFlag = True
      Return CType(oItem, API.ReportingInfo.IReportingUserSetup)
    End Function

    ''' <summary>
    ''' Casts the interface back to Core.IBusinessObject so the base Remove overload is chosen.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.ReportingInfo.IReportingUserSetup) Implements API.ReportingInfo.IReportingUserSetupList.Remove
      MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Called by the framework to generate the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' Builds the only schema for this list, adding one property descriptor per field, and
      ' registers it in Schemas at the end. Each property maps a property name to a column and
      ' sets caption, type, limits and key role.
      Dim oSchema As Core.ISchema
      Dim oProperty As Core.IPropertyInfo

      oSchema = New Core.Schema
      ' The schema is named after the full name of the list interface, not after the table.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Reporting User Setup"
      ' Items map straight onto this table, because DatabaseObjectType is Table.
      oSchema.TableName = "TRS_USER_SETUP"
      oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      'Add application
      oProperty = New Core.StringValuePropertyInfo
      ' Application is the first key part. Because IsReadOnly.OnUpdate is set, it can be given on
      ' insert but not changed on an existing record.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        ' SetupCode below carries the same flag, so two of the four key parts are fixed after the
        ' record is saved.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With

      oSchema.Add(oProperty)

      'Add OrganizationId
      oProperty = New Core.StringValuePropertyInfo
      ' OrganizationId is the second key part. It is required, limited to 8 characters and
      ' uppercased. It is not marked read-only on update, unlike Application.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "ORG"
      End With

      oSchema.Add(oProperty)

      'Add OrganizationUnitId
      oProperty = New Core.StringValuePropertyInfo
      ' OrganizationUnitId is the third key part and has the same length, case rule and TypeRef as
      ' OrganizationId.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "ORG"
      End With

      oSchema.Add(oProperty)

      'Add Description
      oProperty = New Core.StringValuePropertyInfo
      ' Description is required and holds up to 255 characters.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "LONG_DESCRIPTION"
      End With

      oSchema.Add(oProperty)

      'Add HelpText
      oProperty = New Core.StringValuePropertyInfo
      ' HelpText does not set IsRequired, so it may be left empty. It allows up to 2000
      ' characters.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "HelpText"
        .ColumnName = "HELP_TEXT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Help Text"
        .Description = "This value property displays the help text."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "COMMENTS_LONG"
      End With

      oSchema.Add(oProperty)

      'Add JobPriority
      oProperty = New Core.IntegerValuePropertyInfo
      ' JobPriority is a required integer. Its bounds are -999 and 999, so 999 is accepted and
      ' 1000 falls outside them.
      With CType(oProperty, Core.IntegerValuePropertyInfo)
        .Name = "JobPriority"
        .ColumnName = "JOB_PRIORITY"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Job Priority"
        .Description = "This value property displays the job priority."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "numeric"
      End With

      oSchema.Add(oProperty)

      'Add LinkActiveFlag
      oProperty = New Core.BooleanValuePropertyInfo
      ' The Boolean flags from here to DefaultFlag all use TypeRef YES_NO and none of them sets
      ' IsRequired.
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        .Name = "LinkActiveFlag"
        .ColumnName = "LINK_ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Link Active"
        .Description = "This value property allows for the setting of the Link Active flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "YES_NO"
      End With

      oSchema.Add(oProperty)

      'Add AllowNextJobFlag
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        .Name = "AllowNextJobFlag"
        ' The column name is longer than the property name, so SQL written against this table must
        ' use ON_FAILURE_ALLOW_NEXT_JOB_FLAG.
        .ColumnName = "ON_FAILURE_ALLOW_NEXT_JOB_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "On Failure Allow Next Job"
        .Description = "This value property allows for the setting of the ON FAILURE ALLOW NEXT JOBFLAG."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "YES_NO"
      End With

      oSchema.Add(oProperty)

      'Add PublicFlag
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        .Name = "PublicFlag"
        .ColumnName = "PUBLIC_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Public"
        .Description = "This value property allows for the setting of the Public flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "YES_NO"
      End With

      oSchema.Add(oProperty)

      'Add PurgeJobFlag
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        .Name = "PurgeJobFlag"
        .ColumnName = "PURGE_JOB_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Purge Job"
        .Description = "This value property allows for the setting of the Purge Job flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "YES_NO"
      End With

      oSchema.Add(oProperty)

      'Add DefaultFlag
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        .Name = "DefaultFlag"
        .ColumnName = "DEFAULT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Default"
        .Description = "This value property allows for the setting of the Default flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "YES_NO"
      End With

      oSchema.Add(oProperty)

      'Add AddedBy
      oProperty = New Core.StringValuePropertyInfo
      ' AddedBy is required and uppercased, with up to 20 characters. ChangedBy below has the same
      ' rules except that it is not required.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "USER_ID"
      End With

      oSchema.Add(oProperty)

      'Add AddedOn
      oProperty = New Core.DateValuePropertyInfo
      ' AddedOn and ChangedOn use DateTime with TypeRef datetime and no limits. AddedOn is not
      ' marked required, although AddedBy is.
      With CType(oProperty, Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "datetime"
      End With

      oSchema.Add(oProperty)

      'Add ChangedBy
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "USER_ID"
      End With

      oSchema.Add(oProperty)

      'Add ChangedOn
      oProperty = New Core.DateValuePropertyInfo
      With CType(oProperty, Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "datetime"
      End With

      oSchema.Add(oProperty)

      'Add ConcurrencyId
      oProperty = New Core.LongValuePropertyInfo
      ' ConcurrencyId uses Long because its upper bound of 999999999999 (twelve nines) is far
      ' above the Integer limit of 2147483647.
      With CType(oProperty, Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' The lower bound of 0 means negative values fall outside the allowed range.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "CONCURRENCY_ID"
      End With

      oSchema.Add(oProperty)

      'Add SetupCode
      oProperty = New Core.StringValuePropertyInfo
      ' SetupCode is the fourth and last key part. It is uppercased and read-only on update.
      ' Unlike the other key strings, no MaxLength is set for it.
      With CType(oProperty, Core.StringValuePropertyInfo)
        .Name = "SetupCode"
        .ColumnName = "SETUP_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Setup Code"
        .Description = "This value property displays the setup code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
        .TypeRef = "CODE_CODE"
      End With

      oSchema.Add(oProperty)

      'Add ParentSetupCode
      oProperty = New Core.CodePropertyInfo
      ' ParentSetupCode is a code property, not a plain value. Its .Type is a code list class and
      ' PropertyType is Type, so its values come from Core.ParentSetupCodeList.
      With CType(oProperty, Core.CodePropertyInfo)
        .Name = "ParentSetupCode"
        .ColumnName = "PARENT_SETUP_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Type
        .Type = GetType(Core.ParentSetupCodeList)
        .Caption = "Parent Setup Code"
        .Description = "Parent Setup Code"
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable

        ' These parameters pair property names with column names for the code lookup. They draw on
        ' this record's Application, ParentApplication and SetupCode values.
        .Parameters.Add(New Core.CodeParameter("Application", "APPLICATION", True))
        .Parameters.Add(New Core.CodeParameter("ParentApplication", "PARENT_APPLICATION", True))
        ' The column name is written Setup_Code here, while the SetupCode property maps to
        ' SETUP_CODE.
        .Parameters.Add(New Core.CodeParameter("SetupCode", "Setup_Code", True))
      End With

      oSchema.Add(oProperty)

      'Add JobQueue
      oProperty = New Core.CodePropertyInfo
      ' JobQueue is a code property backed by Core.ReportingJobQueueList. It adds no lookup
      ' parameters.
      With CType(oProperty, Core.CodePropertyInfo)
        .Name = "JobQueue"
        .ColumnName = "JOB_QUEUE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Type
        .Type = GetType(Core.ReportingJobQueueList)
        .Caption = "Job Queue"
        .Description = "Job Queue"
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add Printer
      oProperty = New Core.CodePropertyInfo
      With CType(oProperty, Core.CodePropertyInfo)
        ' The comment above says Printer, but the property name clients must use is PrinterName.
        ' Its values come from Core.ReportingJobPrinters.
        .Name = "PrinterName"
        .ColumnName = "PRINTER_NAME"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Type
        .Type = GetType(Core.ReportingJobPrinters)
        .Caption = "Printer"
        .Description = "Printer"
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add Parent Application
      oProperty = New Core.CodePropertyInfo
      With CType(oProperty, Core.CodePropertyInfo)
        ' ParentApplication is a code property backed by Core.ReportingApplicationList. The
        ' ParentSetupCode lookup above passes its value.
        .Name = "ParentApplication"
        .ColumnName = "PARENT_APPLICATION"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Type
        .Type = GetType(Core.ReportingApplicationList)
        .Caption = "Parent Application"
        .Description = "Parent Application"
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add jobs
      oProperty = New Core.ListPropertyInfo
      ' Jobs is a child collection of IReportingJobs. It is linked through the same four fields
      ' that form this record's key, and each pair propagates its value to the children, so jobs
      ' take on the parent's key values.
      With CType(oProperty, Core.ListPropertyInfo)
        .Name = "Jobs"
        .Type = GetType(API.ReportingInfo.IReportingJobs)
        .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = ""
        .Description = "This list property displays the reporting jobs."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobs)
        .Relationship.MinOccurs = 0
        ' MinOccurs and MaxOccurs are both 0 here and in the other three aggregation collections.
        ' ApplicationInfo at the end is the only one that sets MaxOccurs to 1.
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        ' Aggregation is the relationship type for Jobs, Files, Parameters and ScheduleSetupList.
        ' ApplicationInfo uses Association instead.
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add files
      oProperty = New Core.ListPropertyInfo
      ' Files follows the Jobs pattern exactly, with IReportingUserFiles as both the property type
      ' and the target collection.
      With CType(oProperty, Core.ListPropertyInfo)
        .Name = "Files"
        .Type = GetType(API.ReportingInfo.IReportingUserFiles)
        .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = ""
        .Description = "This list property displays the files."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingUserFiles)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add parameters
      oProperty = New Core.ListPropertyInfo
      ' Parameters follows the Jobs pattern with IReportingUserParameters.
      With CType(oProperty, Core.ListPropertyInfo)
        .Name = "Parameters"
        .Type = GetType(API.ReportingInfo.IReportingUserParameters)
        .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = ""
        .Description = "This list property displays the different parameters."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingUserParameters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add scheduleSetupList
      oProperty = New Core.ListPropertyInfo
      ' ScheduleSetupList follows the Jobs pattern with IReportingScheduleSetupList, again linked
      ' by all four key fields with propagation to children.
      With CType(oProperty, Core.ListPropertyInfo)
        .Name = "ScheduleSetupList"
        .Type = GetType(API.ReportingInfo.IReportingScheduleSetupList)
        .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = ""
        .Description = "This list property displays the schedule setup list."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingScheduleSetupList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.Add(New Core.RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      'Add applicationInfo
      oProperty = New Core.ListPropertyInfo
      With CType(oProperty, Core.ListPropertyInfo)
        ' ApplicationInfo differs from the collections above in several ways. Its .Type is the
        ' single-item IReportingApplication, while the relationship targets the
        ' IReportingApplications collection. It links only on Application, with
        ' ValuePropogationFlags.None. It is an Association with at most one match.
        .Name = "ApplicationInfo"
        .Type = GetType(API.ReportingInfo.IReportingApplication)
        .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = ""
        .Description = "This list property displays information about the application."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.ReadableWritable
      End With

      oSchema.Add(oProperty)

      ' Nothing in the schema takes effect until it is added here. A property left out of oSchema
      ' before this call is not part of the list's schema.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type resolved from
    ''' IReportingUserSetup. The method is Shared, so it can be called without a list instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim oMethod As System.Reflection.MethodInfo
      Dim oType As System.Type = [Global].App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingUserSetup))
      ' Looks for a public static method named PropertyDescriptors. FlattenHierarchy lets the
      ' search also find one declared static on a base class of the item type.
      oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If oMethod Is Nothing Then
        ' If the item type has no such method, falls back to the standard TypeDescriptor view of
        ' its properties.
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      End If
      ' Invokes the method with no instance, because it is static, and no arguments, then casts
      ' the result to the descriptor collection.
      Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

  End Class

End Namespace

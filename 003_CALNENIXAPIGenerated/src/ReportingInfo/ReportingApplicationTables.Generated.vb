' Defines the typed collection of reporting application table records and describes how each item
' maps to columns of the TRS_APPL_TABLE table. InitializeClass resolves the list and item
' interfaces to concrete API types through App. InitializeSchema then builds one Schema of
' property infos keyed on Application and TableName and adds it to Schemas. Fill narrows loading
' to one application and table name before delegating to the base Fill. The Item, Add, AddNew,
' CreateNew and Remove members wrap base collection calls with casts to
' IReportingApplicationTable.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations

Namespace ReportingInfo

  <Serializable()> _
  <Bindable(True)> _
  <ListBindable(True)> _
  <Description("A collection of Reporting Application Tables objects")> _
  Public Class ReportingApplicationTables
    Inherits BusinessObjectCollection
    Implements IReportingApplicationTables

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructors forward to BusinessObjectCollection unchanged; this one scopes by OrgId and
    ''' OrgUnitId, and the next one takes a name and a parent object.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name already set is kept; only an empty name gets the class name as default.
      If Me.Name.Length = 0 Then Me.Name = "ReportingApplicationTables"
      Me.CALNENIXNamespace = NamespaceEnum.ReportingInfo
      ' InitializeSchema reads _ListInterface.FullName, so the interface must be assigned here
      ' before the schema is built; the resolved item type lets the typed members cast base
      ' results.
      _ListInterface = GetType(IReportingApplicationTables)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IReportingApplicationTable)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Provides indexed access to the items contained within the collection.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IReportingApplicationTable
      Get
        ' Out-of-range indexes return Nothing instead of raising; with three items, index 3 or -1
        ' yields Nothing, while 0 to 2 return the cast item.
        If nIndex >= 0 And nIndex < Items.Count Then
          Item = DirectCast(MyBase.Item(nIndex), IReportingApplicationTable)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(Application As String, TableName As String) Implements IReportingApplicationTables.Fill
      ' Reset runs first so that criteria from earlier filtering do not combine with the new
      ' application and table name before the parameterless Fill runs.
      Me.Filter.Reset()
      Me.Filter.Add("Application", Application)
      Me.Filter.Add("TableName", TableName)
      Fill()
    End Sub

    ''' <summary>
    ''' Adds the supplied item to the collection.  
    ''' </summary>
    ''' <param name="Item">The Item.</param>
    Public Shadows Function Add(ByVal Item As IReportingApplicationTable) As Integer Implements IReportingApplicationTables.Add
      MyBase.Add(Item)
      ' Returns Count - 1 after the base Add, which is the new item's position when it is
      ' appended; adding to a collection of 4 gives Count 5 and returns 4.
      Add = Me.Count - 1
    End Function

    Public Shadows Function AddNew() As IReportingApplicationTable Implements IReportingApplicationTables.AddNew
      Return DirectCast(MyBase.AddNew(), IReportingApplicationTable)
    End Function

    Public Shadows Function CreateNew() As IReportingApplicationTable Implements IReportingApplicationTables.CreateNew
      ' Unlike AddNew, which only casts the base result, CreateNew sets IsNewObjectFlag to True
      ' itself.
      CreateNew = DirectCast(BaseCreateNew(), IReportingApplicationTable)
      CreateNew.IsNewObjectFlag = True
    End Function

    Public Shadows Sub Remove(ByVal Item As IReportingApplicationTable) Implements IReportingApplicationTables.Remove
      MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema
      ' A fresh Schema is built on each call, and each property info gives a column's type,
      ' caption and limits.
      schema = New Schema()
      schema.Name = Me._ListInterface.FullName
      schema.ItemCaption = "Reporting Application Tables"
      schema.TableName = "TRS_APPL_TABLE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim applicationInfo As New StringValuePropertyInfo
      With applicationInfo
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Application"
        .Description = "Application"
        .IsValueType = True
        .IsRequired = True
        ' Application and TableName are key positions 1 and 2 and are both read-only on update, so
        ' a row's key values stay fixed once the row exists.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 120
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      DirectCast(schema, IPropertyInfoList).Add(applicationInfo)

      Dim tableNameInfo As New StringValuePropertyInfo
      With tableNameInfo
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Table Name"
        .Description = "Table Name"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      DirectCast(schema, IPropertyInfoList).Add(tableNameInfo)

      Dim seqNumberInfo As New LongValuePropertyInfo
      With seqNumberInfo
        .Name = "SeqNumber"
        .ColumnName = "SEQ_NO"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Seq Number"
        .Description = "Seq Number"
        .IsValueType = True
        .IsRequired = True
        ' SeqNumber defaults to 0 and accepts values from -9999999999 to 9999999999, a range
        ' beyond Integer that fits the Long type used here.
        .DefaultValue = 0
        .MinValue = -9999999999
        .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "int"
      End With
      DirectCast(schema, IPropertyInfoList).Add(seqNumberInfo)

      Dim addedByInfo As New StringValuePropertyInfo
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        ' AddedBy defaults to ADMIN and, like ChangedBy, carries the UpperCase capitalization rule
        ' with a 20-character limit.
        .DefaultValue = "ADMIN"
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      DirectCast(schema, IPropertyInfoList).Add(addedByInfo)

      Dim addedOnInfo As New DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Date.Today.Date is evaluated when the schema is built, so the default is the date of
        ' that call, not of a later save.
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      DirectCast(schema, IPropertyInfoList).Add(addedOnInfo)

      Dim changedByInfo As New StringValuePropertyInfo
      With changedByInfo
        ' Unlike their Added counterparts, ChangedBy and ChangedOn are not marked required and
        ' have no default.
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      DirectCast(schema, IPropertyInfoList).Add(changedByInfo)

      Dim changedOnInfo As New DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      DirectCast(schema, IPropertyInfoList).Add(changedOnInfo)

      Dim concurrencyIdInfo As New LongValuePropertyInfo
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      DirectCast(schema, IPropertyInfoList).Add(concurrencyIdInfo)

      Dim jobIdColumnInfo As New StringValuePropertyInfo
      With jobIdColumnInfo
        .Name = "ReportingJobIdColumnName"
        .ColumnName = "TRS_JOB_ID_COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataElement
        .Caption = "Reporting Job Id Column Name"
        .Description = "Reporting Job Id Column Name"
        .IsValueType = True
        .IsRequired = True
        ' The job id column name is stored as data, defaulting to TRS_JOB_ID, with at most 128
        ' characters.
        .DefaultValue = "TRS_JOB_ID"
        .MaxLength = 128
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      DirectCast(schema, IPropertyInfoList).Add(jobIdColumnInfo)

      Dim subsystemInfo As New CodePropertyInfo
      With subsystemInfo
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeReference
        .Type = GetType(AppSubsystem)
        .Caption = "Subsystem"
        .Description = "This is used for subsystem"
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        ' Subsystem is a required code reference to AppSubsystem, and an Active_Flag parameter
        ' with value Y is attached to its code lookup.
        .Parameters.Add(New CodeParameter("Active_Flag", "Y", False))
      End With
      DirectCast(schema, IPropertyInfoList).Add(subsystemInfo)

      ' The schema is registered only after all ten property infos are in it.
      Me.Schemas.Add(schema)

    End Sub

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim type As System.Type = App.GetAPITypeForInterface(GetType(IReportingApplicationTable))
      ' FlattenHierarchy lets this find a public static PropertyDescriptors declared on the item
      ' type or on a base type, so an item class that defines its own sorted list supplies the
      ' descriptors.
      Dim pMethod As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)
      If pMethod Is Nothing Then
        ' Without such a method, the fallback returns TypeDescriptor.GetProperties of the item
        ' type, with no Bindable filter or sort order applied here.
        Return TypeDescriptor.GetProperties(type)
      Else
        ' Invoke gets Nothing as both target and arguments because the method found is shared and
        ' called without parameters.
        Return DirectCast(pMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace

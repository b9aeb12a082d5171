' Provides a typed collection of AR interface map detail records on top of
' BusinessObjectCollection, with the schema that maps each item property to a column of
' FAR_INTERFACE_MAP_DETAIL. InitializeClass sets the collection name and namespace and resolves
' the concrete list and item types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema then builds one Schema holding the value, code and list property descriptions
' and registers it in Schemas. It reads _ListInterface, so InitializeClass must already have run
' when it is called. The Fill overload loads records by their full five-part key, and the Item,
' Add, AddNew, CreateNew and Remove members wrap base members and cast to the item interface.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace AccountingInfo

  ''' <summary>
  ''' A collection of ARInterfaceMapDetail objects.
  ''' </summary>
  <Serializable(), Bindable(True), ListBindable(True), _
  Description("A collection of ARInterfaceMapDetail objects.")> _
  Public Class ARInterfaceMapDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AccountingInfo.IARInterfaceMapDetails

#Region "Framework"

#Region "Constructors and Object Factory"

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new ARInterfaceMapDetails object.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Forwards the organization and org unit identifiers to the base constructor unchanged.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new ARInterfaceMapDetails object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' Forwards a name and owning business object to the base, so the collection can be created
      ' as a named child of another object.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new ARInterfaceMapDetails object.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Deserialization constructor required by the Serializable attribute; it passes the stored
      ' SerializationInfo to the base so the base can rebuild its state.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes this class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ''' Set the name
      If Name.Length = 0 Then
        ' The default name is applied only when Name is empty, so a name that is already set is
        ' kept.
        Name = "ARInterfaceMapDetails"
      End If

      ''' Set namespace
      CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo

      ''' Set the List Interface
      _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
      ' The concrete list type is looked up from the interface rather than referenced directly, so
      ' the implementing class is whatever App maps to IARInterfaceMapDetails.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      ''' Set the Item Interface
      _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapDetail)

      ''' Set the Item Type
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing; with three
    ''' items, indexes 0 to 2 return items while -1 or 3 return Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) _
                 As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail Implements CALNENIX.API.AccountingInfo.IARInterfaceMapDetails.Item
      Get
        ''' Get the Item
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          ' DirectCast needs the stored object to implement IARInterfaceMapDetail, otherwise an
          ' InvalidCastException is raised.
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARInterfaceMapDetail)
        End If
        Return Nothing
      End Get
    End Property

#Region "Overloaded Fill Methods for Current Type"

    ''' <summary>
    ''' Loads records matching all five values, which together are key positions 1 to 5 defined in
    ''' InitializeSchema. The parameter order differs from the key order, so callers must pass
    ''' SetupCode and RecordTypeCode before DataFieldName.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SetupCode As String, ByVal RecordTypeCode As String, ByVal DataFieldName As String)
      ' Clears any criteria left from an earlier fill; without this the new criteria would be
      ' added to the old ones.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      ' Filter names must match property names registered in the schema, such as DataFieldName,
      ' not column names like DATA_FIELD_NAME.
      Filter.Add("DataFieldName", DataFieldName)
      Filter.Add("SetupCode", SetupCode)
      Filter.Add("RecordTypeCode", RecordTypeCode)

      ' The parameterless Fill of the base runs the query using the criteria just placed in
      ' Filter.
      Fill()
    End Sub

#End Region

#Region "Add Methods"

    ''' <summary>
    ''' Returns the new item's index as Count - 1 after the base Add; adding to a collection of four
    ''' items returns 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail) As Integer
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

#End Region

#Region "AddNew Methods"

    ''' <summary>
    ''' Shadows the base AddNew so callers get the item interface instead of the base type, with no
    ''' other change in behavior.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
      Return DirectCast(MyBase.AddNew, CALNENIX.API.AccountingInfo.IARInterfaceMapDetail)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it as new through IsNewObjectFlag before
    ''' returning it typed as the item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
      Dim oItem As IBusinessObject = BaseCreateNew()
      oItem.IsNewObjectFlag = True
      Return CType(oItem, CALNENIX.API.AccountingInfo.IARInterfaceMapDetail)
    End Function

#End Region

#Region "Remove Methods"

    ''' <summary>
    ''' Typed overload that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail)
      MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region "Schema Initialization"

    ''' <summary>
    ''' Initializes the schema for this class.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' The schema is built in one place: one Schema object is filled with property descriptions
      ' and added to Schemas at the end.
      Dim oSchema As ISchema

      ' Each descriptor variable is reused for several properties, and a fresh instance is created
      ' before every With block so infos already added to the schema are not overwritten.
      Dim StringValuePI As StringValuePropertyInfo
      Dim LongValuePI As LongValuePropertyInfo
      Dim DatePI As DateValuePropertyInfo
      Dim CodePI As CodePropertyInfo
      Dim BooleanValuePI As BooleanValuePropertyInfo
      Dim ListPI As ListPropertyInfo

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ''' 
      ''' Object Information
      '''
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      oSchema = New Schema()

      ''' Set the object name
      oSchema.Name = _ListInterface.FullName
      ' Schema.Name comes from the list interface's full name, which InitializeClass sets; if
      ' InitializeClass has not run, _ListInterface is Nothing and this line fails.
      oSchema.ItemCaption = "AR Interface Map Detail"

      ''' Initialize the TableName
      oSchema.TableName = "FAR_INTERFACE_MAP_DETAIL"

      ''' Initialize the ownership type
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ''' 
      ''' Values
      '''
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      StringValuePI = New StringValuePropertyInfo()
      ' OrganizationId is key position 1, required, limited to 8 characters and held in upper
      ' case.
      With StringValuePI
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 8

        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "ORG"

      End With
      oSchema.Add(StringValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' OrganizationUnitId is key position 2, with the same 8-character upper-case rules as
        ' OrganizationId.
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 8

        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "ORG"

      End With
      oSchema.Add(StringValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' DataFieldName is key position 5 and read-only on update, so it can be set when a record
        ' is created but not changed afterwards.
        .Name = "DataFieldName"
        .ColumnName = "DATA_FIELD_NAME"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Data Field Name"
        .Description = "This value property displays the data field name."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 5
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 30

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "TABLE_VIEW_NAME"

      End With
      oSchema.Add(StringValuePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        ' FieldOrder is required and must be between 0 and 999999999999999999; that upper bound
        ' fits within a Long, whose maximum is about 9.22E18.
        .Name = "FieldOrder"
        .ColumnName = "FIELD_ORDER"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Field Order"
        .Description = "This value property displays the field order."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "SORT_ORDER"

      End With
      oSchema.Add(LongValuePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        ' FixedStartPosition and FixedEndPosition are optional and accept 0 up to the same
        ' 18-digit maximum.
        .Name = "FixedStartPosition"
        .ColumnName = "FIXED_START_POSITION"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fixed Start Position"
        .Description = "This value property displays the fixed start position."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "FIELD_POSITION"

      End With
      oSchema.Add(LongValuePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        .Name = "FixedEndPosition"
        .ColumnName = "FIXED_END_POSITION"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fixed End Position"
        .Description = "This value property displays the fixed end position."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "FIELD_POSITION"

      End With
      oSchema.Add(LongValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' DbColumnName allows 32 characters, while DataFieldName allows 30.
        .Name = "DbColumnName"
        .ColumnName = "DB_COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Database Column Name"
        .Description = "This value property displays the Db column name."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 32

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "TABLE_VIEW_NAME"

      End With
      oSchema.Add(StringValuePI)


      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        ' GroupingOrder is the only Long property here with a negative lower bound, so values from
        ' -999999999999999999 to 999999999999999999 are valid.
        .Name = "GroupingOrder"
        .ColumnName = "GROUPING_ORDER"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Grouping Order"
        .Description = "This value property displays the grouping order."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = -999999999999999999
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "SORT_ORDER"

      End With
      oSchema.Add(LongValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' FixedValue is an optional string of up to 30 characters, with no capitalization rule, so
        ' its case is kept as entered.
        .Name = "FixedValue"
        .ColumnName = "FIXED_VALUE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fixed Value"
        .Description = "This value property displays the fixed value."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 30

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "varchar"

      End With
      oSchema.Add(StringValuePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        ' DbColumnStartPosition and DbColumnLength are optional non-negative Longs.
        .Name = "DbColumnStartPosition"
        .ColumnName = "DB_COLUMN_START_POSITION"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Column Start Position"
        .Description = "This value property displays the Db column's start position."
        .IsValueType = True

        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "FIELD_POSITION"

      End With
      oSchema.Add(LongValuePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        .Name = "DbColumnLength"
        .ColumnName = "DB_COLUMN_LENGTH"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Column Length"
        .Description = "This value property displays the Db column's length."
        .IsValueType = True

        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "FIELD_POSITION"

      End With
      oSchema.Add(LongValuePI)

      BooleanValuePI = New BooleanValuePropertyInfo()
      With BooleanValuePI
        ' AddDelimiterFlag defaults to False when no value is given; its caption describes
        ' appending the next field to this one.
        .Name = "AddDelimiterFlag"
        .ColumnName = "ADD_DELIMITER_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Append Next Field to This Field"
        .Description = "The value property allows for the setting of the Add Delimiter flag."
        .IsValueType = True

        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .DefaultValue = False

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "YES_NO"

      End With
      oSchema.Add(BooleanValuePI)

      DatePI = New DateValuePropertyInfo()
      With DatePI
        ' The four audit properties AddedOn, AddedBy, ChangedBy and ChangedOn load at
        ' SecondaryPriority, while every other column uses StandardPriority.
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.SecondaryPriority

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "datetime"

      End With
      oSchema.Add(DatePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' AddedBy and ChangedBy hold up to 20 characters and are stored in upper case.
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.SecondaryPriority
        .MaxLength = 20

        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "USER_ID"

      End With
      oSchema.Add(StringValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.SecondaryPriority
        .MaxLength = 20

        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "USER_ID"

      End With
      oSchema.Add(StringValuePI)

      DatePI = New DateValuePropertyInfo()
      With DatePI
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.SecondaryPriority

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "datetime"

      End With
      oSchema.Add(DatePI)

      LongValuePI = New LongValuePropertyInfo()
      With LongValuePI
        ' ConcurrencyId has a lower ceiling of 999999999999, twelve digits, than the other Long
        ' properties.
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True

        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority

        .MinValue = 0
        .MaxValue = 999999999999

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "CONCURRENCY_ID"

      End With
      oSchema.Add(LongValuePI)

      BooleanValuePI = New BooleanValuePropertyInfo()
      With BooleanValuePI
        ' AllCharactersFlag defaults to True, unlike AddDelimiterFlag.
        .Name = "AllCharactersFlag"
        .ColumnName = "ALL_CHARACTERS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "All Characters"
        .Description = "This value property allows for the setting of the All Characters flag."
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .DefaultValue = True

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "YES_NO"

      End With
      oSchema.Add(BooleanValuePI)

      StringValuePI = New StringValuePropertyInfo()
      With StringValuePI
        ' SetupCode is key position 3, required, read-only on update, up to 24 upper-case
        ' characters, and the only property marked for advanced search.
        .Name = "SetupCode"
        .ColumnName = "SETUP_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Setup"
        .Description = "This value property displays the setup code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .MaxLength = 24


        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "CODE_CODE"

        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(StringValuePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' Code properties use AppCode values; the Subsystem and Type parameters choose which code
        ' list supplies the valid values, here FAR text alignment codes.
        .Name = "FixedFormatAlignmentCode"
        .ColumnName = "FIXED_FORMAT_ALIGNMENT_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Fixed Format Alignment"
        .Description = "This code property displays the Fixed Format Alignment code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
        .Parameters.Add(New CodeParameter("Type", "TEXT_ALIGNMENT", False))

      End With
      oSchema.Add(CodePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' ParameterCode draws its values from the FAR PARAM_INTERFACE_MAP_TYPE code list.
        .Name = "ParameterCode"
        .ColumnName = "PARAMETER_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Parameter"
        .Description = "This code property displays the Parameter code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
        .Parameters.Add(New CodeParameter("Type", "PARAM_INTERFACE_MAP_TYPE", False))

      End With
      oSchema.Add(CodePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' DateFormatCode uses the APP subsystem, while the other code properties with a Subsystem
        ' parameter use FAR.
        .Name = "DateFormatCode"
        .ColumnName = "DATE_FORMAT_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Date Format"
        .Description = "This code property displays the Date Format code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
        .Parameters.Add(New CodeParameter("Type", "DATE_FORMAT", False))

      End With
      oSchema.Add(CodePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' NumericFormatCode draws its values from the FAR NUMERIC_FORMAT_TYPE code list.
        .Name = "NumericFormatCode"
        .ColumnName = "NUMERIC_FORMAT_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Numeric Format"
        .Description = "This code property displays the Numeric Format code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
        .Parameters.Add(New CodeParameter("Type", "NUMERIC_FORMAT_TYPE", False))

      End With
      oSchema.Add(CodePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' FieldTypeCode is required and read-only on update but has no key position, and it passes
        ' only a Type parameter, with no Subsystem.
        .Name = "FieldTypeCode"
        .ColumnName = "FIELD_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Field Type"
        .Description = "This code property displays the Field Type code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Type", "INTERFACE_FIELD_TYPE", False))

      End With
      oSchema.Add(CodePI)

      CodePI = New CodePropertyInfo()
      With CodePI
        ' RecordTypeCode is key position 4 and read-only on update, which completes the five-part
        ' key used by the Fill overload.
        .Name = "RecordTypeCode"
        .ColumnName = "RECORD_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Record Type Code"
        .Description = "This code property displays the Record Type code."
        .KeyPosition = 4
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.StandardPriority
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.Public

        .Parameters.Add(New CodeParameter("Type", "RECORD_TYPE_CODE", False))

      End With
      oSchema.Add(CodePI)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ''' 
      ''' Lists
      '''
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      ListPI = New ListPropertyInfo()
      ' Master links each detail to at most one IARInterfaceMapMaster (MinOccurs 0, MaxOccurs 1)
      ' as a parent-child relationship.
      With ListPI
        .Name = "Master"
        .Type = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMaster)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
        .Caption = "Master"
        .Description = "This list property displays the interface map masters."
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1

        ' The link matches only the first three key parts (organization, org unit and setup code),
        ' so every detail sharing those values resolves to the same master regardless of
        ' RecordTypeCode or DataFieldName.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueisSet))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueisSet))
        .Relationship.Add(New RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.ValueisSet))

        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild

        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(ListPI)

      ' The schema is registered only after every property has been added.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared method that gives the property descriptors of the concrete item type without needing
    ''' an instance, so binding code can learn the columns of an empty list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapDetail))
      Dim mi As System.Reflection.MethodInfo

      ' FlattenHierarchy makes an inherited public static PropertyDescriptors method count as
      ' well; if the type has more than one overload with that name, GetMethod raises
      ' AmbiguousMatchException.
      mi = APIType.GetMethod("PropertyDescriptors", _
                             System.Reflection.BindingFlags.Static Or _
                             System.Reflection.BindingFlags.Public Or _
                             System.Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type has no such method, the descriptors come from TypeDescriptor based on
      ' the type's public properties.
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
      Else
        ' The static method is invoked with no target and no arguments, and its result must be a
        ' PropertyDescriptorCollection or the CType conversion fails.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

#End Region

#End Region

#Region "IARInterfaceMapDetails Interface"

#End Region

  End Class

End Namespace

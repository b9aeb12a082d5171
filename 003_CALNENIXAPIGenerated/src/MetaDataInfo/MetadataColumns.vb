' Provides a typed collection of metadata column records stored in the META_COLUMN table, built on
' the BusinessObjectCollection base. InitializeClass names the collection and looks up the
' concrete list and item types registered for the IMetadataColumns and IMetadataColumn interfaces
' through Global.App. InitializeSchema then describes every column record property: its database
' column, key position, limits and casing. Fill puts the three key values into the shared Filter
' and hands the load to the base Fill. The Item, Add, AddNew, CreateNew and Remove members cast
' base results to IMetadataColumn so callers see only the interface.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
<System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of MetadataColumn objects.")> _
Public Class MetadataColumns
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.MetaDataInfo.IMetadataColumns

#Region "Object Model"

	''' <summary>
	''' Each of the four constructors only passes its arguments to the matching
	''' BusinessObjectCollection constructor. This class declares no fields of its own, so all
	''' instance state lives in the base.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Serialization constructor that goes with the Serializable attribute, letting the base
	''' collection rebuild itself from the serialized data.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Protected Overrides Sub InitializeClass()

		' Keeps any name already set, for example one passed to the (Name, ParentObject)
		' constructor, and falls back to "MetadataColumns" only when the name is empty.
		If Me.Name.Length = 0 Then
			Me.Name = "MetadataColumns"
		End If
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MetaDataInfo

		' Only the interfaces are fixed here. The concrete list and item types are whatever
		' Global.App maps them to at runtime, and InitializeSchema later reads
		' _ListInterface.FullName, so these fields must be set before the schema is built.
		Me._ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataColumns)
		Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataColumn)
		Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub

#Region "Item Indexer"

	''' <summary>
	''' Indexes outside the list give Nothing rather than an exception. With three items, indexes 0
	''' to 2 return items, while -1 or 3 return Nothing, so callers must check for Nothing.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataColumn Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.Item
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataColumn)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

	''' <summary>
	''' Shadows the base parameterless Fill. Filter.Reset runs first so conditions from an earlier
	''' call do not pile up with the new ones. The three filter names are the schema's key
	''' properties, TableName, ColumnName and SubmittedFlag (key positions 1, 2 and 3). CStr turns
	''' the flag into "True" or "False" before it goes into the filter.
	''' </summary>
	Public Overridable Shadows Sub Fill(ByVal TableName As String, ByVal ColumnName As String, ByVal SubmittedFlag As Boolean) Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.Fill

		Me.Filter.Reset()
		Me.Filter.Add("TableName", TableName)
		Me.Filter.Add("ColumnName", ColumnName)
		Me.Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
		MyBase.Fill()
	End Sub

#End Region

#Region "Methods"

	''' <summary>
	''' Returns Count - 1 as the new item's index, which matches the item only if the base Add
	''' appends it at the end. After adding to a list of 4, the result is 4.
	''' </summary>
	Public Shadows Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataColumn) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.Add
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	Public Shadows Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataColumn Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.MetaDataInfo.IMetadataColumn)
	End Function

	''' <summary>
	''' Unlike AddNew, which returns the base result unchanged, this gets its object from
	''' BaseCreateNew and sets IsNewObjectFlag to True before casting it to IMetadataColumn.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataColumn Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.CreateNew
		Dim o As IBusinessObject = BaseCreateNew()
		o.IsNewObjectFlag = True
		Return CType(o, CALNENIX.API.MetaDataInfo.IMetadataColumn)
	End Function

	Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataColumn) Implements CALNENIX.API.MetaDataInfo.IMetadataColumns.Remove
		MyBase.Remove(Item)
	End Sub


#End Region

#Region "Schema"

	''' <summary>
	''' Builds the single schema for this collection and registers it in Schemas. Each property info
	''' maps a property name to a META_COLUMN column and carries its validation limits. Schema.Name
	''' comes from _ListInterface, so this depends on InitializeClass having run first.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		Dim Schema As ISchema = New Schema
		Schema.Name = Me._ListInterface.FullName
		Schema.ItemCaption = "Metadata Column"
		Schema.TableName = "META_COLUMN"
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim NewProperty As StringValuePropertyInfo

		' Setup Table Name Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "TableName"
			.ColumnName = "TABLE_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Table Name"
			.Description = "This value property displays the table name."

			.IsValueType = True
			.IsRequired = True
            ' TableName is the first of three key positions. It is followed by ColumnName at 2 and
            ' SubmittedFlag at 3, the same trio that Fill filters on.
            .KeyPosition = 1
			.MaxLength = 30
			' Table names are limited to 30 characters and stored in uppercase.
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "TABLE_VIEW_NAME"
		End With
		Schema.Add(NewProperty)

		' Setup Column Name Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "ColumnName"
			.ColumnName = "COLUMN_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Column Name"
			.Description = "This value property displays the column name."

			.IsValueType = True
			.IsRequired = True
            .KeyPosition = 2
			.MaxLength = 30
			' Column names follow the same rules as TableName: required, at most 30 characters,
			' uppercase, key position 2.
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "TABLE_VIEW_NAME"
		End With
		Schema.Add(NewProperty)

		' Setup Column Caption name Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "ColumnCaption"
			.ColumnName = "COLUMN_CAPTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Column Caption"
			.Description = "This value property displays the column's caption."

			.IsValueType = True
			.IsRequired = True
			.MaxLength = 30
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "COLUMN_CAPTION"
		End With
		Schema.Add(NewProperty)

		' Setup System Flag Property
		Dim NewBooleanProperty As BooleanValuePropertyInfo
		NewBooleanProperty = New BooleanValuePropertyInfo
        With NewBooleanProperty
			.Name = "SystemFlag"
			.ColumnName = "SYSTEM_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "System Level"
			.Description = "This value property allows for the setting of the System Level flag."
			.IsValueType = True
			.DefaultValue = False
			' SystemFlag uses ImplicitGet, while most other properties here use GetAndSet.
			' SubmittedFlag is the one other ImplicitGet property.
			.AccessModifier = AccessModifiers.ImplicitGet
			.TypeRef = "YES_NO"
		End With
		Schema.Add(NewBooleanProperty)

		' Setup Column Size name Property
		Dim newIntegerProp As IntegerValuePropertyInfo
		newIntegerProp = New IntegerValuePropertyInfo
        With newIntegerProp
			.Name = "ColumnSize"
			.ColumnName = "COLUMN_SIZE"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Column Size"
			.Description = "This value property displays the column size."

			.IsValueType = True
			' A new record gets a size of 12 by default. Valid sizes run from 0 to 8000.
			.DefaultValue = 12
			.MinValue = 0
			.MaxValue = 8000
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "numeric"
		End With
		Schema.Add(newIntegerProp)

		' Setup Column Precision name Property
		newIntegerProp = New IntegerValuePropertyInfo
        With newIntegerProp
			.Name = "ColumnPrecision"
			.ColumnName = "COLUMN_PRECISION"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Column Precision"
			.Description = "This value property displays the column precision."

			.IsValueType = True
			' Precision defaults to 0 and may run from 0 to 7999, one below the largest allowed
			' size.
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 7999
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "numeric"
		End With
		Schema.Add(newIntegerProp)

		' Setup Required Flag Property
		NewBooleanProperty = New BooleanValuePropertyInfo
        With NewBooleanProperty
			.Name = "RequiredFlag"
			.ColumnName = "REQUIRED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Required"
			.Description = "This value property allows for the setting of the Required flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "YES_NO"
		End With
		Schema.Add(NewBooleanProperty)

		' Setup List SQL Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "ListSql"
			.ColumnName = "LIST_SQL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "List SQL"
			.Description = "This value property displays the list SQL code."

			.IsValueType = True
			' ListSql allows up to 2000 characters, far more than the 30-character name fields.
			.MaxLength = 2000
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "SQLSTATEMENT"
		End With
		Schema.Add(NewProperty)

		' Setup Column Order name Property
		newIntegerProp = New IntegerValuePropertyInfo
        With newIntegerProp
			.Name = "DisplayOrder"
			.ColumnName = "DISPLAY_ORDER"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Display Order"
			.Description = "This value property displays the order."

			.IsValueType = True
			' DisplayOrder is marked Unique. Its range of -999 to 999 gives 1999 possible distinct
			' values.
			.Unique = True
            .MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "SORT_ORDER"
		End With
		Schema.Add(newIntegerProp)

		' Setup Added By Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Added by"
			.Description = "This value property displays the name of the person who created the record."

			.IsValueType = True
			' AddedBy is required and uppercased with at most 20 characters. ChangedBy below has
			' the same limits but is not required.
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "USER_ID"
		End With
		Schema.Add(NewProperty)

		' Setup Added On Property
		Dim NewDateProperty As DateValuePropertyInfo
		NewDateProperty = New DateValuePropertyInfo
        With NewDateProperty
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Added on"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "datetime"
		End With
		Schema.Add(NewDateProperty)

		' Setup Changed By Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."

			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "USER_ID"
		End With
		Schema.Add(NewProperty)

		' Setup Changed On Property
		NewDateProperty = New DateValuePropertyInfo
        With NewDateProperty
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "datetime"
		End With
		Schema.Add(NewDateProperty)

		' Setup Concurrency Id Property
		Dim NewLongProperty As LongValuePropertyInfo
		NewLongProperty = New LongValuePropertyInfo
        With NewLongProperty
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			' The upper bound is twelve nines. That is larger than Integer can hold, which is why
			' this property uses LongValuePropertyInfo and the Long type.
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(NewLongProperty)

		' Setup Submitted Flag Property
		NewBooleanProperty = New BooleanValuePropertyInfo
        With NewBooleanProperty
			.Name = "SubmittedFlag"
			.ColumnName = "SUBMITTED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Submitted"
			.Description = "This value property allows for the setting of the Submitted flag."
			.IsValueType = True
			' SubmittedFlag completes the key after TableName and ColumnName. It defaults to
			' False, and the Fill overload always supplies a value for it.
			.KeyPosition = 3
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ImplicitGet
			.TypeRef = "YES_NO"
		End With
		Schema.Add(NewBooleanProperty)

		' Setup Primary Key Flag Property
		NewBooleanProperty = New BooleanValuePropertyInfo
        With NewBooleanProperty
			.Name = "PkFlag"
			.ColumnName = "PK_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Attribute
			.Caption = "Primary Key"
			.Description = "This value property allows for the setting of the Primary Key flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "YES_NO"
		End With
		Schema.Add(NewBooleanProperty)

		' Setup API Name Property
		NewProperty = New StringValuePropertyInfo
        With NewProperty
			.Name = "ApiName"
			.ColumnName = "API_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Attribute

			.Caption = "API Name"
			.Description = "This value property displays the API's name."

			.IsValueType = True
			.MaxLength = 60
			.AccessModifier = AccessModifiers.GetAndSet
			.TypeRef = "API_OBJ_NAME"
		End With
		Schema.Add(NewProperty)

		' Setup Datatype Code
		Dim newCode As CodePropertyInfo = New CodePropertyInfo
        With newCode
			.Name = "DatatypeCode"
			.ColumnName = "DATATYPE_CODE"
			.IsValueType = True
			' Code properties use PropertyTypeEnum.Property rather than Attribute, and their Type
			' is a code type instead of a primitive. DatatypeCode takes its values from
			' DatabaseDataTypes.
			.PropertyType = PropertyTypeEnum.[Property]
			.Type = GetType(DatabaseDataTypes)
			.Caption = "Data Type"
			.Description = "Data Type"
			.IsRequired = True
			.AccessModifier = AccessModifiers.GetAndSet
		End With
		Schema.Add(newCode)

		' Setup Control Type Code
		newCode = New CodePropertyInfo
        With newCode
			.Name = "ControltypeCode"
			.ColumnName = "CONTROLTYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.[Property]
			' ControltypeCode is typed as AppCode and narrowed by the two parameters added below.
			.Type = GetType(AppCode)
			.Caption = "Control Type"
			.Description = "Control Type"
			.IsRequired = True
			.AccessModifier = AccessModifiers.GetAndSet
			' These two parameters restrict the AppCode entries to subsystem "META" and type
			' "CONTROLTYPE". Both are created with the third argument set to False.
			.Parameters.Add(New CodeParameter("Subsystem", "META", False))
			.Parameters.Add(New CodeParameter("Type", "CONTROLTYPE", False))
		End With
		Schema.Add(newCode)

		' Add the schema to the collection
		Me.Schemas.Add(Schema)
	End Sub

#End Region

#Region "Properties and Methods"

	''' <summary>
	''' A Shared method that needs no collection instance. It resolves the concrete item type
	''' through Global.App, then looks for a public static PropertyDescriptors method on that type;
	''' FlattenHierarchy lets an inherited one be found. If one is found, it is invoked with no
	''' instance and no arguments and its result is cast to PropertyDescriptorCollection.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim descriptorMethod As System.Reflection.MethodInfo
		Dim apiType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataColumn))
		descriptorMethod = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If descriptorMethod Is Nothing Then
			' If the item type has no such method, the descriptors come from
			' TypeDescriptor.GetProperties on the concrete type instead.
			Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
		End If
		Return CType(descriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End Function

#End Region

End Class
End Namespace

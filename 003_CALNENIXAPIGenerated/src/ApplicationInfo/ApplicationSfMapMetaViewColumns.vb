' Holds a typed list of business objects for the APP_SF_MAP_META_VIEW_COLUMN table, built on
' Core.BusinessObjectCollection. InitializeClass resolves the concrete list and item types from
' their interfaces through [Global].App. InitializeSchema describes every column, the three-part
' key and the parent link to ApplicationSfMapMetaViews. The typed Item, Add, AddNew, CreateNew and
' Remove members pass through to the base collection. The keyed Fill replaces the filter and then
' runs the base Fill. The shared PropertyDescriptors gives binding metadata for the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
#Region "MetaView Columns"


	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below; the binding attributes let
	''' UI data binding treat the collection as a list.
	''' </summary>
	<System.Serializable()> _
	<ComponentModel.ListBindable(True)> _
	<ComponentModel.Bindable(True)> _
	<Global.System.ComponentModel.Description("A collection of Application Sf Map Meta View Columns")> _
	Public Class ApplicationSfMapMetaViewColumns
		Inherits Core.BusinessObjectCollection
		Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns


#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organisation and organisation unit identifiers straight to the base
		''' collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' When this constructor supplies a non-empty Name, InitializeClass keeps it instead of the
		''' default name.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Lets the runtime rebuild the collection from serialized data; all of the restore work
		''' happens in the base constructor.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		''' <summary>
		''' Sets the name only when it is empty, so a caller-supplied name survives. Each interface
		''' field must be set before the lookup that reads it. InitializeSchema later reads
		''' _ListInterface.FullName, so it depends on this having run.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "ApplicationSfMapMetaViewColumns"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
			_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		<System.ComponentModel.Browsable(False)> _
		Public ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.Item
			Get
				' An out-of-range index gives Nothing instead of an exception. For example, with
				' three items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return Items(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

	#Region "Collection Load Methods"
		''' <summary>
		''' Reset clears any earlier criteria, so a second call replaces the filter rather than
		''' adding to it. The three filters match key positions 1 to 3, so at most one stored row
		''' should match. The parameterless base Fill then loads using this Filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal ModelName As String, ByVal ColumnName As String) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.Fill
			Filter.Reset()
			Filter.Add("Application", Application)
			Filter.Add("ModelName", ModelName)
			Filter.Add("ColumnName", ColumnName)
			Fill()
		End Sub

#End Region


#Region "Collection Maintenance"
		''' <summary>
		''' Returns Count - 1, which is the new item's index when the base adds it at the end. For
		''' example, with two items already present, adding a third returns 2.
		''' </summary>
		Public Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function
		''' <summary>
		''' Shadows hides the untyped base AddNew so that callers get the item interface; the work
		''' is all done by the base.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.AddNew
			Return MyBase.AddNew()
		End Function

		''' <summary>
		''' Gets a fresh item from the base and sets IsNewObjectFlag, so the item is treated as a
		''' new record rather than a loaded one.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.CreateNew
			Dim NewApplicationSfMapMetaView As Core.IBusinessObject = MyBase.BaseCreateNew
			NewApplicationSfMapMetaView.IsNewObjectFlag = True
			Return NewApplicationSfMapMetaView
		End Function

		Public Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns.Remove
			MyBase.Remove(Item)
		End Sub

#End Region


	#Region "Schema"

		''' <summary>
		''' Builds one schema, adds the property definitions in order, and registers it only at the
		''' end through Schemas.Add.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

		#Region "Schema Object Definition"
			Dim Schema As Core.ISchema = New Core.Schema
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = ""
			Schema.TableName = "APP_SF_MAP_META_VIEW_COLUMN"
			' CBool("False") evaluates to False, so searches do not use a primary search group.
			Schema.UsePrimarySearchGroup = CBool("False")
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Key part 1. IsRequired makes it mandatory, and IsReadOnly.OnUpdate stops it changing
			' once the row exists. It is capped at 120 characters.
			Dim APPLICATION As New StringValuePropertyInfo
			With APPLICATION
				.Name = "Application"
				.ColumnName = "APPLICATION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Application"
				.Description = "This value indicates the application associated with the record."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MaxLength = 120
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "APPLICATION_CODE_MEDIUM"
			End With
			Schema.Add(APPLICATION)

		' Key part 2, capped at 60 characters. Like the other key parts, it is fixed after insert.
		Dim MODEL_NAME As New StringValuePropertyInfo
			With MODEL_NAME
				.Name = "ModelName"
				.ColumnName = "MODEL_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Model Name"
				.Description = "This value indicates the name of the model."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.MaxLength = 60
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "META_TABLE_NAME"
			End With
			Schema.Add(MODEL_NAME)

			' Key part 3. Together with Application and ModelName it forms the composite key that
			' the keyed Fill filters on.
			Dim COLUMN_NAME As New StringValuePropertyInfo
			With COLUMN_NAME
				.Name = "ColumnName"
				.ColumnName = "COLUMN_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Column Name"
				.Description = "This value indicates the name of the column."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				.MaxLength = 60
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "META_COLUMN_NAME"
			End With
			Schema.Add(COLUMN_NAME)

			' Unlike the key columns, the caption is optional and may change on update. It shares
			' the META_COLUMN_NAME type reference with ColumnName.
			Dim COLUMN_CAPTION As New StringValuePropertyInfo
			With COLUMN_CAPTION
				.Name = "ColumnCaption"
				.ColumnName = "COLUMN_CAPTION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Column Caption"
				.Description = "This value indicates the caption for the column."
				.IsValueType = True
				.MaxLength = 60
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "META_COLUMN_NAME"
			End With
			Schema.Add(COLUMN_CAPTION)

			' Required, with a default and minimum of 0, so new items start first in order and
			' negative values are out of range.
			Dim DISPLAY_ORDER As New IntegerValuePropertyInfo
			With DISPLAY_ORDER
				.Name = "DisplayOrder"
				.ColumnName = "DISPLAY_ORDER"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Display Order"
				.Description = "This value indicates the order that the columns will be displayed in lists."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "SORT_ORDER"
			End With
			Schema.Add(DISPLAY_ORDER)

			' New items default to being available for queries.
			Dim AVAILABLE_FOR_QUERY_FLAG As New BooleanValuePropertyInfo
			With AVAILABLE_FOR_QUERY_FLAG
				.Name = "AvailableForQueryFlag"
				.ColumnName = "AVAILABLE_FOR_QUERY_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Available For Query Flag"
				.Description = "This value indicates whether the record is available for queries."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With
			Schema.Add(AVAILABLE_FOR_QUERY_FLAG)


			' Audit field for the inserting user. It is required, fixed after insert, uppercased
			' and limited to 20 characters.
			Dim ADDOPER As New StringValuePropertyInfo
			With ADDOPER
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "This value indicates the user that inserted the record."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			Schema.Add(ADDOPER)

			' Insert timestamp. Like AddedBy, it is required and cannot change on update.
			Dim ADDDATE As New DateValuePropertyInfo
			With ADDDATE
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "This value indicates the date when the record was inserted."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(ADDDATE)

			' Unlike AddedBy, this field is optional and updatable, because it only gets a value
			' once the record has been changed.
			Dim MODOPER As New StringValuePropertyInfo
			With MODOPER
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "This value indicates the last user to update the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			Schema.Add(MODOPER)

			Dim MODDATE As New DateValuePropertyInfo
			With MODDATE
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "This value indicates the last date that the record was updated."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(MODDATE)

			' Required integer with no default, marked by its name and type reference as the row's
			' concurrency value.
			Dim CONCURRENCY_ID As New IntegerValuePropertyInfo
			With CONCURRENCY_ID
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "This value indicates the concurrency ID value."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(CONCURRENCY_ID)

			' Holds text of up to 2000 characters, typed by its reference as an SQL statement.
			Dim DEFAULT_VALUE As New StringValuePropertyInfo
			With DEFAULT_VALUE
				.Name = "DefaultValue"
				.ColumnName = "DEFAULT_VALUE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Default Value"
				.Description = "This value displays the default value for the record."
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "SQLSTATEMENT"
			End With
			Schema.Add(DEFAULT_VALUE)

			' Optional integer with no range limits.
			Dim COLUMN_LENGTH As New IntegerValuePropertyInfo
			With COLUMN_LENGTH
				.Name = "ColumnLength"
				.ColumnName = "COLUMN_LENGTH"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Column Length"
				.Description = "This value contains the defined length of the referenced column."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "int"
			End With
			Schema.Add(COLUMN_LENGTH)

			' Code lookup property whose allowed values are found by Subsystem APP and Type
			' OPERATOR. New items default to the code EQ.
			Dim OPERATOR_CODE As New CodePropertyInfo
			With OPERATOR_CODE
				.Name = "OperatorCode"
				.ColumnName = "OPERATOR_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Operator"
				.Description = "This value indicates the selected operator to use."
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadWrite
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "OPERATOR", False))
				.DefaultValue = "EQ"
			End With
			Schema.Add(OPERATOR_CODE)

			' Required code from Subsystem APP and Type DATATYPE. It has no default, so it must be
			' set before the item counts as complete.
			Dim DATATYPE_CODE As New CodePropertyInfo
			With DATATYPE_CODE
				.Name = "DatatypeCode"
				.ColumnName = "DATATYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Data Type"
				.Description = "This value indicates the data type of the column."
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadWrite
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "DATATYPE", False))
			End With
			Schema.Add(DATATYPE_CODE)

			' Optional single parent (0 to 1) in ApplicationSfMapMetaViews. The parent is matched
			' on ModelName and Application, the first two key parts, with values propagated under
			' OnAny.
			Dim APPLICATION_SF_MAP_META_VIEWS As New ListPropertyInfo
			With APPLICATION_SF_MAP_META_VIEWS
				.Name = "ApplicationSfMapMetaViews"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView)
				.PropertyType = PropertyTypeEnum.ParentProperty
				.Caption = "Application Sf Map Meta Views"
				.Description = "This list property gets the Parent ApplicationSfMapMetaViews."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViews)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ModelName", "ModelName", True, ValuePropogationFlags.OnAny))
				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.OnAny))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			Schema.Add(APPLICATION_SF_MAP_META_VIEWS)

		#End Region

			Schemas.Add(Schema)
		End Sub

	#End Region


		''' <summary>
		''' Resolves the registered item type and looks for a public static PropertyDescriptors
		''' method on it, including inherited ones through FlattenHierarchy. If no such method
		''' exists, it falls back to TypeDescriptor reflection over that type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
			Dim t As System.Type
			Dim m As System.Reflection.MethodInfo
			t = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn))
			m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

			'  use shared method in ApplicationSfMapMetaViewColumn class if it exists

			If IsNothing(m) Then
				'  else, just use the ComponentModel reflection to get the properties on ApplicationSfMapMetaViewColumn
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				' Invokes the shared method with no instance and no arguments. The Object result
				' is returned as the collection of descriptors.
				Return m.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class

#End Region


End Namespace

' Holds a strongly typed list of grid-column metadata records on top of the generic
' business-object collection, and describes how each record maps onto the META_GRID_COLUMN table.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App. InitializeSchema depends on _ListInterface already being set by InitializeClass, since it
' names the schema after it. The Fill overload turns six key values into Filter entries and hands
' off to the parameterless Fill. Add, AddNew, CreateNew, Remove and Item only cast between the
' grid-column item interface and the base IBusinessObject type.
Imports CALNENIX.API.Core

Namespace MetaDataInfo
''' <summary> 
''' A collection of MetadataGridColumn objects. 
''' </summary>
<Serializable()>
<ComponentModel.Description("A collection of MetadataGridColumn objects.")>
<ComponentModel.Bindable(True)>
<ComponentModel.ListBindable(True)>
Public Class MetadataGridColumns
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumns

#Region " Constructors "

	''' <summary>
	''' Creates an empty collection with the base class defaults; InitializeClass supplies the name
	''' when none is given.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organisation and organisation-unit identifiers straight to the base collection.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Builds the collection as a named child of ParentObject; a non-empty Name here survives
	''' InitializeClass, which only fills in a blank name.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor that hands the serialized state to the base class, so the type
	''' can be rebuilt from a stream.
	''' </summary>
	Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Properties "

	''' <summary> 
	''' Gets the collection item for the index specified. 
	''' </summary>
	Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataGridColumn Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumns.Item
		Get
			' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
			' to 2 return items, while 3 or -1 return Nothing.
			If nIndex >= 0 And nIndex < Items.Count Then
				' DirectCast throws InvalidCastException if a stored item does not implement the
				' grid-column interface.
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataGridColumn)
			End If
			Return Nothing
		End Get
	End Property

#End Region

#Region " Methods "

	''' <summary> 
	''' Initializes the class. 
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Applies the default collection name only when none was set, so a name passed to the
		' (Name, ParentObject) constructor is kept.
		If Me.Name.Length = 0 Then Me.Name = "MetadataGridColumns"
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo
		_ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumns)
		' Concrete list and item types are looked up from their interfaces at run time, not named
		' here, so the implementing classes come from whatever App maps to these interfaces.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumn)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	''' <summary> 
	''' The virtual Fill method to is used to fill with retreived data. 
	''' </summary>
	''' <param name="FormName">Form Name</param>
	''' <param name="ControlName">Control Name</param>
	''' <param name="ControlIndex">Control Index</param>
	''' <param name="ParentForm">Parent Form</param>
	''' <param name="ColumnName">Column Name</param>
	''' <param name="SubmittedFlag">Submitted</param>
	Public Overridable Overloads Sub Fill(ByVal FormName As String, ByVal ControlName As String, ByVal ControlIndex As Integer, ByVal ParentForm As String, ByVal ColumnName As String, ByVal SubmittedFlag As Boolean)
		' Clears earlier criteria so repeated Fill calls do not pile up filters from previous
		' searches.
		Filter.Reset()
		' The filter names match the schema property names, and the six values given cover every
		' property with a KeyPosition (1 to 6), so the filter targets one full key.
		Filter.Add("FormName", FormName)
		Filter.Add("ControlName", ControlName)
		' Non-string values are converted with CStr, so ControlIndex 5 becomes "5" and
		' SubmittedFlag True becomes "True".
		Filter.Add("ControlIndex", CStr(ControlIndex))
		Filter.Add("ParentForm", ParentForm)
		Filter.Add("ColumnName", ColumnName)
		Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
		' Runs the parameterless Fill, which loads data using the Filter entries just built.
		Fill()
	End Sub
	''' <summary> 
	''' Adds a MetadataGridColumn object to the collection. 
	''' </summary>
	''' <param name="Item">A MetadataGridColumn object</param>
	''' <returns>The index of the added MetadataGridColumn object</returns>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataGridColumn) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumns.Add
		' The item is widened to IBusinessObject so the base collection's Add stores it.
		MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
		' The returned index is computed as Count - 1, which is the new item's position only if
		' the base Add appends to the end; with four existing items it returns 4.
		Return (Count - 1)
	End Function
	''' <summary> 
	''' Adds a new instance of a MetadataGridColumn object to the collection, 
	''' which is returned for subsequent use. 
	''' </summary>
	''' <returns>The new MetadataGridColumn object</returns>
	Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataGridColumn Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumns.AddNew
		' Casting Me to BindingList(Of IBusinessObject) reaches the list's own AddNew, not this
		' overload, so it does not call itself. BindingList.AddNew creates the item, adds it to
		' the list and returns it, and the result is narrowed to the grid-column interface.
		Return DirectCast(DirectCast(Me, ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.MetaDataInfo.IMetadataGridColumn)
	End Function
	''' <summary>
	''' Creates a new instance of a MetadataGridColumn object, 
	''' which is returned for subsequent use. 
	''' </summary>
	''' <returns>The new business object</returns>
	Public Overloads Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataGridColumn Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumns.CreateNew
		' Gets a fresh object from the base factory. Unlike AddNew, this path does not go through
		' BindingList.AddNew.
		Dim baseReturnedObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		' Marks the object as new before returning it, so the caller receives it already flagged.
		baseReturnedObject.IsNewObjectFlag = True
		Return DirectCast(baseReturnedObject, CALNENIX.API.MetaDataInfo.IMetadataGridColumn)
	End Function
	''' <summary> 
	''' Removes a MetadataGridColumn object from the collection. 
	''' </summary>
	''' <param name="Item">A MetadataGridColumn object</param>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataGridColumn)
		' Widens to IBusinessObject so the base collection's Remove handles the item.
		MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub
	''' <summary> 
	''' Initializes the object's schema collection. 
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		' Builds the single schema for this collection: one property-info entry per column, each
		' giving its property name, database column, type, caption, limits and key role.
		Dim oSchema As CALNENIX.API.Core.ISchema = New Schema()
		' The schema is keyed by the list interface's full name, which is why _ListInterface must
		' already be set.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Metadata Grid Column"
		oSchema.TableName = "META_GRID_COLUMN"
		' The schema maps to a table, so properties correspond directly to columns of
		' META_GRID_COLUMN.
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim oPropFormName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With oPropFormName
			.Name = "FormName"
			.ColumnName = "FORM_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Form Name"
			.Description = "This value property displays the name of the form."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition sets this column's place in the composite key. FormName, ControlName,
			' ControlIndex, ParentForm, ColumnName and SubmittedFlag take positions 1 through 6.
			.KeyPosition = 1
			' String lengths are capped per column: 40 for form names, 60 for control names and 30
			' for column names and captions.
			.MaxLength = 40
			.Capitalization = Enumerations.CapitalizationRuleEnum.NoConversion
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "APPLICATION_CODE"
		End With
		oSchema.Add(oPropFormName)

		Dim oPropControlName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With oPropControlName
			.Name = "ControlName"
			.ColumnName = "CONTROL_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Control Name"
			.Description = "This value property displays the name of the control."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = 60
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(oPropControlName)

		Dim oPropControlIndex As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With oPropControlIndex
			.Name = "ControlIndex"
			.ColumnName = "CONTROL_INDEX"
			.Type = GetType(Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Control Index"
			.Description = "This value property displays the control index."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			' ControlIndex is limited to -999 through 999, so negative indexes are allowed by the
			' schema.
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "numeric"
		End With
		oSchema.Add(oPropControlIndex)

		Dim oPropParentForm As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With oPropParentForm
			.Name = "ParentForm"
			.ColumnName = "PARENT_FORM"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Parent Form"
			.Description = "This value property displays the parent form."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 4
			.MaxLength = 40
			.Capitalization = Enumerations.CapitalizationRuleEnum.NoConversion
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "FORM_NAME"
		End With
		oSchema.Add(oPropParentForm)

		Dim oPropColumnName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With oPropColumnName
			.Name = "ColumnName"
			.ColumnName = "COLUMN_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Column Name"
			.Description = "This value property displays the name of the column."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 5
			.MaxLength = 30
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "TABLE_VIEW_NAME"
		End With
		oSchema.Add(oPropColumnName)

		' ColumnCaption is required but has no KeyPosition, so it is data carried by a row, not
		' part of its identity.
		Dim oPropColumnCaption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With oPropColumnCaption
			.Name = "ColumnCaption"
			.ColumnName = "COLUMN_CAPTION"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Column Caption"
			.Description = "This value property displays the column's caption."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 30
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "COLUMN_CAPTION"
		End With
		oSchema.Add(oPropColumnCaption)

		' DisplayOrder and DisplayWidth are not marked required; their permitted ranges are -99 to
		' 99 and -999999 to 999999.
		Dim oPropDisplayOrder As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With oPropDisplayOrder
			.Name = "DisplayOrder"
			.ColumnName = "DISPLAY_ORDER"
			.Type = GetType(Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Display Order"
			.Description = "This value property displays the display order."
			.IsValueType = True
			.MinValue = -99
			.MaxValue = 99
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "PRIORITY_SEQUENCE"
		End With
		oSchema.Add(oPropDisplayOrder)

		Dim oPropDisplayWidth As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With oPropDisplayWidth
			.Name = "DisplayWidth"
			.ColumnName = "DISPLAY_WIDTH"
			.Type = GetType(Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Display Width"
			.Description = "This value property displays the width that will display."
			.IsValueType = True
			.MinValue = -999999
			.MaxValue = 999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "CONTROL_SIZE_POSITION"
		End With
		oSchema.Add(oPropDisplayWidth)

		' AddedBy, AddedOn, ChangedBy and ChangedOn map to the ADDOPER, ADDDATE, MODOPER and
		' MODDATE audit columns. Only AddedBy is marked required.
		Dim oPropAddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		with oPropAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.NoConversion
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oPropAddedBy)

		Dim oPropAddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
		with oPropAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(oPropAddedOn)

		Dim oPropChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
		with oPropChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.NoConversion
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oPropChangedBy)

		Dim oPropChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
		with oPropChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(oPropChangedOn)

		' ConcurrencyId uses a Long property because its maximum, 999999999999, exceeds Int32's
		' 2147483647.
		Dim oPropConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With oPropConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(oPropConcurrencyId)

		' SubmittedFlag is part of the key (position 6) and defaults to False, yet it is not
		' marked required.
		Dim oPropSubmittedFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With oPropSubmittedFlag
			.Name = "SubmittedFlag"
			.ColumnName = "SUBMITTED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Submitted"
			.Description = "This value property allows for the setting of the Submitted flag."
			.IsValueType = True
			.KeyPosition = 6
			.DefaultValue = False
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(oPropSubmittedFlag)

		' VisibleFlag defaults to True, so a column is shown unless this is set otherwise.
		Dim oPropVisibleFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With oPropVisibleFlag
			.Name = "VisibleFlag"
			.ColumnName = "VISIBLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Visible"
			.Description = "This value property allows for the setting of the Visible flag."
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(oPropVisibleFlag)

		' AlignmentCode is a code property typed as AppCode, not a plain value, and it is
		' required.
		Dim oPropAlignmentCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
		with oPropAlignmentCode
			.Name = "AlignmentCode"
			.ColumnName = "ALIGNMENT_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Alignment"
			.Description = "Alignment"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
			' The two CodeParameters narrow valid codes to subsystem META and type ALIGNMENT.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "META", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ALIGNMENT", False))
		End With
		oSchema.Add(oPropAlignmentCode)

		' Registers the finished schema in the collection's Schemas.
		Schemas.Add(oSchema)
	End Sub
	''' <summary>
	''' Returns the property descriptors of the concrete item type. If that type exposes a public
	''' static PropertyDescriptors method, it is called; otherwise standard TypeDescriptor
	''' reflection is used.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumn))
		' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
		' the item type be found as well.
		Dim oMethodInfo As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

		' Falls back to TypeDescriptor.GetProperties when no such method exists, so a descriptor
		' collection is still returned.
		If oMethodInfo Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(oType)
		' Invoke receives Nothing for both the target and the arguments because the method is
		' static and is called with no parameters.
		Return DirectCast(oMethodInfo.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)

	End Function

#End Region

End Class
End Namespace

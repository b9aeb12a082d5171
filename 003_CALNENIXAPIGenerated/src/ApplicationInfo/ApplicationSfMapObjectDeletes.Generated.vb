' Defines a bindable collection of Application Sf Map Object Delete items that resolves its
' concrete list and item types from their interfaces, builds its schema for the
' APP_SF_MAP_OBJECT_DELETE table, and exposes typed wrappers over the base collection's add,
' create, remove and fill operations. InitializeClass sets the interface and type fields that
' InitializeSchema and the typed members rely on. Fill by id resets the shared Filter, adds one
' criterion, then hands off to the parameterless Fill. PropertyDescriptors lets binding code get
' item descriptors without an instance, preferring the item type's own shared method.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Exceptions
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports API = CALNENIX.API

Namespace ApplicationInfo

<Serializable()>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Description("A collection of Application Sf Map Object Delete objects")>
Public Class ApplicationSfMapObjectDeletes
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes

	''' <summary>
	''' Instantiates a collection of Application Sf Map Object Delete objects.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Parameters constructor.
	''' </summary>
	''' <param name="OrgId">The parent object OrgId.</param>
	''' <param name="OrgUnitId">The parent object OrgUnitId</param>
	''' <remarks></remarks>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Instantiates a collection of Application Sf Map Object Delete objects with a parent object
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="Name">Name of collection.  Optional.</param>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Required New constructor must be implemented in Serializable classes.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Initialize Class.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Protected Overrides Sub InitializeClass()

		' Deferend the setting of the caption since the Schema has not been created yet.
		If Me.Name.Length = 0 Then
			' The default is applied only when no name was supplied, so a name passed to the
			' two-argument constructor survives initialization.
			Me.Name = "ApplicationSfMapObjectDeletes"
		End If

		' These fields are set here so that InitializeSchema, which names the schema after
		' _ListInterface, and the typed members can use them.
		CALNENIXNamespace = NamespaceEnum.ApplicationInfo
		_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes)
		' The concrete types come from the application's interface-to-type lookup rather than
		' being hard-coded, so whatever type is registered for each interface is what the
		' collection creates and returns.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

	End Sub

	''' <summary>
	''' Gets the <see cref="IApplicationSfMapObjectDelete"/> item at the specified index.
	''' </summary>
	''' <param name="nIndex">Index of the <see cref="IApplicationSfMapObjectDelete" /> to get.</param>
	''' <returns><see cref="IApplicationSfMapObjectDelete" /> object at the <paramref name="nIndex" />.</returns>
	''' <remarks></remarks>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSfMapObjectDelete Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.Item
		Get
			' An out-of-range index gives Nothing instead of an exception; for example, with 3
			' items, index 3 or -1 returns Nothing. Both comparisons are always evaluated, which
			' is harmless here.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), IApplicationSfMapObjectDelete)
			Else
				Return Nothing
			End If
		End Get
	End Property

#Region "Methods"

	''' <summary>  Fills the collection with all relevant children.</summary>
	Public Overridable Overloads Sub Fill(ByVal ApplicationSfMapObjectDeleteId As Long) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.Fill
		' Clearing the filter first stops criteria from an earlier Fill being combined with this
		' one.
		Filter.Reset()

		' The id is passed as text, so 42 becomes the criterion value "42" for the
		' ApplicationSfMapObjectDeleteId property.
		Filter.Add("ApplicationSfMapObjectDeleteId", CStr(ApplicationSfMapObjectDeleteId))

		' This calls the parameterless Fill overload, now with exactly one criterion set.
		Fill()
	End Sub

	''' <summary>Adds a specific object to the collection</summary>
	Public Overloads Function Add(ByVal Item As IApplicationSfMapObjectDelete) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.Add

		MyBase.Add(CType(Item, IBusinessObject))
		' The result is the index of the last item: with 3 items before the call, Count becomes 4
		' and 3 is returned, which is the new item's index only when the base Add appends it at
		' the end.
		Return Count - 1
	End Function

	''' <summary>  Adds a new blank object to the list as well as to the database.</summary>
	Public Overloads Function AddNew() As IApplicationSfMapObjectDelete Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.AddNew
		' The cast makes the call bind to the BindingList AddNew; an unqualified AddNew() would
		' bind to this method and recurse.
		Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IApplicationSfMapObjectDelete)
	End Function

	''' <summary>  Creates a new(unsaved) object, but does not add to database.</summary>
	Public Overloads Function CreateNew() As IApplicationSfMapObjectDelete Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.CreateNew
		Dim result As IBusinessObject = MyBase.BaseCreateNew()
		' Marking the object as new distinguishes it from a filled row, since it has not been
		' stored.
		result.IsNewObjectFlag = True
		Return CType(result, IApplicationSfMapObjectDelete)
	End Function

	''' <summary>  Removes the object from the list as well as from the database.</summary>
	Public Overloads Sub Remove(ByVal Item As IApplicationSfMapObjectDelete) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

#End Region

#Region "Database Structure"

	''' <summary>
	''' Initializes the Schema with system values.
	''' </summary>
	''' <remarks>  
	''' </remarks>
	Protected Overrides Sub InitializeSchema()

		Dim oSchema As ISchema = New Schema()

		' The schema is named after the list interface's full name, which is why InitializeClass
		' must have set _ListInterface beforehand.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Application Sf Map Object Delete"
		oSchema.TableName = "APP_SF_MAP_OBJECT_DELETE"
		' The text "False" converts to the Boolean False.
		oSchema.UsePrimarySearchGroup = CBool("False")
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim applicationSfMapObjectDeleteId As New LongValuePropertyInfo
		With applicationSfMapObjectDeleteId
			.Name = "ApplicationSfMapObjectDeleteId"
			.ColumnName = "APP_SF_MAP_OBJECT_DELETE_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Application Sf Map Object Delete Id"
			.Description = "Application Sf Map Object Delete Id"
			.IsValueType = True
			.IsAutoNumbered = True
			.IsRequired = True
			' KeyPosition 1 makes this column the first, and only, key column in this schema; it
			' is also auto-numbered and required.
			.KeyPosition = 1
			.MinValue = 0
			' The range 0 to 999999999999 allows ids of up to twelve digits.
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(applicationSfMapObjectDeleteId)

		Dim applicationSfMapObjectId As New LongValuePropertyInfo
		With applicationSfMapObjectId
			.Name = "ApplicationSfMapObjectId"
			.ColumnName = "APP_SF_MAP_OBJECT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Application Sf Map Object Id"
			.Description = "Application Sf Map Object Id"
			.IsValueType = True
			' This id is required but not auto-numbered, so callers must supply it.
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(applicationSfMapObjectId)

		Dim objectFieldName As New StringValuePropertyInfo
		With objectFieldName
			.Name = "ObjectFieldName"
			.ColumnName = "OBJECT_FIELD_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Update Field Name"
			.Description = "Object Field Name"
			.IsValueType = True
			' Both field name and field value are limited to 50 characters.
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(objectFieldName)

		Dim objectFieldValue As New StringValuePropertyInfo
		With objectFieldValue
			.Name = "ObjectFieldValue"
			.ColumnName = "OBJECT_FIELD_VALUE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Update Field Value"
			.Description = "Object Field Value"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(objectFieldValue)

		Dim addedBy As New StringValuePropertyInfo
		With addedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			' The default is the literal text user_name, and the value is held to 20 lower-case
			' characters.
			.DefaultValue = "user_name"
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Lower
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(addedBy)

		Dim addedOn As New DateValuePropertyInfo
		With addedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' The default date is taken when this schema is built, at midnight of that day, not
			' when a row is saved.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(addedOn)

		Dim changedBy As New StringValuePropertyInfo
		With changedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Lower
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(changedBy)

		Dim changedOn As New DateValuePropertyInfo
		With changedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(changedOn)

		Dim concurrencyId As New LongValuePropertyInfo
		With concurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' A new row's concurrency id starts at 0 within the 0 to 999999999999 range.
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadAndWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(concurrencyId)

		Dim objectLocationTypeCode As New CodePropertyInfo
		With objectLocationTypeCode
			.Name = "ObjectLocationTypeCode"
			.ColumnName = "OBJECT_LOCATION_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCode
			.Type = GetType(AppCode)
			.Caption = "Object Location Type"
			.Description = "Object Location Type"
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadAndWrite
			' The Type and Subsystem parameters choose which code list the value is drawn from,
			' here OBJECT_LOCATION_TYPE in the APP subsystem.
			.Parameters.Add(New CodeParameter("Type", "OBJECT_LOCATION_TYPE"))
			.Parameters.Add(New CodeParameter("Subsystem", "APP"))
		End With
		oSchema.Add(objectLocationTypeCode)

		Dim objectActionTypeCode As New CodePropertyInfo
		With objectActionTypeCode
			.Name = "ObjectActionTypeCode"
			.ColumnName = "OBJECT_ACTION_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCode
			.Type = GetType(AppCode)
			.Caption = "Delete Action"
			.Description = "Object Action"
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadAndWrite
			' Object Action uses the OBJECT_ACTION_TYPE list in the same subsystem, and its
			' caption is Delete Action.
			.Parameters.Add(New CodeParameter("Type", "OBJECT_ACTION_TYPE"))
			.Parameters.Add(New CodeParameter("Subsystem", "APP"))
		End With

		oSchema.Add(objectActionTypeCode)

		' The schema is registered only after all ten properties are added, so nothing sees a
		' partial column list.
		Schemas.Add(oSchema)
	End Sub

#End Region

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Return the static instance of the property descriptors from either
		' (a) the objects initialized Schema, or
		' (b) from the generated PropertyDescriptors() method in the corresponding class.  
		
		Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete))

		' FlattenHierarchy with Public and Static also finds a shared PropertyDescriptors method
		' inherited from a base class of the item type.
		Dim method As System.Reflection.MethodInfo = CType(t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static), System.Reflection.MethodInfo)

		If method Is Nothing Then
			' When the item type has no such method, descriptors come from standard type
			' reflection over all its public properties.
			Return TypeDescriptor.GetProperties(t)
		Else
			' The method is shared, so it is invoked with no target instance and no arguments, and
			' its collection is returned unchanged.
			Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function


End Class

End Namespace

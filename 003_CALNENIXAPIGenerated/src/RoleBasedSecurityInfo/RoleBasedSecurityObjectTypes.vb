' Holds Role Based Security Object Type items and describes how they map onto the RBS_OBJECT_TYPE
' table. InitializeClass names the collection and resolves the list and item interfaces to
' concrete types through Global.App.GetAPITypeForInterface. InitializeSchema reads _ListInterface,
' so it depends on InitializeClass having run first. Fill(TypeId) narrows the shared Filter to one
' TypeId before loading. The typed Add, AddNew, CreateNew, Remove and Item members wrap the base
' collection and cast to the item interface. PropertyDescriptors forwards to the item type's own
' static method when one exists.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace RoleBasedSecurityInfo

''' <summary>
''' A collection of <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> objects.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(true), System.ComponentModel.Bindable(true), System.ComponentModel.Description("A collection of Role Based Security Object Type objects")>  _
Public Class RoleBasedSecurityObjectTypes 
    Inherits BusinessObjectCollection
	Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes

#Region " Factory "
	
#End Region

#Region " Private "
	
#End Region

#Region " Constructors "
	
	''' <summary>
	''' Creates a new instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	''' <param name="OrgId">The ID of the root organization</param>
	''' <param name="OrgUnitId">The ID of the root organization unit</param>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		' Passes the root organization and organization unit IDs straight to the base collection.
		' This class does nothing more with them.
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	
	''' <summary>
	''' Creates a new instance.
	''' </summary>
	''' <param name="Name">The name of the collection</param>
	''' <param name="ParentObject">The parent business object</param>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		' Passes the collection name and owning object to the base. InitializeClass keeps any
		' non-empty name given here.
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor. The base restores the collection's state from the serialization
	''' stream.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Initialization "
	
	''' <summary>
	''' Initializes the class.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		' Only an empty name is replaced. A name that is already set, such as one given to the
		' (Name, ParentObject) constructor, is left as it is.
		If Name.Length = 0 Then
			Name = "RoleBasedSecurityObjectTypes"
		End If

		' Tags the collection with the RoleBasedSecurityInfo namespace value from the shared
		' enumeration.
		CALNENIXNamespace = Enumerations.NamespaceEnum.RoleBasedSecurityInfo
		
		' The interfaces are fixed here, but the concrete list and item types are looked up at run
		' time. Whatever type the App mapping returns is what the base collection works with.
		_ListInterface = GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes)
		_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)
		_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

	End Sub

#End Region

#Region " Object "
	
#End Region

#Region " Properties "
	
	''' <summary>
	''' Gets the <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object at the specified index.
	''' </summary>
	''' <param name="nIndex">The index.</param>
	Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.Item
		Get
			' An out-of-range index returns Nothing instead of throwing. With 3 items, both nIndex
			' = 3 and nIndex = -1 give Nothing.
			If (nIndex >= 0 And nIndex < Me.Items.Count) Then
				Return CType(MyBase.Item(nIndex), API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
#End Region

#Region " Methods "
            
	''' <summary>
	''' Fills the collection.
	''' </summary>
	''' <param name="TypeId">The 'Type Id'.</param>
	Public Overridable Overloads Sub Fill(ByVal TypeId As String) Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.Fill
		' Resetting first means the load uses only this TypeId condition, not conditions left on
		' the shared Filter by an earlier call.
		Filter.Reset()
		Filter.Add("TypeId", TypeId)
		Fill()
	End Sub

	''' <summary>
	''' Adds an <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object to the collection.
	''' </summary>
	''' <param name="Item">The <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object to add.</param>
	Public Shadows Function Add(ByVal Item As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType) As Integer Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.Add
		' The base Add's own return value is discarded. The index is computed afterwards from
		' Count.
		MyBase.Add(Item)
		' Returns the last position as the new item's index. Adding to a 2-item collection makes
		' Count 3 and returns 2.
		Return (MyBase.Count - 1)
	End Function

	''' <summary>
	''' Adds a new <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object to the collection.
	''' </summary>
	Public Shadows Function AddNew() As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.AddNew
		' Delegates creation to the base AddNew and casts the result to the typed item interface.
		Return CType(MyBase.AddNew(), API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)
	End Function

	''' <summary>
	''' Creates a new <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see>  object.
	''' </summary>
	Public Overloads Function CreateNew() As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.CreateNew
		' Unlike AddNew, this path goes through BaseCreateNew. It then sets IsNewObjectFlag
		' explicitly before returning the object.
		Dim obj As IBusinessObject = MyBase.BaseCreateNew()
		obj.IsNewObjectFlag = True
		Return CType(obj, API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)
	End Function

	''' <summary>
	''' Removes the specified <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object from the collection.
	''' </summary>
	''' <param name="Item">The <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object to delete.</param>
	Public Shadows Sub Remove(ByVal Item As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType) Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectTypes.Remove
		' Shadows the base Remove so callers get a typed signature. The work is done by the base
		' collection.
		MyBase.Remove(Item)
	End Sub
	
#End Region

#Region " Schema "
	
	''' <summary>
	''' Builds one schema describing the table, its eight value columns and one child list, then
	''' registers it with Schemas. The property order here matches the ordering the item class uses
	''' in its PropertyDescriptors.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		
		Dim schema As API.Core.ISchema
		Dim typeIdInfo As API.Core.StringValuePropertyInfo
		Dim descriptionInfo As API.Core.StringValuePropertyInfo
		Dim activeFlagInfo As API.Core.StringValuePropertyInfo
		Dim addedByInfo As API.Core.StringValuePropertyInfo
		Dim addedOnInfo As API.Core.DateValuePropertyInfo
		Dim changedByInfo As API.Core.StringValuePropertyInfo
		Dim changedOnInfo As API.Core.DateValuePropertyInfo
		Dim concurrencyIdInfo As API.Core.DecimalValuePropertyInfo
		Dim objectsInfo As API.Core.ListPropertyInfo
		
		schema = New API.Core.Schema
		' The schema is named after the list interface's full name, which InitializeClass must
		' already have set.
		schema.Name = _ListInterface.FullName
		schema.ItemCaption = "Role Based Security Object Type"
		' Rows map to the RBS_OBJECT_TYPE table, treated as a table rather than another database
		' object type.
		schema.TableName = "RBS_OBJECT_TYPE"
		schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table
		
		typeIdInfo = New API.Core.StringValuePropertyInfo
		With typeIdInfo
			.Name = "TypeId"
			.ColumnName = "TYPE_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Type Id"
			.Description = "This value property displays the type ID."
			.IsValueType = True
			.IsRequired = True
			' TypeId is the first and only key column declared in this schema. It is required and
			' limited to 4 characters, with TypeRef recorded as "int".
			.KeyPosition = 1
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "int"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(typeIdInfo)

		descriptionInfo = New API.Core.StringValuePropertyInfo
		With descriptionInfo
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(descriptionInfo)

		activeFlagInfo = New API.Core.StringValuePropertyInfo
		With activeFlagInfo
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Active Flag"
			.Description = "This value property displays whether the type is active."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(activeFlagInfo)

		' The AddedBy, AddedOn, ChangedBy and ChangedOn properties map to the ADDOPER, ADDDATE,
		' MODOPER and MODDATE columns. Their names differ from the property names.
		addedByInfo = New API.Core.StringValuePropertyInfo
		With addedByInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(addedByInfo)

		addedOnInfo = New API.Core.DateValuePropertyInfo
		With addedOnInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Added On"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.IsRequired = True
			' The default is taken from the server clock once, when this schema is built. .Date
			' drops the time, so the default is midnight of that day.
			.DefaultValue = Global.App.ServerDateTime.Date
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(addedOnInfo)

		' ChangedBy and ChangedOn do not set IsRequired, unlike AddedBy and AddedOn.
		changedByInfo = New API.Core.StringValuePropertyInfo
		With changedByInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(changedByInfo)

		changedOnInfo = New API.Core.DateValuePropertyInfo
		With changedOnInfo
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(changedOnInfo)

		concurrencyIdInfo = New API.Core.DecimalValuePropertyInfo
		With concurrencyIdInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.Normal
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			' The default of 0 lies inside the allowed range of -99999 to 99999.
			.DefaultValue = 0
			.MinValue = -99999D      ' Minimum 5 digits
			.MaxValue = 99999D       ' Maximum 5 digits
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "numeric"
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(concurrencyIdInfo)

		' Objects has no ColumnName because it is a child list rather than a column. It is
		' resolved through the relationship below.
		objectsInfo = New API.Core.ListPropertyInfo
		With objectsInfo
			.Name = "Objects"
			.Type = GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
			.PropertyType = Enumerations.PropertyTypeEnum.Child
			.Caption = ""
			.Description = "This list property displays the different objects."
			.IsValueType = False
			With .Relationship
				.TargetCollectionInterface = GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
				.MinOccurs = 0
				.MaxOccurs = 0
				' Pairs the parent's TypeId with the child's ObjectTypeId. Values propagate from
				' parent to child only.
				.Add(New API.Core.RelationshipPair("TypeId", "ObjectTypeId", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
			End With
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		CType(schema, API.Core.IPropertyInfoList).Add(objectsInfo)

		' Registering the finished schema makes it available to the base collection. Nothing above
		' takes effect until this call.
		Schemas.Add(schema)   

	End Sub
	
	''' <summary>
	''' Returns a property descriptor for each property value.
	''' </summary>
	''' <returns>A property descriptor for each property value.</returns>
	''' <remarks>Overload this method to show/hide and control the behaviour of each property descriptor.</remarks>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection     
 		
		Dim mi As System.Reflection.MethodInfo
		Dim itemType As System.Type = Global.App.GetAPITypeForInterface(GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType))

		' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors method
		' inherited by the resolved item type.
		mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		' If the resolved item type has no such method, standard reflection over the item type
		' supplies the descriptors instead.
		If mi Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
		End If

		' The target is Nothing because the method is static, and the arguments are Nothing
		' because it takes no parameters.
		Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
 		 
	End Function

#End Region

End Class

End Namespace

' Defines a typed collection of permission records that link a user to an organization and an
' organization unit, built on the shared business-object collection base. InitializeClass names
' the collection and resolves its concrete list and item types at runtime from their interfaces.
' InitializeSchema describes the backing table and its ten columns and registers that description
' in Me.Schemas. The typed Item, Add, AddNew, CreateNew and Remove members narrow the base members
' to the permission interface. The three-argument Fill rebuilds the shared Filter and then calls
' the base Fill, so the filter conditions are in place before loading starts.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.RoleBasedSecurityInfo
Imports CALNENIX.Enumerations


Namespace RoleBasedSecurityInfo
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of Role Based Security User Organization Unit Permission objects")> _
Public Class RoleBasedSecurityUserOrganizationUnitPermissions
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements IRoleBasedSecurityUserOrganizationUnitPermissions

#Region "Constructors"	
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Forwards the organization and organization unit ids unchanged to the base constructor.
	''' </summary>
	Public Sub New(ByVal OrgId as String,ByVal OrgUnitId as String)
		MyBase.New(OrgId,OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String,ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	
	''' <summary>
	''' Deserialization constructor required by the Serializable attribute; the base restores the
	''' collection's state from info.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region	

#Region "Overrides"

	''' <summary>
	''' A name supplied through a constructor is kept, and the default name is assigned only when
	''' Name is empty.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then
			Me.Name = "RoleBasedSecurityUserOrganizationUnitPermissions"
		End If		
		CALNENIXNamespace = NamespaceEnum.RoleBasedSecurityInfo
		_ListInterface = GetType(IRoleBasedSecurityUserOrganizationUnitPermissions)
		' Concrete list and item types are looked up from their interfaces through App rather than
		' fixed here, so the App mapping decides which classes are used.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IRoleBasedSecurityUserOrganizationUnitPermission)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#End Region
	
#Region "Property Accessors"

	''' <summary>
	''' An out-of-range index returns Nothing instead of throwing; with three items, index 3 or -1
	''' both return Nothing.
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOrganizationUnitPermission
	Get
		If (nIndex >= 0 And nIndex < Me.Items.Count) then
			Return MyBase.Item(nIndex)
		End If
		Return Nothing
	End Get
	End Property
#End Region	
	
#Region "Methods"
	
	''' <summary>
	''' Reset clears conditions left by an earlier Fill so they do not build up. The three
	''' conditions match the three key columns declared with KeyPosition 1 to 3 in InitializeSchema.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal UserId as String,ByVal OrganizationId as String,ByVal OrganizationUnitId as String)
		Me.Filter.Reset()
		Me.Filter.Add("UserId",UserId)
		Me.Filter.Add("OrganizationId",OrganizationId)
		Me.Filter.Add("OrganizationUnitId",OrganizationUnitId)
		Me.Fill()
	End Sub
	

	''' <summary>
	''' Returns Count - 1 after the base Add runs; with two items already present the result is 2.
	''' </summary>
	Public Shadows Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOrganizationUnitPermission) As Integer
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	Public Shadows Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOrganizationUnitPermission
		Return MyBase.AddNew()
	End Function
	
	''' <summary>
	''' Unlike AddNew, this builds the object through BaseCreateNew and marks it as new before
	''' returning it as the permission interface.
	''' </summary>
	Public Shadows Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOrganizationUnitPermission         
		Dim obj As CALNENIX.API.Core.IBusinessObject
		obj = MyBase.BaseCreateNew()
		obj.IsNewObjectFlag = True
		Return obj
	End Function

	Public Shadows Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOrganizationUnitPermission)
		MyBase.Remove(Item)
	End Sub
		
#End Region

#Region "Schema"
	''' <summary>
	''' Builds a single schema named after the list interface's full name and mapped to one table,
	''' adds one property description per column, and registers the schema only once all of them are
	''' added.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim p As CALNENIX.API.Core.PropertyInfo
		Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
		schema.Name = Me._ListInterface.FullName		
		schema.ItemCaption = "Role Based Security User Organization Unit Permission"
		schema.TableName = "RBS_USER_ORG_UNIT_PERMISSION"
		schema.DatabaseObjectType = 0
		
		'UserId Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "UserId"
			.ColumnName = "USER_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "User Id"
			.Description = "This value property displays the user ID."
			.IsValueType = True
			.IsRequired = True
			' UserId, OrganizationId and OrganizationUnitId take key positions 1, 2 and 3 in that
			' order, forming the composite key.
			.KeyPosition = 1
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'OrganizationId Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'OrganizationUnitId Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'ActiveFlag Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Active Flag"
			.Description = "This value property displays whether the permission for the ORg Unit is active."
			.IsValueType = True
			.IsRequired = True
			' New records default to active ("Y"); DefaultFlag below defaults to "N".
			.DefaultValue = "Y"
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'DefaultFlag Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "DefaultFlag"
			.ColumnName = "DEFAULT_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Default Flag"
			.Description = "This value property displays whether the permission is the default."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = "N"
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'AddedBy Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'AddedOn Property
		p = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(p,CALNENIX.API.Core.DateValuePropertyInfo)
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.IsRequired = True
			' The default is read from the server clock when InitializeSchema runs, and .Date
			' drops the time part, so a record created at 14:30 gets midnight of that day.
			.DefaultValue = App.ServerDateTime.Date
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		schema.Add(p)

		'ChangedBy Property
		p = New CALNENIX.API.Core.StringValuePropertyInfo
		' ChangedBy and ChangedOn do not set IsRequired, unlike the other data columns in this
		' schema.
		With CType(p,CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		schema.Add(p)

		'ChangedOn Property
		p = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(p,CALNENIX.API.Core.DateValuePropertyInfo)
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		schema.Add(p)

		'ConcurrencyId Property
		p = New CALNENIX.API.Core.DecimalValuePropertyInfo
		With CType(p,CALNENIX.API.Core.DecimalValuePropertyInfo)
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			' New records start at concurrency id 0. The allowed range is plus or minus eighteen
			' nines, which fits the numeric column type.
			.DefaultValue = 0
			.MinValue = -999999999999999999D
			.MaxValue = 999999999999999999D
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "numeric"
		End With
		schema.Add(p)


		Me.Schemas.Add(schema)
	End Sub

#End Region

#Region "Property Descriptors"
	''' <summary>
	''' Returns property descriptors for the item type, not for this collection. It first looks for
	''' a public static PropertyDescriptors method on the resolved item type, including inherited
	''' ones because of FlattenHierarchy, and calls it with no instance. If no such method exists,
	''' it falls back to TypeDescriptor.GetProperties for that type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim method As System.Reflection.MethodInfo
		Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IRoleBasedSecurityUserOrganizationUnitPermission))
		method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If method Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
		End If
		Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End Function
#End Region
    
End Class
End Namespace

' A typed, bindable collection of role-based security permission items built on the core
' business-object collection. It describes the RBS_PERMISSION table as a schema and loads rows by
' permission ID through the base Fill. Each permission is linked to a child collection of object
' permissions that share its PermissionId. InitializeClass must set _ListInterface before
' InitializeSchema runs, because the schema takes its name from that interface.
Option Strict Off
Option Explicit On
Imports CALNENIX.API.Core

Namespace RoleBasedSecurityInfo
''' <summary>
''' Serializable works together with the serialization constructor below, which hands the stream
''' state to the base collection to rebuild.
''' </summary>
<Serializable>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.Description("A collection of Role Based Security Permission objects")>
<System.ComponentModel.ListBindable(True)>
Public Class RoleBasedSecurityPermissions
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
	Public Sub New(Name as String, ParentObject as IBusinessObject)
        MyBase.new (Name, ParentObject)
    End Sub
	''' <summary>
	''' This constructor is needed for deserialization of a Serializable type; it forwards the
	''' stored info and context unchanged to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
	Protected Overrides Sub InitializeClass()
        ' The default name is applied only when the name is empty, so a name supplied through the
        ' Name/ParentObject constructor is kept.
        If Name.Length = 0 Then
        Name = "RoleBasedSecurityPermissions"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.RoleBasedSecurityInfo
		_ListInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions)
		' The concrete type is resolved from the interface through APP, so the collection holds
		' both the contract and its implementation; the item pair below follows the same pattern.
		_ListType = APP.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)
		_ItemType = APP.GetAPITypeForInterface(_ItemInterface)
	End Sub
	Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions.Item
		Get
			' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes -1
			' and 3 both yield Nothing, so callers must check the result.
			If nIndex >=0 and nIndex < Me.Items.Count Then Return CType(Items(nIndex), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)
			Return Nothing
        End Get
	End Property
	Public Overridable Overloads Sub Fill(ByVal PermissionId As String) Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions.Fill
		' Resetting first stops criteria from piling up across calls: Fill("12") followed by
		' Fill("15") filters only on PermissionId 15.
		Filter.Reset()
		Filter.Add("PermissionId", PermissionId)
		' This calls the parameterless base Fill.
		MyBase.Fill()
	End Sub
	''' <summary>
	''' The returned index is Count minus one after the add, so a collection holding 4 items before
	''' the call returns 4.
	''' </summary>
	Public Function Add(ByVal [Item] As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission) As Integer
		MyBase.Add(CType([Item], CALNENIX.API.Core.IBusinessObject))
		Return me.Count - 1
    End Function
	Public Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)
    End Function
	Public Overloads Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission
		' The object comes from BaseCreateNew and is marked as new, but this method never calls
		' Add, so the caller decides whether it joins the collection.
		Dim NewObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		NewObj.IsNewObjectFlag = true
		Return CType(NewObj, CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)
	End Function
	''' <summary>
	''' Shadows hides the base Remove for callers holding this type, and the item is cast to
	''' IBusinessObject before it is handed on.
	''' </summary>
	Public Shadows Sub Remove(ByVal [Item] As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission) Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermissions.Remove
		MyBase.Remove(CType([Item], CALNENIX.API.Core.IBusinessObject))
	End Sub
	Protected Overrides Sub InitializeSchema()
		Dim oPropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
		Dim oSchema As CALNENIX.API.Core.Schema = New CALNENIX.API.Core.Schema()
		' The schema is keyed by the list interface's full name, which InitializeClass sets.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Role Based Security Permission"
		oSchema.TableName = "RBS_PERMISSION"
		oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
		oPropertyInfo =  New CALNENIX.API.Core.StringValuePropertyInfo
			With oPropertyInfo
			.Name = "PermissionId"
			.ColumnName = "PERMISSION_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Permission Id"
			.Description = "This value property displays the permission ID."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 makes PermissionId the first key column; it is stored as a string of
			' at most 4 characters although the database type is int.
			.KeyPosition = 1
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "int"	
		End With
		oSchema.Add(oPropertyInfo)
		oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oPropertyInfo
			.Name = "PermissionName"
			.ColumnName = "PERMISSION_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Permission Name"
			.Description = "This value property displays the permission name."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "varchar"	
		End With
		oSchema.Add(oPropertyInfo)
		oPropertyInfo =  New CALNENIX.API.Core.StringValuePropertyInfo
			With oPropertyInfo
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Active Flag"
			.Description = "This value property displays whether the permission is active."
			.IsValueType = True
			.IsRequired = True
			' New permissions default to "Y" (active) unless a value is given.
			.DefaultValue = "Y"
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "varchar"	
		End With
		oSchema.Add(oPropertyInfo)
		oPropertyInfo =  New CALNENIX.API.Core.StringValuePropertyInfo
			With oPropertyInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "varchar"	
		End With
		oSchema.Add(oPropertyInfo)
		Dim addedOnPropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With addedOnPropertyInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Added On"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.IsRequired = True
			' The default is the server's date with no time part, fixed when the schema is built
			' rather than when each record is created.
			.DefaultValue = App.ServerDateTime.Date
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "datetime"	
		End With
		oSchema.Add(addedOnPropertyInfo)
		oPropertyInfo =  New CALNENIX.API.Core.StringValuePropertyInfo
			With oPropertyInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			' ChangedBy and ChangedOn are the only value properties not marked required, so they
			' may stay empty on records that were never modified.
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "varchar"	
		End With
		oSchema.Add(oPropertyInfo)
		Dim changedOnPropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With changedOnPropertyInfo
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "datetime"	
		End With
		oSchema.Add(changedOnPropertyInfo)
		Dim concurrencyIdPropertyInfo As CALNENIX.API.Core.DecimalValuePropertyInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo()
			With concurrencyIdPropertyInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			' The bounds allow up to 18 digits either side of zero, and the concurrency ID starts
			' at 0.
			.MinValue = -999999999999999999D
			.MaxValue = 999999999999999999D
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			.TypeRef = "numeric"	
		End With
		oSchema.Add(concurrencyIdPropertyInfo)
		Dim ObjectPermissionsPropertyInfo As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
			With ObjectPermissionsPropertyInfo
			.Name = "ObjectPermissions"
			.Type = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
			' The list property has an empty caption, unlike every value property above.
			.Caption = ""
			.Description = "This list property displays the different object permissions."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions)
			.Relationship.MinOccurs = 0
			' MinOccurs and MaxOccurs are both 0 for this child list.
			.Relationship.MaxOccurs = 0
				' Parent and child are joined on PermissionId in both collections, with values
				' propagated to source and target list items.
				.Relationship.Add(New RelationshipPair("PermissionId","PermissionId",True,Enumerations.ValuePropogationFlags.SourceAndTargetListItems))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChildCollection
			.AccessModifier = Enumerations.AccessModifiers.ReadWrite
		End With
		oSchema.Add(ObjectPermissionsPropertyInfo)
		' The finished schema is registered only after all properties have been added.
		Schemas.Add(oSchema)
	End Sub
	''' <summary>
	''' Property descriptors come from the item implementation type resolved through APP. A public
	''' static PropertyDescriptors method is looked for first, with FlattenHierarchy so that one
	''' declared on a base class is also found. If none exists, standard TypeDescriptor reflection
	''' is used.
	''' </summary>
	Public shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim T as System.Type
		Dim F As System.Reflection.MethodInfo
		T = APP.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission))
		F = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If (F Is Nothing) Then
			' With no custom method, the descriptors are the item type's public properties as
			' TypeDescriptor reports them.
			Return System.ComponentModel.TypeDescriptor.GetProperties(T)
		Else
			' The method is static, so it is invoked with no target instance and no arguments, and
			' the result is cast to a descriptor collection.
			Return CType(F.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function
End Class
End Namespace

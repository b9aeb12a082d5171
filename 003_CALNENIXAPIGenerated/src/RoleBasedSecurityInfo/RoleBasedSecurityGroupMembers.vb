' Defines a typed collection of role based security group member objects on top of the core
' business-object collection. InitializeClass maps the list and item interfaces to their concrete
' API types. InitializeSchema describes the RBS_GROUP_MEMBER table columns and the
' object-permissions child list. The typed Item, Add, AddNew, CreateNew and Remove members cast
' between the base collection and the item interface, Fill limits loading to one UniqueId, and the
' shared PropertyDescriptors function uses the item type's own descriptor list when that type
' provides one.
Namespace RoleBasedSecurityInfo
	
	''' <summary>
	''' A collection of Role Based Security Group Member objects
	''' </summary>
	<System.Serializable(), _
	 System.ComponentModel.Bindable(True), _
	 System.ComponentModel.ListBindable(True), _
	 System.ComponentModel.Description("A collection of Role Based Security Group Member objects")> _
	Public Class RoleBasedSecurityGroupMembers
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers

		' Type declaration
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and organization-unit IDs straight to the base constructor,
		''' which decides how they are used.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the collection as a named child of ParentObject; InitializeClass keeps a
		''' supplied non-empty Name.
		''' </summary>
		Public Sub New(Name As String, ParentObject As API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
									 context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Only an empty Name is replaced, so a name given to the (Name, ParentObject)
			' constructor is kept; Length is read directly, so Name must not be Nothing at this
			' point.
			If Me.Name.Length = 0 Then Me.Name = "RoleBasedSecurityGroupMembers"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.RoleBasedSecurityInfo
			Me._ListInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers)
			' The concrete list and item types are looked up from their interfaces instead of
			' being fixed, so _ListType and _ItemType hold whatever Global.App returns for each
			' interface.
			Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)
			Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		' Item property.
		Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember
			Get
				' Out-of-range indexes return Nothing instead of throwing: with three items,
				' indexes 0 to 2 return members, while -1 and 3 both return Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)
				Return Nothing
			End Get
		End Property

		' Fill method.
		Public Overridable Overloads Sub Fill(UniqueId As String)
			' Reset clears earlier filter entries, so this load matches on UniqueId alone and does
			' not combine with criteria left from a previous Fill.
			Me.Filter.Reset()
			Me.Filter.Add("UniqueId", UniqueId)
			' The parameterless base Fill runs the load with the filter just built.
			Me.Fill()
		End Sub

		' Add/create method.
		Public Shadows Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember) As Integer Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers.Add
			MyBase.Add(Item)
			' Returns Count - 1 after the base Add, the position of the last item: a collection
			' that held 4 items before the call returns 4.
			Return Me.Count - 1
		End Function
		Public Shadows Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers.AddNew
			' The base result is cast to the item interface; if the object does not implement it,
			' DirectCast throws.
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)
		End Function
		Public Overloads Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers.CreateNew
			Dim o As CALNENIX.API.Core.IBusinessObject

			o = MyBase.BaseCreateNew
			' The flag is set after BaseCreateNew returns, so the object is already marked as new
			' when the caller receives it.
			o.IsNewObjectFlag = True
			Return DirectCast(o, CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)
		End Function

		' Remove method.
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember) Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers.Remove
			MyBase.Remove(Item)
		End Sub

		' Initialize Methods
		Protected Overrides Sub InitializeSchema()
			' Builds a single schema for the RBS_GROUP_MEMBER table by adding each property
			' description in turn, then registers the finished schema with the base class.
			Dim oInfo As CALNENIX.API.Core.ISchema
			Dim vpInfo As CALNENIX.API.Core.StringValuePropertyInfo
			Dim dvpInfo As CALNENIX.API.Core.DateValuePropertyInfo
			Dim dvpInfo2 As CALNENIX.API.Core.DateValuePropertyInfo
			Dim dcvpInfo As CALNENIX.API.Core.DecimalValuePropertyInfo
			Dim vpInfo2 As CALNENIX.API.Core.StringValuePropertyInfo
			Dim pInfo As CALNENIX.API.Core.ListPropertyInfo

			' Set schema.
			oInfo = New CALNENIX.API.Core.Schema
			' The schema name comes from _ListInterface, which InitializeClass sets, so that field
			' must be assigned before this method runs.
			oInfo.Name = Me._ListInterface.FullName
			oInfo.ItemCaption = "Role Based Security Group Member"
			oInfo.TableName = "RBS_GROUP_MEMBER"
			oInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' UniqueId property.
			vpInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With vpInfo
				.Name = "UniqueId"
				.ColumnName = "UNIQUE_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Unique Id"
				.Description = "This value property displays the unique ID."
				.IsValueType = True
				.IsRequired = True
				' UniqueId is the only property given a KeyPosition, which makes it the single key
				' column, at position 1.
				.KeyPosition = 1
				.MaxLength = 4
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "int"
			End With
			oInfo.Add(vpInfo)

			' GroupId property.
			vpInfo2 = New CALNENIX.API.Core.StringValuePropertyInfo
			With vpInfo2
				.Name = "GroupId"
				.ColumnName = "GROUP_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Group Id"
				.Description = "This value property displays the group ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 4
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "int"
			End With
			oInfo.Add(vpInfo2)

			' UserId property.
			vpInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With vpInfo
				.Name = "UserId"
				.ColumnName = "USER_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "User Id"
				.Description = "This value property displays the user ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "varchar"
			End With
			oInfo.Add(vpInfo)

			' Added By property.
			vpInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With vpInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "varchar"
			End With
			oInfo.Add(vpInfo)

			' Added On property.
			dvpInfo = New CALNENIX.API.Core.DateValuePropertyInfo
			With dvpInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.IsRequired = True
				' The default is the server's date with the time set to midnight, read once when
				' this schema is built.
				.DefaultValue = Global.App.ServerDateTime.Date
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "datetime"
			End With
			oInfo.Add(dvpInfo)

			' ChangedBy property.
			vpInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With vpInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "varchar"
			End With
			oInfo.Add(vpInfo)

			' ChangedOn property.
			dvpInfo2 = New CALNENIX.API.Core.DateValuePropertyInfo
			With dvpInfo2
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "datetime"
			End With
			oInfo.Add(dvpInfo2)

			' ConcurrencyId property.
			dcvpInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo
			With dcvpInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				' The allowed range is 18 nines on either side of zero, from -999999999999999999
				' to 999999999999999999.
				.MinValue = -999999999999999999D
				.MaxValue = 999999999999999999D
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "numeric"
			End With
			oInfo.Add(dcvpInfo)

			' ObjectPermissions is a child list rather than a column, so no ColumnName is set for
			' it.
			pInfo = New CALNENIX.API.Core.ListPropertyInfo
			With pInfo
				.Name = "ObjectPermissions"
				.Type = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions)
				.PropertyType = Enumerations.PropertyTypeEnum.InternalList
				.Caption = ""
				.Description = "This list property displays the object permissions."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Pairs this member's UniqueId with GroupId on the permissions side, in a
				' one-to-many relationship: one member row to many permission rows, with the
				' AddOnly propagation flag.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UniqueId", "GroupId", True, Enumerations.ValuePropogationFlags.AddOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.[ReadOnly]
			End With
			oInfo.Add(pInfo)

			' Adds the finished schema, with all nine property descriptions, to the base Schemas.
			MyBase.Schemas.Add(oInfo)
		End Sub

		' Functions
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim memberInfo As Reflection.MethodInfo
			Dim itemType As Type

			' Looks for a public static PropertyDescriptors on the item type, inherited ones
			' included through FlattenHierarchy, and invokes it with no instance and no arguments;
			' ReportingUserSetup's ordered version is an example of such a method.
			itemType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember))
			memberInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
			' Get item type property descriptors.
			If memberInfo Is Nothing Then
				' Fallback when the item type has no such method: the standard TypeDescriptor set
				' for the item type, with no custom ordering.
				Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
			Else
				' Get object property descriptor.
				Return DirectCast(memberInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

	End Class
End Namespace

' A serializable, bindable collection of security user group business objects, each identified by
' organization, org unit and user group. InitializeClass sets a default name and namespace and
' resolves the concrete list and item types for their interfaces through App. InitializeSchema
' then describes the SEC_USER_GROUP table and five child lists, all keyed on the same three
' values. Fill clears the inherited filter, sets those three keys and loads through the base Fill.
' Items enter through Add, AddNew or CreateNew, and the typed indexer returns Nothing for an
' out-of-range position.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Shared

Namespace SecurityInfo

	''' <summary>
	''' The Serializable attribute works together with the SerializationInfo constructor below, and
	''' the ListBindable and Bindable attributes let designers and data-bound controls use the
	''' collection as a list source.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("A collection of SecurityUserGroup objects.")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	Public Class SecurityUserGroups
		Inherits BusinessObjectCollection
		Implements ISecurityUserGroups

		' Constructors
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' InitializeClass replaces Name only when it is empty, so a non-empty name passed here
		''' survives, provided it is set before InitializeClass runs.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' The serialization runtime calls this constructor to rebuild the collection; it only
		''' forwards to the base.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' A collection that already has a name, such as "Groups", keeps it; only an empty name
			' gets the default.
			If Me.Name.Length = 0 Then
				Me.Name = "SecurityUserGroups"
			End If
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SecurityInfo

			' InitializeSchema reads _ListInterface.FullName, so this assignment must happen
			' before the schema is built, or that read hits Nothing.
			Me._ListInterface = GetType(ISecurityUserGroups)
			' The concrete classes come from App at run time rather than being named here, so the
			' stored types follow whatever App maps each interface to.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(ISecurityUserGroup)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub


		''' <summary>
		''' With three items, index 2 returns the third item, while index 3 or -1 returns Nothing
		''' instead of raising an exception.
		''' </summary>
		Public Default ReadOnly Property Item(nIndex As Integer) As ISecurityUserGroup Implements ISecurityUserGroups.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), ISecurityUserGroup)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' The filter is reset first so conditions left from an earlier Fill do not narrow this
		''' one. The filter names must match the property names declared in InitializeSchema.
		''' </summary>
		Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserGroup As String) Implements ISecurityUserGroups.Fill
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("UserGroup", UserGroup)
			Me.Fill()
		End Sub

		''' <summary>
		''' The returned position is Count - 1 read after the add, so adding to a collection that
		''' holds two items returns 2.
		''' </summary>
		Public Function Add(Item As ISecurityUserGroup) As Integer Implements ISecurityUserGroups.Add
			MyBase.Add(Item)

			Return Me.Count - 1
		End Function

		Public Function AddNew() As ISecurityUserGroup Implements ISecurityUserGroups.AddNew
			' The cast reaches the BindingList(Of IBusinessObject) AddNew, which both creates the
			' item and places it in the list, and also raises the list's AddingNew event.
			Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), ISecurityUserGroup)
		End Function

		''' <summary>
		''' Shadows the base CreateNew so callers get the typed interface. The item is flagged as a
		''' new object before it is returned.
		''' </summary>
		Public Shadows Function CreateNew() As ISecurityUserGroup Implements ISecurityUserGroups.CreateNew
			Dim obj As IBusinessObject = Me.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, ISecurityUserGroup)
		End Function

		Public Sub Remove(Item As ISecurityUserGroup) Implements ISecurityUserGroups.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds the one schema for this collection: the table's value columns first, then the
		''' child lists. It is named after the list interface's full name.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim sc As ISchema = New Schema
			sc.Name = Me._ListInterface.FullName
			sc.ItemCaption = "Security User Group"
			sc.TableName = "SEC_USER_GROUP"
			sc.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and UserGroup form the
			' composite key in that order. These are the same three names Fill filters on and each
			' child relationship pairs up.
			Dim pi As New StringValuePropertyInfo()
			With pi
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				' IDs are limited to eight characters and stored in upper case. Immutable access
				' is applied here and on every other property in this schema.
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCharacters
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "ORG"
			End With
			sc.Add(pi)

			pi = New StringValuePropertyInfo()
			With pi
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCharacters
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "ORG"
			End With
			sc.Add(pi)

			pi = New StringValuePropertyInfo()
			With pi
				.Name = "UserGroup"
				.ColumnName = "USER_GROUP"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "User Group"
				.Description = "This value property displays the user group."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				' A user group may be up to 30 characters, longer than the eight allowed for the
				' organization and org unit IDs.
				.MaxLength = 30
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCharacters
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "GROUP_CODE"
			End With
			sc.Add(pi)

			' The description is required but has no KeyPosition, so it is not part of the key. It
			' also has no capitalization rule, unlike the key and user columns.
			pi = New StringValuePropertyInfo()
			With pi
				.Name = "UserGroupDescription"
				.ColumnName = "USER_GROUP_DESCR"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Description"
				.Description = "This value property displays the user group's description."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 40
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "varchar"
			End With
			sc.Add(pi)

			' This flag is the only Boolean column and is not marked required.
			Dim boolPI As New BooleanValuePropertyInfo
			With boolPI
				.Name = "AllowCompanyChangeFlag"
				.ColumnName = "ALLOW_COMPANY_CHANGE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Allow Company Change"
				.Description = "This value rpoperty allows for the setting of the Allow Company Change flag."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			sc.Add(boolPI)


			' The audit columns come in pairs for add and change. AddedBy is required, while
			' ChangedBy is not, so a row that has never been modified can leave it empty.
			pi = New StringValuePropertyInfo()
			With pi
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCharacters
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "USER_ID"
			End With
			sc.Add(pi)

			Dim datePI As New DateValuePropertyInfo
			With datePI
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			sc.Add(datePI)

			pi = New StringValuePropertyInfo()
			With pi
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCharacters
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "USER_ID"
			End With
			sc.Add(pi)

			datePI = New DateValuePropertyInfo
			With datePI
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			sc.Add(datePI)


			' ConcurrencyId accepts values from 0 up to the twelve-digit maximum set below.
			Dim lpi = New LongValuePropertyInfo()
			With lpi
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
				.TypeRef = "CONCURRENCY_ID"
			End With
			sc.Add(lpi)

			' Each child list below is a composition owned by the user group. Its three
			' RelationshipPair entries map the parent's key properties to same-named properties on
			' the child, with propagation set to All. MinOccurs and MaxOccurs are both 0 on every
			' list.
			Dim lstPi As New ListPropertyInfo()
			With lstPi
				.Name = "GroupMembers"
				.Type = GetType(ISecurityGroupMembers)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the different group members."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ISecurityGroupMembers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("UserGroup", "UserGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
			End With
			sc.Add(lstPi)

			lstPi = New ListPropertyInfo()
			With lstPi
				.Name = "GroupPrivileges"
				.Type = GetType(ISecurityGroupPrivileges)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the group's privileges."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ISecurityGroupPrivileges)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("UserGroup", "UserGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
			End With
			sc.Add(lstPi)

			' The triple "s" in this name matches the ISecurityMenuGroupAccesss interface, so any
			' rename must cover both.
			lstPi = New ListPropertyInfo()
			With lstPi
				.Name = "MenuGroupAccesss"
				.Type = GetType(ISecurityMenuGroupAccesss)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the menu group access."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ISecurityMenuGroupAccesss)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("UserGroup", "UserGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
			End With
			sc.Add(lstPi)

			' The application code and meta data query view lists come from the ApplicationInfo
			' and MetaDataInfo namespaces imported above. They still link on the same three
			' security keys.
			lstPi = New ListPropertyInfo()
			With lstPi
				.Name = "ApplicationCodeSecurities"
				.Type = GetType(IApplicationCodeSecurities)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the application code securities."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IApplicationCodeSecurities)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("UserGroup", "UserGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
			End With
			sc.Add(lstPi)

			lstPi = New ListPropertyInfo()
			With lstPi
				.Name = "MetaDataQueryViewSecurities"
				.Type = GetType(IMetaDataQueryViewSecurities)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the meta data query view securities."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMetaDataQueryViewSecurities)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New RelationshipPair("UserGroup", "UserGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
			End With
			sc.Add(lstPi)

			' None of the property definitions above take effect until the finished schema is
			' added to Schemas.
			Me.Schemas.Add(sc)
		End Sub

		''' <summary>
		''' Resolves the concrete item type and looks for a public static PropertyDescriptors method
		''' on it, including inherited ones because of FlattenHierarchy. If none exists, it falls
		''' back to the type's reflected properties.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim o As Type = App.GetAPITypeForInterface(GetType(ISecurityUserGroup))
			Dim mi As System.Reflection.MethodInfo = o.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(o)
			Else
				' Invoke returns Object, which is handed back as the declared collection type, so
				' a found method must return a PropertyDescriptorCollection.
				Return mi.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class

End Namespace

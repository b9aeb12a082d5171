' A typed collection of organization-membership records, each linking a user id to an organization
' id and an organization unit id, built on BusinessObjectCollection. InitializeClass names the
' collection and resolves the concrete list and item types from their interfaces through
' [Global].App. InitializeSchema then describes the backing table, its three-part key, audit
' columns, related lists and lookup properties, and adds that description to Me.Schemas. Fill
' narrows the shared Filter to one membership key and hands off to the base Fill. The typed Item,
' Add, AddNew, CreateNew and Remove members cast between the member interface and IBusinessObject,
' so callers never handle the base type directly.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

''' <summary>
''' A collection of Persona Security Organization Members
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Persona Security Organization Members")> _
Public Class PersonaSecurityOrganizationMembers
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers

#Region "Constructor"
	
	''' <summary>
	''' Each constructor only forwards its arguments to the matching base constructor and sets no
	''' state of its own.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	
	''' <summary>
	''' InitializeClass replaces Name only when it is empty, so a non-empty name passed here is not
	''' replaced by that method.
	''' </summary>
	Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor in the SerializationInfo/StreamingContext pattern that goes with
	''' the Serializable attribute; the base restores the state.
	''' </summary>
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the identity and type information that later steps read. InitializeSchema builds its
	''' schema name from _ListInterface.FullName, so _ListInterface has to be set before the schema
	''' is built.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then
			Me.Name = "PersonaSecurityOrganizationMembers"
		End If 
		' Tags the collection with its area in the framework's namespace enumeration.
		CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
		_ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
		' Maps the interface to the concrete class registered for it in the application, so the
		' list and item types are decided at run time rather than fixed here.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#End Region 

#Region "Overloaded Properties"

	''' <summary>
	''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. With three
	''' items, indexes 0 to 2 return the cast item, while 3 or -1 return Nothing.
	''' </summary>
	Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember
		Get
			If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
			Return Nothing
		End Get
	End Property

#End Region 

#Region "Fill Methods"

	''' <summary>
	''' Loads the members matching one user, organization and organization unit by writing the three
	''' key values into Filter and then calling the parameterless base Fill, which reads that filter
	''' state.
	''' </summary>
	Public Overridable Overloads Sub Fill(UserId As String, OrganizationId As String, OrganizationUnitId As String) 
		' Clears earlier criteria first; without this, conditions from a previous Fill call would
		' stay in the filter alongside the new ones.
		Filter.Reset()
		Filter.Add("UserId", UserId)
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		' Arguments pass through unchanged, so they are matched as given even though the key
		' properties are declared upper-case in the schema.
		Fill()
	End Sub 

#End Region

#Region "Add/Remove/Create Methods"

	''' <summary>
	''' Returns the new item's index as Count - 1 after the base Add. A collection of 2 items
	''' becomes 3 and the call returns 2.
	''' </summary>
	Public Overloads Function Add(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember) As Integer
	    MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
		Return Count - 1 
	End Function

	''' <summary>
	''' Casts the base AddNew result to the member interface; the base decides how the new item is
	''' created and stored.
	''' </summary>
	Public Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember
		Return CType(MyBase.AddNew, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
	End Function
	
	''' <summary>
	''' The one member here bound to the interface's CreateNew. It gets an object from BaseCreateNew
	''' and marks it as new before returning it typed.
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers.CreateNew
		Dim o As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
		o.IsNewObjectFlag = True
		Return CType(o, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
	End Function

	''' <summary>
	''' Casts to IBusinessObject so the base Remove receives the type it works with.
	''' </summary>
	Public Overloads Sub Remove(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
		MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub

#End Region 

#Region "Initialize Schema"

	''' <summary>
	''' Builds the single schema for this collection, adding properties in a fixed order, and
	''' registers it at the end. It reads _ListInterface, which InitializeClass sets.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim _Schema As ISchema = New Schema
		Dim propInfo As StringValuePropertyInfo
		Dim propInfo1 As ListPropertyInfo
		Dim propInfo2 As ListPropertyInfo
		Dim propInfo4 As DateValuePropertyInfo
		Dim propInfo5 As ListPropertyInfo
		Dim propInfo8 As DateValuePropertyInfo
		Dim propInfo9 As LongValuePropertyInfo
		Dim propInfo10 As BooleanValuePropertyInfo
		Dim propInfo11 As ListPropertyInfo
		Dim propInfo12 As ListPropertyInfo
		Dim propInfo13 As StringValuePropertyInfo
		Dim propInfo14 As ObjectValuePropertyInfo
		Dim propInfo16 As StringValuePropertyInfo
		Dim propInfo17 As ObjectValuePropertyInfo

		_Schema.Name = _ListInterface.FullName
		_Schema.ItemCaption = "PersonaSecurity Organization Member"
		' Maps the collection to the PSM_ORGUNIT_MEMBER table; ColumnName on each data property
		' gives the column it maps to.
		_Schema.TableName = "PSM_ORGUNIT_MEMBER"
		_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region "User Id"

		propInfo = New StringValuePropertyInfo()
		With propInfo
			.Name = "UserId"
			.ColumnName = "USER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "User Id"
			.Description = "This value property displays the user ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			' KeyPosition 1, 2 and 3 make UserId, OrganizationId and OrganizationUnitId a
			' composite key in that order. IsReadOnly.OnUpdate marks each key part read-only on
			' update.
			.KeyPosition = 1
			' UserId is limited to 20 characters and upper-cased; the organization key parts below
			' set no MaxLength.
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.None
			.TypeRef = "USER_ID"
		End With
		_Schema.Add(propInfo)

#End Region 

#Region "General Information"

		propInfo = New StringValuePropertyInfo()
		With propInfo
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 2
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.None
			' Both organization key parts share the ORG type reference, while the user and
			' audit-user fields use USER_ID.
			.TypeRef = "ORG"
		End With
		_Schema.Add(propInfo)

		propInfo = New StringValuePropertyInfo()
		With propInfo
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 3
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.None
			.TypeRef = "ORG"
		End With
		_Schema.Add(propInfo)

		' AddedBy and AddedOn are marked required, while ChangedBy and ChangedOn below are not.
		propInfo = New StringValuePropertyInfo()
		With propInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.None
			.TypeRef = "USER_ID"
		End With
		_Schema.Add(propInfo)

		propInfo4 = New DateValuePropertyInfo()
		With propInfo4
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.None
			.TypeRef = "datetime"
		End With
		_Schema.Add(propInfo4)

		propInfo = New StringValuePropertyInfo()
		With propInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.None
			.TypeRef = "USER_ID"
		End With
		_Schema.Add(propInfo)

		propInfo8 = New DateValuePropertyInfo()
		With propInfo8
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
			.TypeRef = "datetime"
		End With
		_Schema.Add(propInfo8)

		' ConcurrencyId is bounded to plus or minus 999,999,999,999, which lies well inside the
		' Long range.
		propInfo9 = New LongValuePropertyInfo()
		With propInfo9
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.None
			.TypeRef = "CONCURRENCY_ID"
		End With
		_Schema.Add(propInfo9)

		' DefaultFlag starts as False unless it is set, and its type reference is YES_NO.
		propInfo10 = New BooleanValuePropertyInfo()
		With propInfo10
			.Name = "DefaultFlag"
			.ColumnName = "DEFAULT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Is Default Organization?"
			.Description = "This value property displays whether this will be the default."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.None
			.TypeRef = "YES_NO"
		End With
		_Schema.Add(propInfo10)

		' MemberGroups is a parent-child list whose child rows are paired with this row on all
		' three key property names, each pair using the Update propagation flag.
		propInfo11 = New ListPropertyInfo()
		With propInfo11
			.Name = "MemberGroups"
			.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Member Groups"
			.Description = "This list property displays the different member groups."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Update))
			.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo11)

		' MemberPersonas is paired the same way as MemberGroups, on UserId, OrganizationId and
		' OrganizationUnitId.
		propInfo12 = New ListPropertyInfo()
		With propInfo12
			.Name = "MemberPersonas"
			.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Member Personas"
			.Description = "This list property displays the different member personas."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Update))
			.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo12)

		' AllGroups is a supporting list paired only on OrganizationId and OrganizationUnitId. It
		' therefore covers every group of the organization unit, not only those linked to this
		' user.
		propInfo1 = New ListPropertyInfo()
		With propInfo1
			.Name = "AllGroups"
			.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "All Groups"
			.Description = "This list property displays all of the different groups."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Update))
			.Relationship.RelationshipType = RelationshipTypeEnum.Supporting
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo1)

		' AllPersonas is paired the same way as AllGroups: by organization and unit only.
		propInfo2 = New ListPropertyInfo()
		With propInfo2
			.Name = "AllPersonas"
			.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "All Personas"
			.Description = "This list property displays all of the different personas."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Update))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Update))
			.Relationship.RelationshipType = RelationshipTypeEnum.Supporting
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo2)

		' UserInfo is typed as a single IPersonaSecurityUser but is resolved through the
		' IPersonaSecurityUsers collection, paired on UserId with MaxOccurs set to 1.
		propInfo5 = New ListPropertyInfo()
		With propInfo5
			.Name = "UserInfo"
			.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "User Information"
			.Description = "This list property displays information about the user."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(new RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.Update))
			.Relationship.RelationshipType = RelationshipTypeEnum.Supporting
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo5)

		' OrganizationName and OrganizationUnitName set no ColumnName, unlike the properties
		' above, so no table column is mapped to them here.
		propInfo13 = New StringValuePropertyInfo()
		With propInfo13
			.Name = "OrganizationName"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Name"
			.Description = "This transient property displays the organization's name."
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo13)

		propInfo16 = New StringValuePropertyInfo()
		With propInfo16
			.Name = "OrganizationUnitName"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Unit Name"
			.Description = "This value property displays the Org Unit's name."
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo16)

		' OrganizationUnitInfo and OrganizationInfo hold objects of the application-area
		' organization interfaces and, like the names above, map to no column.
		propInfo17 = New ObjectValuePropertyInfo()
		With propInfo17
			.Name = "OrganizationUnitInfo"
			.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "OrganizationUnitInfo"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo17)

		propInfo14 = New ObjectValuePropertyInfo()
		With propInfo14
			.Name = "OrganizationInfo"
			.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganization)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "OrganizationInfo"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
		End With
		_Schema.Add(propInfo14)

#End Region

		' Adds the finished schema to the collection's Schemas.
		Me.Schemas.Add(_Schema)

	End Sub


#End Region
	
	''' <summary>
	''' Shared, so it works without an instance. It resolves the concrete item type, looks for a
	''' public static PropertyDescriptors method on it and invokes that method. If no such method
	''' exists, it falls back to TypeDescriptor.GetProperties on the type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	Dim method As System.Reflection.MethodInfo
	Dim ifType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember))
	' FlattenHierarchy lets the lookup also find a public static method declared on a base class
	' of the item type.
	method = ifType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
	If method Is Nothing Then
		Return System.ComponentModel.TypeDescriptor.GetProperties(ifType)
	End If
	' Invoke with a Nothing target calls the static method with no arguments. CType throws
	' InvalidCastException if the result is not a PropertyDescriptorCollection.
	Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
End Function

End Class

End Namespace

' Holds a list of Persona Security Access-point Permission objects on top of
' BusinessObjectCollection and describes how they map to the PSM_Accesspoint_PERMISSION table.
' InitializeClass records the list and item interfaces and resolves concrete types from them
' through App.GetAPITypeForInterface. InitializeSchema declares the column mappings, the four-part
' key (group, access point, organization, organization unit), two relationships and three
' properties with no column. Fill turns the four key values into filter criteria before the base
' load runs. The Add, AddNew, CreateNew and Remove members, the indexer and the shared
' PropertyDescriptors function all delegate to the base collection or the resolved item type,
' casting results to the item interface.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Constants
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo
	''' <summary>
	''' Persona Security Access-point Permission object collection
	''' </summary>
	<Serializable()> _
	<Bindable(True)> _
	<DESCRIPTION("A collection of Persona Security Access-point Permission objects")> _
	<ListBindable(True)> _
	Public Class PersonaSecurityAccesspointPermissions : Inherits BusinessObjectCollection : Implements IPersonaSecurityAccesspointPermissions

#Region "  Constructors  "
		''' <summary>
		''' Default constructor for PersonaSecurityAccesspointPermissions object
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
		End Sub
		''' <summary>
		''' Creates a new PersonaSecurityAccesspointPermissions object with a specified OrgId and OrgUnitId.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Passes the organization and organization unit identifiers straight to the base
			' collection constructor; this class adds no handling of its own.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Creates a Persona Security Access-point Permission object collection with a specific name.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			' Creates a named collection tied to a parent object; a non-empty Name given here
			' survives InitializeClass, which only fills in a default.
			MyBase.New(Name, ParentObject)
		End Sub
        ''' <summary>
        ''' Initializes the Persona Security Access-point Permission object collection
        ''' </summary>
        ''' <remarks></remarks>
		Protected Overrides Sub InitializeClass()
		' Assigns the default collection name only when none has been set, so a name passed
		' through the named constructor is not overwritten.
		If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityAccesspointPermissions"
			MyBase.CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
			MyBase._ListInterface = GetType(IPersonaSecurityAccesspointPermissions)
			' The concrete list type is looked up from _ListInterface, so the interface must be
			' assigned on the line above before this lookup runs.
			MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
			MyBase._ItemInterface = GetType(IPersonaSecurityAccesspointPermission)
			' As with the list type, the item interface is set first and the concrete item type is
			' resolved from it; CreateNew and PropertyDescriptors depend on the same
			' interface-to-type resolution.
			MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
		End Sub
		''' <summary>
		''' Constructor required by the serialization engine (because the class implements ISerializable) 
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Rebuilds the collection from serialized data by delegating entirely to the base
			' deserialization constructor.
			MyBase.New(info, context)
		End Sub
#End Region

		#Region "  Item Property  "
		''' <summary>
		''' Gets the Persona Security Access-point Permission object at the specified index, or Nothing
		''' if the index is out of range.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<System.Runtime.CompilerServices.IndexerName("Item")> _
		Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityAccesspointPermission Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions.Item
			Get
				' Out-of-range indexes return Nothing instead of raising an error. With three
				' items, indexes 0 to 2 return objects, while -1 or 3 return Nothing. Both
				' comparisons are safe to evaluate even though And does not short-circuit.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IPersonaSecurityAccesspointPermission)
				Else : Return Nothing
				End If
			End Get
		End Property
		#End Region

#Region "  Fill Methods  "
		''' <summary>
		''' Loads the collection with the Persona Security Access-point Permission object.
		''' </summary>
		''' <param name="GroupId">The primary key to the Persona Security Access-point Permission object.</param>
		''' <remarks>If no Persona Security Access-point Permission objects exist in the database, the collection will be empty.</remarks>
		Public Overridable Overloads Sub Fill(ByVal GroupId As String, ByVal AccesspointCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
			' The filter is reset before the four key criteria are added, and all criteria are in
			' place before the base Fill is called.
			MyBase.Filter.Reset()
			' The four filter names match the four schema properties that have KeyPosition 1 to 4,
			' so supplying all four values selects rows by their full key.
			MyBase.Filter.Add("GroupId", GroupId)
			MyBase.Filter.Add("AccesspointCode", AccesspointCode)
			MyBase.Filter.Add("OrganizationId", OrganizationId)
			MyBase.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			MyBase.Fill()
		End Sub
		#End Region

#Region "  Add/Remove Methods  "
		''' <summary>
		''' Adds a Persona Security Access-point Permission object to the collection.
		''' </summary>
		''' <param name="Item">The Persona Security Access-point Permission object.</param>
		''' <remarks></remarks>
		<CLSCompliant(False)> _
		Overloads Function Add(ByVal Item As IPersonaSecurityAccesspointPermission) As Integer Implements IPersonaSecurityAccesspointPermissions.Add
			MyBase.Add(Item)
			' Reports the position of the added item as Count - 1. If the collection held two
			' items, Count becomes 3 after the add and the method returns 2.
			Return Count - 1
		End Function
		''' <summary>
		''' Adds a Persona Security Access-point Permission object to the collection and sets the default values and notifies the parent of the change. 
		''' </summary>
		''' <remarks></remarks>
		<CLSCompliant(False)> _
		Function AddNew() As IPersonaSecurityAccesspointPermission Implements IPersonaSecurityAccesspointPermissions.AddNew
			' The base AddNew produces the object; this wrapper only casts it to the item
			' interface.
			Return CType(MyBase.AddNew(), IPersonaSecurityAccesspointPermission)
		End Function
		''' <summary>
		''' Creates a new, default, Persona Security Access-point Permission object, but does not add that object to the collection.
		''' </summary>
		''' <remarks></remarks>
		<CLSCompliant(False)> _
		Function CreateNew() As IPersonaSecurityAccesspointPermission Implements IPersonaSecurityAccesspointPermissions.CreateNew
			' Builds a default object through the base class without inserting it into the
			' collection. A caller who wants it in the list must pass it to Add.
			Dim aPersonaSecurityAccesspointPermission As IBusinessObject = MyBase.BaseCreateNew
			' Marks the detached object as new before it is returned to the caller.
			aPersonaSecurityAccesspointPermission.IsNewObjectFlag = True
			Return CType(aPersonaSecurityAccesspointPermission, IPersonaSecurityAccesspointPermission)
		End Function
		''' <summary>
		''' Removes a Persona Security Access-point Permission object from the collection.
		''' </summary>
		''' <param name="Item">The Persona Security Access-point Permission object to be removed.</param>
		''' <remarks></remarks>
		<CLSCompliant(False)> _
		Overloads Sub Remove(ByVal Item As IPersonaSecurityAccesspointPermission) Implements IPersonaSecurityAccesspointPermissions.Remove
			MyBase.Remove(Item)
		End Sub
		#End Region

#Region "  Schema Information  "
        ''' <summary>
        ''' Loads the PersonaSecurityAccesspointPermissions schema information
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()
            ' The schema is named after the full name of the list interface and is bound to a
            ' database table instead of another kind of database object.
            Dim aSchema As ISchema = New Schema
            aSchema.Name = MyBase._ListInterface.FullName
            aSchema.ItemCaption = "Persona Security Access-point Permission"
            aSchema.TableName = "PSM_Accesspoint_PERMISSION"
            aSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' GroupId is the first key column: it is required, limited to 30 characters, stored in
            ' upper case and read-only on update.
            Dim aGroupIdPropertyInfo As New StringValuePropertyInfo
            With aGroupIdPropertyInfo
                .Name = "GroupId"
                .ColumnName = "GROUP_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Group Id"
                .Description = "This value property displays the group ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 30
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "GROUP_CODE"
            End With
            aSchema.Add(aGroupIdPropertyInfo)

            ' AddedBy and AddedOn are required audit fields mapped to ADDOPER and ADDDATE. The
            ' ChangedBy and ChangedOn fields that follow use MODOPER and MODDATE and are not
            ' marked required.
            Dim aAddedByPropertyInfo As New StringValuePropertyInfo
            With aAddedByPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aAddedByPropertyInfo)

            Dim aAddedOnPropertyInfo As New DateValuePropertyInfo
            With aAddedOnPropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = 1
                .TypeRef = "datetime"
            End With
            aSchema.Add(aAddedOnPropertyInfo)

            Dim aChangedByPropertyInfo As New StringValuePropertyInfo
            With aChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aChangedByPropertyInfo)

            Dim aChangedOnPropertyInfo As New DateValuePropertyInfo
            With aChangedOnPropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = 1
                .TypeRef = "datetime"
            End With
            aSchema.Add(aChangedOnPropertyInfo)

            ' The concurrency value is required and limited to plus or minus 999,999,999,999,
            ' which fits well within the Int64 type declared for it.
            Dim aConcurrencyIdPropertyInfo As New LongValuePropertyInfo
            With aConcurrencyIdPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = 1
                .TypeRef = "CONCURRENCY_ID"
            End With
            aSchema.Add(aConcurrencyIdPropertyInfo)

            ' AccesspointCode is the second key column: it is required, read-only on update,
            ' capped at 24 characters and stored in upper case.
            Dim aAccesspointCodePropertyInfo As New StringValuePropertyInfo
            With aAccesspointCodePropertyInfo
                .Name = "AccesspointCode"
                .ColumnName = "Accesspoint_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Access-point Code"
                .Description = "This value property displays the access point code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "CODE_CODE"
            End With
            aSchema.Add(aAccesspointCodePropertyInfo)

            ' OrganizationId and the OrganizationUnitId that follows are key positions 3 and 4.
            ' Unlike the other string keys, neither sets a MaxLength.
            Dim aOrganizationIdPropertyInfo As New StringValuePropertyInfo
            With aOrganizationIdPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "ORG"
            End With
            aSchema.Add(aOrganizationIdPropertyInfo)

            Dim aOrganizationUnitIdPropertyInfo As New StringValuePropertyInfo
            With aOrganizationUnitIdPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "OrganizationUnitId"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = 1
                .TypeRef = "ORG"
            End With
            aSchema.Add(aOrganizationUnitIdPropertyInfo)

            ' Links each permission to at most one access-point record (MinOccurs 0, MaxOccurs 1)
            ' by matching AccesspointCode on both sides. The value propagates as read-only, and
            ' the relationship is an aggregation.
            Dim aAccesspointInfoListPropertyInfo As New ListPropertyInfo
            With aAccesspointInfoListPropertyInfo
                .Name = "AccesspointInfo"
                .Type = GetType(IPersonaSecurityAccesspoint)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Access-point Information"
                .Description = "This list property displays information about the access point."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityAccesspoints)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("AccesspointCode", "AccesspointCode", True, ValuePropogationFlags.ReadOnly))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = 1
            End With
            aSchema.Add(aAccesspointInfoListPropertyInfo)

            ' Links each permission to at most one group. The match needs all three pairs to
            ' agree: GroupId, OrganizationId and OrganizationUnitId. Together these pairs cover
            ' three of the four key fields.
            Dim aGroupInfoListPropertyInfo As New ListPropertyInfo
            With aGroupInfoListPropertyInfo
                .Name = "GroupInfo"
                .Type = GetType(IPersonaSecurityGroup)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Group Information"
                .Description = "This list property displays information about the group."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityGroups)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = 1
            End With
            aSchema.Add(aGroupInfoListPropertyInfo)

            ' GroupName, AccesspointDescription and IsObjectStateAdded set no ColumnName, so none
            ' of them is mapped to a table column; their descriptions call them transient.
            Dim aGroupNamePropertyInfo As New StringValuePropertyInfo
            With aGroupNamePropertyInfo
                .Name = "GroupName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Group Name"
                .Description = "This transient property displays the group name."
                .IsValueType = True
                .AccessModifier = 1
            End With
            aSchema.Add(aGroupNamePropertyInfo)

            Dim aAccesspointDescriptionPropertyInfo As New StringValuePropertyInfo
            With aAccesspointDescriptionPropertyInfo
                .Name = "AccesspointDescription"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Description"
                .Description = "This transient property gives a description of the access point."
                .IsValueType = True
                .AccessModifier = 1
            End With
            aSchema.Add(aAccesspointDescriptionPropertyInfo)

            Dim aIsObjectStateAddedPropertyInfo As New BooleanValuePropertyInfo
            With aIsObjectStateAddedPropertyInfo
                .Name = "IsObjectStateAdded"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Object State Added"
                .Description = "This transient property is TRUE if the object state has been added."
                .IsValueType = True
                .AccessModifier = 1
            End With
            aSchema.Add(aIsObjectStateAddedPropertyInfo)
            ' The schema is registered only after every property and relationship has been added
            ' to it.
            Schemas.Add(aSchema)
        End Sub
#End Region

#Region "  Collection Properties  "
		''' <summary>
		''' Shared read-only property that returns the PropertyinfoCollection for the collection of 
		''' Persona Security Access-point Permission objects.
		''' </summary>
		''' <returns>PropertyDescriptorCollection</returns>
		''' <remarks></remarks>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			' Resolves the concrete item type from the item interface, the same way
			' InitializeClass resolves _ItemType.
			Dim aType As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityAccesspointPermission))
			' Looks for a public shared PropertyDescriptors method on the item type.
			' FlattenHierarchy lets a shared method inherited from a base class be found as well.
			Dim mInfo As System.Reflection.MethodInfo = aType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mInfo Is Nothing Then
				' When the item type has no such method, the descriptors come from the standard
				' TypeDescriptor lookup on the item type.
				Return ComponentModel.TypeDescriptor.GetProperties(aType)
			Else
				' The method is shared, so it is invoked with no instance and no arguments, and
				' its result is cast to a PropertyDescriptorCollection.
				Dim aPropertyDescriptorCollection As PropertyDescriptorCollection = CType(mInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
				Return aPropertyDescriptorCollection
			End If
		End Function
#End Region

	End Class
End Namespace

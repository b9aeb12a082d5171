' Holds a bindable, serializable list of persona security group records and describes how each
' record maps onto the PSM_GROUP table. InitializeClass names the list and resolves the list and
' item interfaces to concrete API types through App, and InitializeSchema then builds one schema
' in which GroupId, OrganizationId and OrganizationUnitId form a three-part key. The same schema
' declares the related lists a group exposes, and several of them are linked back to the group
' through those key values. Fill narrows the base filter to one key before loading. Item, Add,
' AddNew, CreateNew and Remove wrap the base collection in the item interface type, and
' PropertyDescriptors reports the item's bindable properties by reflecting on the concrete item
' type.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations


Namespace PersonaSecurityInfo
''' <summary>
''' The Serializable mark pairs with the SerializationInfo constructor below, and the two Bindable
''' attributes expose the list to component-model data binding.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of Persona Security Group objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class PersonaSecurityGroups
  Inherits BusinessObjectCollection
  Implements IPersonaSecurityGroups

    ''' <summary>
    ''' Creates a list with no organization context and no parent; whatever setup exists runs in the
    ''' base constructor.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Scopes the list to an organization and an organization unit by passing both IDs unchanged to
    ''' the base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named member of a parent object. A non-empty Name given here is kept,
    ''' because InitializeClass only fills in a default when the name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: the runtime rebuilds the list from stored SerializationInfo,
    ''' and this constructor defers all of that work to the base.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the list's identity: its default name, its namespace enum, and the interface and
    ''' concrete type for both the list and its items. InitializeSchema reads _ListInterface for the
    ''' schema name, so this method must run before it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name gets the default. For example, a name given through the
      ' Name/ParentObject constructor stays as it was.
      If Name.Length = 0 Then Name = "PersonaSecurityGroups"
      CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
      _ListInterface = GetType(IPersonaSecurityGroups)
      ' App maps each interface to the concrete API type that implements it, so _ListType and
      ' _ItemType follow that mapping and are not fixed to this class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IPersonaSecurityGroup)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. With 3
    ''' items, indexes 0 to 2 return a group, while -1 or 3 return Nothing, so callers must check
    ''' the result.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As IPersonaSecurityGroup Implements IPersonaSecurityGroups.Item
      Get
        ' And does not short-circuit, so both comparisons are always evaluated. Neither has side
        ' effects, so the result matches AndAlso.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The stored base item is cast to IPersonaSecurityGroup, which assumes every item in the
          ' list implements that interface.
          Return CType(MyBase.Item(nIndex), IPersonaSecurityGroup)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the groups matching one full key. For example, Fill("ADMIN", "ORG1", "UNIT1") leaves
    ''' exactly three name/value conditions on the filter before the load runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(GroupId As String, OrganizationId As String, OrganizationUnitId As String) Implements IPersonaSecurityGroups.Fill
      ' The reset comes first so that conditions from an earlier fill are not combined with the
      ' new ones.
      MyBase.Filter.Reset()
      MyBase.Filter.Add("GroupId", GroupId)
      MyBase.Filter.Add("OrganizationId", OrganizationId)
      MyBase.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      ' The parameterless Fill overload does the actual load, using the filter built just above.
      Fill()
    End Sub

    ''' <summary>
    ''' Adds an existing group and returns its position, assuming the base Add appends at the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IPersonaSecurityGroup) As Integer Implements IPersonaSecurityGroups.Add
      MyBase.Add(Item)
      ' Count - 1 is the last index. With 4 items before the call, the new item sits at index 4.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creates a new item and adds it to the list in one step, then returns it typed as the item
    ''' interface.
    ''' </summary>
    Public Overloads Function AddNew() As IPersonaSecurityGroup Implements IPersonaSecurityGroups.AddNew
      ' The cast to BindingList(Of IBusinessObject) reaches that type's AddNew, which creates the
      ' item and adds it to the list with the usual binding-list notifications.
      Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IPersonaSecurityGroup)
    End Function

    ''' <summary>
    ''' Creates an item through the base factory and marks it as new before returning it. Unlike
    ''' AddNew, nothing in this method adds the item to the list.
    ''' </summary>
    Public Overloads Function CreateNew() As IPersonaSecurityGroup Implements IPersonaSecurityGroups.CreateNew
      Dim o As IBusinessObject = BaseCreateNew()
      ' The flag is set after BaseCreateNew returns, so every object this method hands back
      ' carries it.
      o.IsNewObjectFlag = True
      Return CType(o, IPersonaSecurityGroup)
    End Function

    ''' <summary>
    ''' Typed wrapper that forwards the group to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IPersonaSecurityGroup) Implements IPersonaSecurityGroups.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema that describes an item: value properties mapped to PSM_GROUP
    ''' columns, two code properties for the organization keys, list properties for related data,
    ''' and two DataView properties. Each property info is configured in a With block and added in
    ''' turn, and the schema is registered only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()


      Dim s As ISchema = New Schema

      ' The schema takes its name from the full name of the list interface that InitializeClass
      ' stored.
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Persona Security Group"
      s.TableName = "PSM_GROUP"
      ' Items map directly to a table rather than to another kind of database object.
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      ' GroupId is key part 1. Together with OrganizationId (part 2) and OrganizationUnitId (part
      ' 3), it identifies one group row.
      Dim groupId As New StringValuePropertyInfo
      With groupId
        .Name = "GroupId"
        .ColumnName = "GROUP_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Group Id"
        .Description = "This value property displays the group ID."
        .IsValueType = True
        .IsRequired = True
        ' Key properties are read-only on update, so once a group is saved its key value can't be
        ' changed through an update.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        ' Holds at most 30 characters, under the Uppercase capitalization rule.
        .MaxLength = 30
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "GROUP_CODE"

      End With
      s.Add(groupId)

      Dim groupName As New StringValuePropertyInfo
      With groupName
        .Name = "GroupName"
        .ColumnName = "GROUP_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Group Name"
        .Description = "This value property displays the group name."
        .IsValueType = True
        ' The name is required and holds up to 80 characters, but unlike the ID it is not part of
        ' the key and stays editable on update.
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "FULL_NAME"


      End With
      s.Add(groupName)

      Dim groupDescription As New StringValuePropertyInfo
      With groupDescription
        .Name = "GroupDescription"
        .ColumnName = "GROUP_DESCRIPTION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Group Description"
        .Description = "This value property displays the group's description."
        .IsValueType = True
        ' The description has no IsRequired setting, holds up to 255 characters, and is the only
        ' property here flagged for advanced search.
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "LONG_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True

      End With
      s.Add(groupDescription)

      Dim activeFlag As New BooleanValuePropertyInfo
      With activeFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Is Active?"
        .Description = "This value property allows for the setting of the Is Active? flag."
        .IsValueType = True
        ' ActiveFlag defaults to True, while every Can... flag below defaults to False.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(activeFlag)

      Dim addedBy As New StringValuePropertyInfo
      With addedBy
        .Name = "AddedBy"
        ' The creating user is stored in ADDOPER, is required, holds up to 20 characters, and uses
        ' the Uppercase rule like GroupId.
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(addedBy)

      Dim addedOn As New DateValuePropertyInfo
      With addedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        ' AddedOn is required, just as AddedBy is.
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(addedOn)

      Dim changedBy As New StringValuePropertyInfo
      With changedBy
        .Name = "ChangedBy"
        ' The last-modifier pair, ChangedBy and ChangedOn, has no IsRequired setting, unlike the
        ' added-by pair above.
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(changedBy)

      Dim changedOn As New DateValuePropertyInfo
      With changedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(changedOn)

      Dim concurrencyId As New LongValuePropertyInfo
      With concurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' Concurrency values are bounded to the range -999999999999 to 999999999999, which lies
        ' well inside Int64.
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyId)

      ' Each Can... flag from here on is a Boolean with its own column and the YES_NO type
      ' reference, and each defaults to False. A new group therefore grants none of these
      ' capabilities until they are set.
      Dim useApplicationDesigner As New BooleanValuePropertyInfo
      With useApplicationDesigner
        .Name = "CanUseApplicationDesigner"
        .ColumnName = "USE_APP_DESIGNER_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Application Designer?"
        .Description = "This value property displays whether the group can use the application designer."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(useApplicationDesigner)

      Dim canUseDatabaseDesigner As New BooleanValuePropertyInfo
      With canUseDatabaseDesigner
        .Name = "CanUseDatabaseDesigner"
        .ColumnName = "USE_DB_DESIGNER_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Database Designer?"
        .Description = "This value property displays whether the group can use the database designer."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With

      s.Add(canUseDatabaseDesigner)

      ' Same pattern as the other permission flags, mapped to PUBLISH_SCREENS_FLAG.
      Dim canPublishScreens As New BooleanValuePropertyInfo
      With canPublishScreens
        .Name = "CanPublishScreens"
        .ColumnName = "PUBLISH_SCREENS_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Publish Screens?"
        .Description = "This value property displays whether the group can publish screens."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With

      s.Add(canPublishScreens)

      Dim canUseDebugTools As New BooleanValuePropertyInfo
      With canUseDebugTools
        .Name = "CanUseDebugTools"
        .ColumnName = "USE_DEBUG_TOOLS_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Debug Tools?"
        .Description = "This value property displays whether the group can use debug tools."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canUseDebugTools)

      Dim canUseVisualStyleDesigner As New BooleanValuePropertyInfo
      With canUseVisualStyleDesigner
        .Name = "CanUseVisualStyleDesigner"
        .ColumnName = "USE_STYLE_DESIGNER_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Visual Style Designer?"
        .Description = "This value property displays whether the group can use the visual style designer."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canUseVisualStyleDesigner)

      Dim canUseWebDesigner As New BooleanValuePropertyInfo
      With canUseWebDesigner
        .Name = "CanUseWebDesigner"
        .ColumnName = "USE_WEB_DESIGNER_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Web Designer?"
        .Description = "This value property displays whether the group can use the Web Form designer."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canUseWebDesigner)

      ' The unified search flag follows the same Boolean, YES_NO and default-False pattern.
      Dim canUseUnifiedSearch As New BooleanValuePropertyInfo
      With canUseUnifiedSearch
        .Name = "CanUseUnifiedSearch"
        .ColumnName = "USE_UNIFIED_SEARCH_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Unified Search?"
        .Description = "Determines whether the users belonging to this group can use unified search"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canUseUnifiedSearch)

      Dim canUseWebServicesDesigner As New BooleanValuePropertyInfo
      With canUseWebServicesDesigner
        .Name = "CanUseWebServicesDesigner"
        .ColumnName = "USE_WSD_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Use Web Services Designer?"
        .Description = "Determines whether the users belonging to this group can use Web Services Designer"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canUseWebServicesDesigner)

      Dim canPublishWebServices As New BooleanValuePropertyInfo
      With canPublishWebServices
        .Name = "CanPublishWebServices"
        .ColumnName = "PUBLISH_WEBSERVICE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Can Publish Web Services?"
        .Description = "Determines whether the users belonging to this group can publish Web Services"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(canPublishWebServices)

      ' OrganizationId is a code property, not a plain string. Its type is the
      ' AuthorizedOrganizations list, and it is key part 2, required and read-only on update.
      Dim organizationId As New CodePropertyInfo
      With organizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AuthorizedOrganizations)
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .KeyPosition = 2
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(organizationId)

      ' OrganizationUnitId is key part 3 and follows the same rules as OrganizationId, with an
      ' added lookup parameter.
      Dim organizationUnitId As New CodePropertyInfo
      With organizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AuthorizedOrganizationUnits)
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .KeyPosition = 3
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.ReadWrite
        ' Only the unit code property carries an ORG_ID code parameter, which ties its lookup to
        ' the organization column. OrganizationId has none.
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      s.Add(organizationUnitId)

      ' Members is a ParentToChild list linked by all three key values with the GroupKey
      ' propagation flag. MinOccurs and MaxOccurs are both 0.
      Dim members As New ListPropertyInfo
      With members
        .Name = "Members"
        .Type = GetType(IPersonaSecurityGroupMembers)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Members"
        .Description = "This list property displays the members of the group."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityGroupMembers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Each pair matches a property of the same name on both sides, so all three key parts must
        ' be present on the child type.
        .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.GroupKey))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(members)

      ' MemberAccesspoints uses the same three-key ParentToChild link as Members, pointing at
      ' access point permission records.
      Dim memberAccesspoints As New ListPropertyInfo
      With memberAccesspoints
        .Name = "MemberAccesspoints"
        .Type = GetType(IPersonaSecurityAccesspointPermissions)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Member Access-points"
        .Description = "This list property displays the member access points."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityAccesspointPermissions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.GroupKey))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(memberAccesspoints)

      ' NonMembers is ParentToParent and, unlike the member lists, declares no relationship pairs,
      ' so no group key values are attached to it here.
      Dim nonMembers As New ListPropertyInfo
      With nonMembers
        .Name = "NonMembers"
        .Type = GetType(IPersonaSecurityUsers)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "NonMembers"
        .Description = "This list property displays the non-members of the group."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityUsers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(nonMembers)

      ' Non-member access points follow the same pattern as NonMembers: ParentToParent with no key
      ' pairs.
      Dim nonMemberAccesspoints As New ListPropertyInfo
      With nonMemberAccesspoints
        .Name = "NonMemberAccesspoints"
        .Type = GetType(IPersonaSecurityAccesspoints)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Non-member Access-points"
        .Description = "This list property displays the non-member access points."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityAccesspoints)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(nonMemberAccesspoints)

      ' Application permissions are child records linked by the full three-part key, like Members
      ' and MemberAccesspoints.
      Dim memberApplicationPermissions As New ListPropertyInfo
      With memberApplicationPermissions
        .Name = "MemberApplicationPermissions"
        .Type = GetType(IPersonaSecurityApplicationPermissions)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Member Application Permissions"
        .Description = "This list property displays the member application permissions."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityApplicationPermissions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.GroupKey))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(memberApplicationPermissions)

      ' AllApplications is ParentToParent with no key pairs, so nothing here ties it to this
      ' group.
      Dim allApplications As New ListPropertyInfo
      With allApplications
        .Name = "AllApplications"
        .Type = GetType(IPersonaSecurityApplications)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "All Applications"
        .Description = "This list property displays all of the different applications."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(allApplications)

      ' AllPossibleMembers is linked by organization and unit only, not by GroupId, so its scope
      ' is the organization unit rather than the group.
      Dim allPossibleMembers As New ListPropertyInfo
      With allPossibleMembers
        .Name = "AllPossibleMembers"
        .Type = GetType(IPersonaSecurityOrganizationMembers)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "AllPossibleMembers"
        .Description = "This list property displays alll of the possible members that could be in the group."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityOrganizationMembers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.GroupKey))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(allPossibleMembers)

      ' AllAccesspoints mirrors NonMemberAccesspoints: same target type, ParentToParent, and no
      ' key pairs.
      Dim allAccesspoints As New ListPropertyInfo
      With allAccesspoints
        .Name = "AllAccesspoints"
        .Type = GetType(IPersonaSecurityAccesspoints)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "AllAccesspoints"
        .Description = "This list property displays alll of the available access points."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityAccesspoints)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(allAccesspoints)

      ' MemberUserViewOnly is ParentToParent, yet it carries all three key pairs. It is the only
      ' ParentToParent list linked through GroupId.
      Dim memberUserViewOnly As New ListPropertyInfo
      With memberUserViewOnly
        .Name = "MemberUserViewOnly"
        .Type = GetType(IPersonaSecurityGroupMemberViewList)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Member User View"
        .Description = "This list property displays the areas that can only be viewed by members."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityGroupMemberViewList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.GroupKey))
        .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.GroupKey))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToParent
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(memberUserViewOnly)

      ' MemberPermissions holds a DataView and sets no ColumnName or TypeRef, unlike the
      ' table-backed value properties above.
      Dim memberPermissions As New ObjectValuePropertyInfo
      With memberPermissions
        .Name = "MemberPermissions"
        .Type = GetType(DataView)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Member Permissions"
        .Description = "This transient property displays the member's permissions."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite

      End With
      s.Add(memberPermissions)

      ' NonMemberPermissions is configured exactly like MemberPermissions: a DataView value
      ' property with no column mapping.
      Dim nonMemberPermissions As New ObjectValuePropertyInfo()
      With nonMemberPermissions
        .Name = "NonMemberPermissions"
        .Type = GetType(DataView)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Non-member Permissions"
        .Description = "This transient property displays the non-member permissions."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      s.Add(nonMemberPermissions)

      ' The schema is added only after all of its properties, so InitializeSchema registers
      ' exactly one complete schema.
      Me.Schemas.Add(s)

    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance, for example by binding code that needs an
    ''' item's columns before any items exist.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The concrete item type comes from the same interface-to-type mapping that InitializeClass
      ' uses for _ItemType.
      Dim apiType As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityGroup))
      ' Looks for a public static PropertyDescriptors method on the item type, including inherited
      ' static members through FlattenHierarchy.
      Dim method As System.Reflection.MethodInfo = apiType.GetMethod( _
                  "PropertyDescriptors", System.Reflection.BindingFlags.Static _
                  Or System.Reflection.BindingFlags.Public _
                  Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the item type has no such method, the component model's descriptors for the type itself
      ' are returned instead.
      If method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
      Else
        ' The method is static and takes no arguments, so it is invoked with no target and no
        ' arguments. Its result is cast to PropertyDescriptorCollection.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
End Class
End Namespace

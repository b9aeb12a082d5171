' Manages a bindable collection of persona security group members backed by the PSM_GROUP_MEMBER
' table. InitializeClass records the list and item interfaces and resolves their concrete types
' through App. InitializeSchema then describes the table's columns, including its four-part key,
' audit and concurrency columns, two related lookups and three extra values, and registers the
' result in Schemas. Callers load rows with the four-argument Fill, which turns the key values
' into filter entries before the inherited Fill runs. Typed wrappers sit over the base add, create
' and remove calls, and PropertyDescriptors passes binding requests on to the item type.
Imports System.Runtime.CompilerServices
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared.CALNENIXAttributes
Imports System.ComponentModel

Namespace PersonaSecurityInfo

    ''' <summary>
    ''' ListBindable(True) lets binding sources treat the collection as a list, and Bindable(True)
    ''' allows it to be bound as a property.
    ''' </summary>
    <Serializable(), Description("A collection of Persona Security Group Member objects"), Bindable(True), ListBindable(True)> _
    Public Class PersonaSecurityGroupMembers
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityGroupMembers

        Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Scopes the collection to an organization and an organization unit; both strings go
        ''' straight to the base.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates the collection as a named child of a parent business object.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The deserialization constructor forwards the stored state to BusinessObjectCollection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                                      ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Sets the type metadata that InitializeSchema and the item lookups depend on.
        ''' _ListInterface must be set before the schema is built, because the schema name is taken
        ''' from it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name given by a constructor and fills in the default only when the name is
            ' empty.
            If (Me.Name.Length = 0) Then Me.Name = "PersonaSecurityGroupMembers"
            CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(IPersonaSecurityGroupMembers)
            ' The concrete types are looked up from the interfaces rather than named directly, so
            ' this class never refers to the item class by name.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IPersonaSecurityGroupMember)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub


        ''' <summary>
        ''' Shadows the base indexer with one typed to the item interface. An out-of-range index
        ''' returns Nothing instead of throwing; for example, with 3 items, index 3 or -1 gives
        ''' Nothing.
        ''' </summary>
        Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityGroupMember _
            Implements IPersonaSecurityGroupMembers.Item
            Get
                ' And evaluates both comparisons, which does no harm here because neither
                ' comparison can fail.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityGroupMember)
                Else : Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads only the rows that match all four key values: the filter is rebuilt from these
        ''' arguments, and then the parameterless Fill runs.
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
            ByVal GroupId As System.String, _
            ByVal UserId As System.String, _
            ByVal OrganizationId As System.String, _
            ByVal OrganizationUnitId As System.String)

            ' The filter is reset before entries are added, so each call builds its criteria
            ' afresh instead of adding to the previous call's.
            Filter.Reset()
            Filter.Add("GroupId", GroupId)
            Filter.Add("UserId", UserId)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Called last, once all four entries are in Filter.
            Fill()
        End Sub

        ''' <summary>
        ''' A typed wrapper over the base Add. The result is Count - 1 taken after the add, so
        ''' adding to a list of 3 returns 3.
        ''' </summary>
        Public Function Add(ByVal Item As IPersonaSecurityGroupMember) As Integer _
            Implements IPersonaSecurityGroupMembers.Add

            MyBase.Add(Item)
            Add = Count - 1
        End Function

        ''' <summary>
        ''' Returns the base AddNew result cast to the item interface; the cast throws
        ''' InvalidCastException if that object does not implement it.
        ''' </summary>
        Public Shadows Function AddNew() As IPersonaSecurityGroupMember _
            Implements IPersonaSecurityGroupMembers.AddNew

            Return CType(MyBase.AddNew, IPersonaSecurityGroupMember)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself
        ''' before returning the object.
        ''' </summary>
        Public Shadows Function CreateNew() As IPersonaSecurityGroupMember _
            Implements IPersonaSecurityGroupMembers.CreateNew

            Dim obj As IBusinessObject = BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, IPersonaSecurityGroupMember)
        End Function


        Public Overloads Sub Remove(ByVal Item As IPersonaSecurityGroupMember) _
            Implements IPersonaSecurityGroupMembers.Remove

            ' The explicit cast to IBusinessObject selects the base Remove that takes a business
            ' object, since Overloads keeps both signatures visible.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Describes PSM_GROUP_MEMBER to the framework. Each property info maps a property name to
        ''' its column, type, caption and rules, and the finished schema is added to Schemas only at
        ''' the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As ISchema = New Schema
            ' The schema name comes from _ListInterface.FullName, so InitializeClass must have run
            ' first, or this line fails on Nothing.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Persona Security Group Member"
            oSchema.TableName = "PSM_GROUP_MEMBER"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'GroupId property
            Dim pInfo_GroupId As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_GroupId
                .Name = "GroupId"
                .ColumnName = "GROUP_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Group Id"
                .Description = "This value property displays the group ID."
                .IsValueType = True
                .IsRequired = True
                ' The key columns are read-only on update, so GroupId, UserId, OrganizationId and
                ' OrganizationUnitId cannot be changed once a record exists.
                .IsReadOnly.OnUpdate = True
                ' KeyPosition orders the four key parts: GroupId 1, UserId 2, OrganizationId 3 and
                ' OrganizationUnitId 4, which matches the order in which Fill adds its filter
                ' entries.
                .KeyPosition = 1
                .MaxLength = 30
                ' Group IDs take up to 30 characters and are held to lower case; user IDs below
                ' allow 20 characters, and the organization fields allow 8.
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "GROUP_CODE"
            End With
            oSchema.Add(pInfo_GroupId)

            'UserId property
            Dim pInfo_UserId As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_UserId
                .Name = "UserId"
                .ColumnName = "USER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "User Id"
                .Description = "This value property displays the User ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(pInfo_UserId)

            'OrganizationId property
            Dim pInfo_OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_OrganizationId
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
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "ORG"

            End With
            oSchema.Add(pInfo_OrganizationId)

            'OrganizationUnitId property
            Dim pInfo_OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "ORG"

            End With
            oSchema.Add(pInfo_OrganizationUnitId)

            'AddedBy property
            Dim pInfo_AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not,
                ' so a record can exist with no change details.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"

            End With
            oSchema.Add(pInfo_AddedBy)

            'AddedOn property
            Dim pInfo_AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With pInfo_AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"

            End With
            oSchema.Add(pInfo_AddedOn)

            'ChangedBy property
            Dim pInfo_ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"

            End With
            oSchema.Add(pInfo_ChangedBy)

            'ChangedOn property
            Dim pInfo_ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With pInfo_ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"

            End With
            oSchema.Add(pInfo_ChangedOn)

            'ConcurrencyId property
            Dim pInfo_ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo
            With pInfo_ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' These bounds allow twelve-digit values on either side of zero, well within the
                ' range of Int64.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CONCURRENCY_ID"

            End With
            oSchema.Add(pInfo_ConcurrencyId)

            'GroupInfo property
            Dim pInfo_GroupInfo As ListPropertyInfo = New ListPropertyInfo
            ' GroupInfo links each member to at most one group (MinOccurs 0, MaxOccurs 1) by
            ' matching three fields. For example, a member with GroupId g1, OrganizationId o1 and
            ' OrganizationUnitId u1 relates to the IPersonaSecurityGroups item that carries those
            ' same three values.
            With pInfo_GroupInfo
                .Name = "GroupInfo"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Group Information"
                .Description = "This list property displays information about the group."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair names the source and target property; all three pairs use the same
                ' name on both sides and are flagged DownPropogate.
                .Relationship.Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.DownPropogate))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DownPropogate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DownPropogate))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Protected
            End With
            oSchema.Add(pInfo_GroupInfo)


            'UserInfo property
            Dim pInfo_UserInfo As ListPropertyInfo = New ListPropertyInfo
            ' UserInfo matches on UserId alone, with no organization fields, so the link to a user
            ' does not depend on the member's organization or unit.
            With pInfo_UserInfo
                .Name = "UserInfo"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "User Information"
                .Description = "This list property displays information about the user."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.DownPropogate))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Protected
            End With
            oSchema.Add(pInfo_UserInfo)

            ' UserName, GroupName and IsObjectStateAdded are defined without a ColumnName,
            ' KeyPosition or length limit, unlike the table properties above.
            Dim pInfo_UserName As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_UserName
                .Name = "UserName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "User Name"
                .Description = "This transient property displays the user name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
            End With
            oSchema.Add(pInfo_UserName)

            Dim pInfo_GroupName As StringValuePropertyInfo = New StringValuePropertyInfo
            With pInfo_GroupName
                .Name = "GroupName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Group Name"
                .Description = "This transient property displays the group's name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
            End With
            oSchema.Add(pInfo_GroupName)

            ' Uses ObjectValuePropertyInfo with Boolean as its type, rather than one of the typed
            ' value infos used above.
            Dim pInfo_IsObjectStateAdded As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
            With pInfo_IsObjectStateAdded
                .Name = "IsObjectStateAdded"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Object State Added"
                .Description = "This transient property is TRUE if the object state has been added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
            End With
            oSchema.Add(pInfo_IsObjectStateAdded)

            ' Because the schema is registered last, Schemas never receives a partly built schema
            ' from this method.
            Schemas.Add(oSchema)
        End Sub


        ''' <summary>
        ''' Returns descriptors for the item type, not for the collection. It looks for a public
        ''' static PropertyDescriptors on the concrete item type, including inherited ones because
        ''' of FlattenHierarchy, and calls it.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim objectType As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupMember))
            Dim method As MethodInfo = objectType.GetMethod("PropertyDescriptors", _
            BindingFlags.Static Or _
            BindingFlags.Public Or _
            BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties on that type instead.
            If method Is Nothing Then
                Return TypeDescriptor.GetProperties(objectType)
            End If

            ' Passing Nothing for both the target and the arguments matches a static method with
            ' no parameters.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function


    End Class

End Namespace

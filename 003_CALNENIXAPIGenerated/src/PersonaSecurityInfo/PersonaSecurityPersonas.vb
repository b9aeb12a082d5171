' Provides the typed collection of persona security persona business objects over the PSM_PERSONA
' table, built on BusinessObjectCollection. InitializeClass resolves the list and item interfaces
' to concrete types through App. InitializeSchema reads the list interface set there and describes
' the table's columns, its three-part key and the related child lists in a schema that it
' registers on the collection. Callers load rows with the Fill overload, which resets the shared
' Filter, keys it on persona code, organization and unit, and then calls the base Fill. The
' indexer and the Add, AddNew, CreateNew and Remove members narrow base-class calls to the
' IPersonaSecurityPersona interface, and the shared PropertyDescriptors method exposes the item
' type's descriptors for binding.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace PersonaSecurityInfo
    ''' <summary>
    ''' A collection of Persona Security Persona objects
    ''' </summary>
    <Serializable>
    <Description("A collection of Persona Security Persona objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class PersonaSecurityPersonas
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityPersonas

#Region "Constructors and Initializers"

        ''' <summary>
        ''' Each of the four constructors only forwards its arguments to BusinessObjectCollection
        ''' and adds no setup of its own, so collection-specific state comes from the overrides
        ''' below.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Scopes the collection by organization and organization unit ids, the same two values
        ''' that form the second and third key columns in the schema and two of the three Fill
        ''' filter keys.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass replaces Me.Name only when it is empty, so a non-empty name already on
        ''' the object when that method runs is left as it is.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; rebuilding state from info and context is left entirely to
        ''' the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity the base collection works with: the list and item interfaces and the
        ''' concrete types App maps them to. InitializeSchema reads _ListInterface.FullName, so this
        ''' field must hold a value before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Falls back to the default name only for an empty string; reading Length on a Nothing
            ' name would raise NullReferenceException, so Name is expected to be non-null here.
            If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityPersonas"
            Me.CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
            Me._ListInterface = GetType(IPersonaSecurityPersonas)
            ' The concrete list and item types come from App.GetAPITypeForInterface rather than
            ' being named directly, so the interface is the fixed contract and the implementing
            ' type is whatever App resolves for it.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IPersonaSecurityPersona)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Code Region Tag "

        ''' <summary>
        ''' Shadows the base indexer with a typed one. An out-of-range index returns Nothing instead
        ''' of throwing: with three items, index 2 returns the third item, while 3 or -1 both give
        ''' Nothing, so callers must check the result.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityPersona
            Get
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' Items holds base objects, so this assignment to the IPersonaSecurityPersona
                    ' return type relies on each stored item implementing that interface.
                    Item = Me.Items.Item(nIndex)
                Else
                    Item = Nothing
                End If
            End Get
        End Property

#End Region

#Region " Fill Methods "

        ''' <summary>
        ''' Replaces any earlier criteria rather than adding to them: Filter.Reset runs first, so
        ''' keys left over from a previous filter cannot narrow this query. The three filter names
        ''' match the schema's key properties PersonaCode, OrganizationId and OrganizationUnitId.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal PersonaCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
            Filter.Reset()
            Filter.Add("PersonaCode", PersonaCode)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The base Fill is called only after all three keys are in the Filter, so the load
            ' sees the complete criteria.
            Me.Fill()
        End Sub

#End Region
#Region "Add and Remove Methods"
        'This Add method allows you to add a structured object to the collection on the client.  
        Public Shadows Function Add(ByVal Item As IPersonaSecurityPersona) As Integer Implements IPersonaSecurityPersonas.Add
            ' The item is handed to the base as IBusinessObject, and Count - 1 is then reported as
            ' its index. That is the new item's position when the base appends at the end; for
            ' example, a collection holding two items returns 2.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function


        Public Shadows Function AddNew() As IPersonaSecurityPersona Implements IPersonaSecurityPersonas.AddNew
            ' Narrows the base AddNew result to the typed interface; CType throws
            ' InvalidCastException if the base returns an object that does not implement
            ' IPersonaSecurityPersona.
            Return CType(MyBase.AddNew(), IPersonaSecurityPersona)
        End Function

        Public Shadows Function CreateNew() As IPersonaSecurityPersona Implements IPersonaSecurityPersonas.CreateNew
            Dim newObj As IBusinessObject
            ' BaseCreateNew builds the object, and the flag is set after it, so the returned
            ' object is always marked as new whatever state BaseCreateNew left it in.
            newObj = MyBase.BaseCreateNew()
            newObj.IsNewObjectFlag = True

            Return CType(newObj, IPersonaSecurityPersona)
        End Function

        Public Shadows Sub Remove(ByVal Item As IPersonaSecurityPersona) Implements IPersonaSecurityPersonas.Remove
            ' Removal is delegated to the base after widening the typed item to IBusinessObject.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region


#Region " Populate Schema Info "

        ''' <summary>
        ''' Builds the single schema describing the PSM_PERSONA table and registers it on the
        ''' collection only at the end, after every property has been added. Every property here,
        ''' value and list alike, carries AccessModifiers.HideFromClient.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As Core.ISchema

            schema = New Core.Schema
            ' Schema.Name comes from the list interface set in InitializeClass.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Persona Security Persona"
            schema.TableName = "PSM_PERSONA"
            schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' Each value property pairs a property Name with its ColumnName, while IsRequired,
            ' MaxLength and TypeRef set the limits for that column; here that is a required
            ' description of at most 50 characters.
            Dim PersonaDescriptionInfo As New StringValuePropertyInfo
            With PersonaDescriptionInfo
                .Name = "PersonaDescription"
                .ColumnName = "PERSONA_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Persona Description"
                .Description = "This value property displays the persona's description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(PersonaDescriptionInfo)

            Dim ActiveInfo As New BooleanValuePropertyInfo
            With ActiveInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Active?"
                .Description = "This value property displays whether or not the persona is active."
                .IsValueType = True
                ' A new persona defaults to active.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "YES_NO"
            End With
            schema.Add(ActiveInfo)

            ' AddedBy and ChangedBy share the USER_ID type reference and the 20-character limit.
            ' Only the Added pair, AddedBy and AddedOn, is required; ChangedBy and ChangedOn may
            ' be empty.
            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' AsEntered keeps the user id's case exactly as typed.
                .Capitalization = CapitalizationRuleEnum.AsEntered
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "USER_ID"
            End With
            schema.Add(AddedByInfo)

            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "datetime"
            End With
            schema.Add(AddedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.AsEntered
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "USER_ID"
            End With
            schema.Add(ChangedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "datetime"
            End With
            schema.Add(ChangedOnInfo)

            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The concurrency id is limited to the range -999999999999 to 999999999999, twelve
                ' digits either side of zero, which fits easily within Int64.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(ConcurrencyIdInfo)

            Dim PersonaCodeInfo As New StringValuePropertyInfo
            With PersonaCodeInfo
                .Name = "PersonaCode"
                .ColumnName = "PERSONA_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Persona Code"
                .Description = "This value property displays the persona code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' PersonaCode is key column 1 and becomes read-only on update, as do
                ' OrganizationId (key 2) and OrganizationUnitId (key 3). Because all three key
                ' columns are locked on update, an existing record cannot be given another code,
                ' organization or unit.
                .KeyPosition = 1
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.AsEntered
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(PersonaCodeInfo)

            Dim DashboardURLInfo As New StringValuePropertyInfo
            With DashboardURLInfo
                .Name = "DashboardURL"
                .ColumnName = "DASHBOARD_URL"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Dashboard URL"
                .Description = "This property has value for DashboardURL. It may be a BO DashboardURL or free URL."
                .IsValueType = True
                ' The dashboard URL is optional and holds up to 200 characters.
                .MaxLength = 200
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "FILE_PATH"
            End With
            schema.Add(DashboardURLInfo)

            Dim SuppressTaskFlagInfo As New BooleanValuePropertyInfo
            With SuppressTaskFlagInfo
                .Name = "SuppressTaskFlag"
                .ColumnName = "SUPPRESS_TASK_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Suppress Tasks on Home Page?"
                .Description = "This property will show whether DashboardURL contains a value for BO Dashboard or a Free URL."
                .IsValueType = True
                ' A new persona defaults to not suppressing tasks; UseSimpleCusCentral below also
                ' defaults to False.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "YES_NO"
            End With
            schema.Add(SuppressTaskFlagInfo)

            Dim UseSimpleCusCentral As New BooleanValuePropertyInfo
            With UseSimpleCusCentral
                .Name = "UseSimpleCusCentral"
                .ColumnName = "USE_SIMPLE_CUSCENTRAL_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Use Simplified Customer Central (CUSExpress)"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.HideFromClient
                .TypeRef = "YES_NO"
            End With
            schema.Add(UseSimpleCusCentral)

            ' Organization and unit ids are classification codes resolved through the
            ' AuthorizedOrganizations and AuthorizedOrganizationUnits types rather than free-text
            ' values.
            Dim OrganizationId As New CodePropertyInfo
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ClassificationCode
                .Type = GetType(AuthorizedOrganizations)
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .KeyPosition = 2
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(OrganizationId)
            Dim OrganizationUnitId As New CodePropertyInfo
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ClassificationCode
                .Type = GetType(AuthorizedOrganizationUnits)
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.HideFromClient
                ' This CodeParameter passes the ORG_ID column into the unit lookup, linking the
                ' unit code to the organization chosen above.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            End With
            schema.Add(OrganizationUnitId)

            Dim HomePageTypeInfo As New CodePropertyInfo
            With HomePageTypeInfo
                .Name = "HomePageType"
                .ColumnName = "HOME_PAGE_TYPE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ClassificationCode
                .Type = GetType(AppCode)
                .Caption = "Home Page is a"
                .Description = ""
                .AccessModifier = AccessModifiers.HideFromClient
                .Parameters.Add(New CodeParameter("Type", "HOME_PAGE_TYPE", False))   ' Here, we can get the selected Home Page type 
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "APP", False))  ' We can set the parameter here because there is no other parameter associated with this code.
                ' A new persona's home page type defaults to HOME.
                .DefaultValue = "HOME"
            End With
            schema.Add(HomePageTypeInfo)

            Dim HomePageInfo As New CodePropertyInfo
            With HomePageInfo
                .Name = "HomePage"
                .ColumnName = "HOME_PAGE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ClassificationCode
                .Type = GetType(AppSubcode)
                .Caption = "Home Page"
                .Description = ""
                .AccessModifier = AccessModifiers.HideFromClient
                ' The Subsystem and Type parameters mirror those given to HomePageType above, so
                ' both lookups run against the same APP HOME_PAGE_TYPE codes.
                .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
                .Parameters.Add(New CodeParameter("Type", "HOME_PAGE_TYPE", False))
                .Parameters.Add(New CodeParameter("Code", "HOME_PAGE_TYPE", True))  'This Code parameter is bound to the FIRST parameter of the referencing HomePage Type code object (indicating that this is the value to be sent to codes application). 
            End With
            schema.Add(HomePageInfo)

            ' List properties describe child collections joined by RelationshipPair entries, each
            ' mapping a property here to one on the target. Members joins on all three key fields
            ' and is CreationDelete, unlike the Read lists further down.
            Dim MembersInfo As New ListPropertyInfo
            With MembersInfo
                .Name = "Members"
                .Type = GetType(IPersonaSecurityPersonaMembers)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "Member Users"
                .Description = "This value property displays the different members."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityPersonaMembers)
                ' MinOccurs 0 allows an empty list. MaxOccurs is 0 for every list here except
                ' RelatedSecurityGroup, which uses 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.CreationDelete
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(MembersInfo)

            ' AllUsers joins only on organization and unit, not on PersonaCode, so it is not
            ' narrowed to this persona; it is also a Read relationship.
            Dim AllUsersInfo As New ListPropertyInfo
            With AllUsersInfo
                .Name = "AllUsers"
                .Type = GetType(IPersonaSecurityOrganizationMembers)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "All Users"
                .Description = "This list property displays all of the users."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityOrganizationMembers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.Read
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(AllUsersInfo)

            ' AllPersonaMenus and MemberMenus target the same IPersonaSecurityPersonaMenus
            ' collection on the same three fields; they differ only in relationship type, Read
            ' here versus CreationDelete for MemberMenus.
            Dim AllPersonaMenusInfo As New ListPropertyInfo
            With AllPersonaMenusInfo
                .Name = "AllPersonaMenus"
                .Type = GetType(IPersonaSecurityPersonaMenus)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "All Persona Menus"
                .Description = "This list property displays all the different persona menus."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityPersonaMenus)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.Read
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(AllPersonaMenusInfo)

            Dim MemberMenusInfo As New ListPropertyInfo
            With MemberMenusInfo
                .Name = "MemberMenus"
                .Type = GetType(IPersonaSecurityPersonaMenus)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "Member Menus"
                .Description = "This list property displays the different member menus."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityPersonaMenus)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.CreationDelete
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(MemberMenusInfo)

            ' A Read list joined on the full three-field persona key.
            Dim MemberUserViewOnlyInfo As New ListPropertyInfo
            With MemberUserViewOnlyInfo
                .Name = "MemberUserViewOnly"
                .Type = GetType(IPersonaSecurityPersonaMemberViewList)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "Member User View"
                .Description = "This list property displays the member user View Only privileges."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityPersonaMemberViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.Read
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(MemberUserViewOnlyInfo)

            ' AllPersonaMenusBase joins on PersonaCode alone, so unlike the other menu lists it is
            ' not narrowed by organization or unit.
            Dim AllPersonaMenusBaseInfo As New ListPropertyInfo
            With AllPersonaMenusBaseInfo
                .Name = "AllPersonaMenusBase"
                .Type = GetType(IPersonaSecurityPersonaMenuBases)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "All Base Persona Menus"
                .Description = "All Base Persona Menus "
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityPersonaMenuBases)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.Read
                .AccessModifier = AccessModifiers.HideFromClient

            End With
            schema.Add(AllPersonaMenusBaseInfo)

            ' Dashboard reports come from a collection in another namespace but use the same
            ' three-field join and CreationDelete type as Members.
            Dim BusinessIntelligenceDashboardReportsInfo As New ListPropertyInfo
            With BusinessIntelligenceDashboardReportsInfo
                .Name = "BusinessIntelligenceDashboardReports"
                .Type = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReports)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "Business Intelligence Dashboard Reports"
                .Description = "Business Intelligence Dashboard Reports"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReports)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.CreationDelete
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(BusinessIntelligenceDashboardReportsInfo)

            ' RelatedSecurityGroup maps PersonaCode to the group's GroupId instead of a same-named
            ' field, and MaxOccurs 1 caps it at one group. Its Type is the item interface
            ' IPersonaSecurityGroup, while the target collection is IPersonaSecurityGroups.
            Dim RelatedSecurityGroupInfo As New ListPropertyInfo
            With RelatedSecurityGroupInfo
                .Name = "RelatedSecurityGroup"
                .Type = GetType(IPersonaSecurityGroup)
                .PropertyType = PropertyTypeEnum.MemberList
                .Caption = "RelatedSecurityGroup"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityGroups)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("PersonaCode", "GroupId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.CreationDelete
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(RelatedSecurityGroupInfo)

            ' Both Ordered properties hold List(Of IBusinessObject) values and set no ColumnName,
            ' so unlike the other value properties they name no table column.
            Dim OrderedAllPersonaMenusInfo As New ObjectValuePropertyInfo
            With OrderedAllPersonaMenusInfo
                .Name = "OrderedAllPersonaMenus"
                .Type = GetType(List(Of IBusinessObject))
                .PropertyType = PropertyTypeEnum.Value
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(OrderedAllPersonaMenusInfo)
            Dim OrderedAllPersonaMenusBaseInfo As New ObjectValuePropertyInfo
            With OrderedAllPersonaMenusBaseInfo
                .Name = "OrderedAllPersonaMenusBase"
                .Type = GetType(List(Of IBusinessObject))
                .PropertyType = PropertyTypeEnum.Value
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.HideFromClient
            End With
            schema.Add(OrderedAllPersonaMenusBaseInfo)

            ' The schema is added to Schemas only once it is fully built.
            Me.Schemas.Add(schema)
        End Sub

#End Region

#Region "PropertyDesciptors"
        ''' <summary>
        ''' Returns the collection of property descriptors for the persona security persona object
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Being Shared, this needs no instance. It resolves the concrete item type through App
            ' and prefers that type's own public static PropertyDescriptors method.
            Dim miTest As MethodInfo
            Dim typ As Type

            typ = App.GetAPITypeForInterface(GetType(IPersonaSecurityPersona))
            ' FlattenHierarchy lets an inherited static method be found too; GetMethod by name
            ' alone throws AmbiguousMatchException if more than one overload matches.
            miTest = typ.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If miTest Is Nothing Then
                ' With no such method, the descriptors come from TypeDescriptor.GetProperties for
                ' the concrete type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
            Else
                ' Invoke is called with no target and no arguments, so the method found must be
                ' static and parameterless; its result is then cast to
                ' PropertyDescriptorCollection.
                Return CType(miTest.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function
#End Region

    End Class
End Namespace

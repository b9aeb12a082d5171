' Defines a bindable, serializable collection of security users, together with the schema that
' maps each user property to a column of the SEC_USER table and links five child lists to the
' user. InitializeClass records the list and item interfaces and looks up the concrete types the
' application supplies for them. InitializeSchema reads _ListInterface, which InitializeClass
' sets, so the schema name depends on InitializeClass having run first. Fill(UserId) replaces
' whatever the shared Filter held with a single condition and then defers to the base Fill. The
' typed Item, Add, AddNew, CreateNew and Remove members cast to, or forward to, the base
' collection, so callers work with ISecurityUser instead of generic business objects.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace SecurityInfo

    ''' <summary>
    ''' Serializable lets the collection be written to and restored from a stream. ListBindable and
    ''' Bindable mark it for data binding as a list. The Description text is what designers display
    ''' for the type.
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of SecurityUser objects.")>
    Public Class SecurityUsers
        Inherits BusinessObjectCollection
        Implements ISecurityUsers

#Region " Constructors "

        ''' <summary>
        ''' Adds nothing of its own; all setup is left to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base. What
        ''' they scope is decided there.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named member of a parent business object, so it can be
        ''' reached from that parent.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor in the standard ISerializable pattern; the runtime calls it
        ''' when restoring, and the stored state is handed to the base to rebuild.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        ' Set up the class schema.
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a name that is already set, for example through
            ' the Name/ParentObject constructor, is kept.
            If Me.Name.Length = 0 Then Me.Name = "SecurityUsers"

            Me.CALNENIXNamespace = NamespaceEnum.SecurityInfo
            ' _ListInterface serves two purposes: it is the lookup key on the next line, and
            ' InitializeSchema uses its FullName as the schema name.
            _ListInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityUsers)  'Force compile error if missing
            ' _ListType holds whatever concrete class the application returns for the interface,
            ' which need not be this class.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)  'Force runtime error if invalid type
            _ItemInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityUser)  'Force compile error if missing
            ' PropertyDescriptors below resolves the item type through this same call. The
            ' per-instance _ItemType and the shared descriptors therefore refer to the same
            ' concrete class.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface) 'Force runtime error if invalid type

        End Sub
#End Region


        ' Accessing items by index.
        Public Shadows ReadOnly Property Item(nIndex As Integer) As ISecurityUser Implements ISecurityUsers.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return items, while 3 or -1 return Nothing. Callers must
                ' therefore test the result. And evaluates both comparisons, which is harmless
                ' here because neither has side effects.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    ' CType throws InvalidCastException if a stored item does not implement
                    ' ISecurityUser.
                    Return CType(MyBase.Item(nIndex), ISecurityUser)
                Else
                    Return Nothing
                End If
            End Get
        End Property


#Region "Fill Methods"


        ''' <summary>
        ''' UserId is the only property in the schema that has a key position, so this fills the
        ''' collection by its key column.
        ''' </summary>
        Public Overridable Overloads Sub Fill(UserId As String) Implements ISecurityUsers.Fill
            ' Resetting first discards conditions left by any earlier Fill or caller, so the
            ' result depends only on the UserId passed here.
            Me.Filter.Reset()
            ' The filter key is the schema property Name "UserId", not the column name USER_ID.
            Me.Filter.Add("UserId", UserId)
            ' The parameterless base Fill runs with the filter that was just set.
            Me.Fill()
        End Sub


#End Region

        ' Add method.
        Public Function Add(ByVal Item As ISecurityUser) As Integer Implements ISecurityUsers.Add
            ' The result of the base Add is ignored.
            MyBase.Add(Item)
            ' Returns Count - 1, which is the new item's index when the base appends to the end.
            ' Adding to a collection of 4 items makes Count 5, so the method returns 4.
            Return Me.Count - 1
        End Function

        ' AddNew method
        Public Shadows Function AddNew() As ISecurityUser Implements ISecurityUsers.AddNew
            ' The base result is converted to ISecurityUser on return, so an item of another type
            ' fails at this conversion.
            Return MyBase.AddNew()
        End Function

        ' CreateNew method
        ' Returns a new instance of a Business Object that can be configured and 
        ' added to the collection
        Public Shadows Function CreateNew() As ISecurityUser Implements ISecurityUsers.CreateNew
            ' BaseCreateNew builds the object. Unlike AddNew, nothing here puts it into the
            ' collection; the caller adds it later with Add.
            Dim o As IBusinessObject = MyBase.BaseCreateNew
            ' CreateNew sets the new-object flag before the caller sees the object. AddNew does
            ' not set it here and leaves that to the base.
            o.IsNewObjectFlag = True
            ' The IBusinessObject is returned as ISecurityUser, so the object built by the base
            ' must implement that interface.
            Return o
        End Function

        ' Remove method
        ' Allows a developer to remove an item from the collection.
        Public Shadows Sub Remove(ByVal Item As ISecurityUser) Implements ISecurityUsers.Remove
            ' Shadows hides the base Remove only for callers typed as SecurityUsers. A call
            ' through a base-typed reference goes straight to the base method.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one Schema describing the SEC_USER table and registers it only after every
        ''' property has been added. The properties are added in the order they appear below.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim s As ISchema = New Schema

            ' This uses the interface's full type name, so it throws if InitializeClass has not
            ' yet set _ListInterface.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Security User"
            s.TableName = "SEC_USER"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Inside this block a bare .Add targets s. Each nested With temporarily changes the
            ' target, which is why every .Add(pi...) appears after its End With.
            With s

                ' UserId is required, is limited to 20 characters and is uppercased. Its TypeRef
                ' USER_ID is shared by AddedBy and ChangedBy.
                Dim piUserId As New StringValuePropertyInfo
                With piUserId
                    .Name = "UserId"
                    .ColumnName = "USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "User ID"
                    .Description = "This value property displays the user ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' Only this property is given a KeyPosition, so the key consists of this
                    ' single column.
                    .KeyPosition = 1
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "USER_ID"
                End With
                .Add(piUserId)

                ' OrganizationId and OrganizationUnitId below share the same settings: required, 8
                ' characters, uppercased and TypeRef ORG.
                Dim piOrgId As New StringValuePropertyInfo
                With piOrgId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "ORG"
                End With
                .Add(piOrgId)

                Dim piOrgUnitId As New StringValuePropertyInfo
                With piOrgUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "ORG"
                End With
                .Add(piOrgUnitId)


                ' Language is required, limited to 6 characters and uppercased, with TypeRef
                ' LANGUAGE_CODE.
                Dim piLanguage As New StringValuePropertyInfo
                With piLanguage
                    .Name = "Language"
                    .ColumnName = "LANGUAGE"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Language"
                    .Description = "This value property displays the language to be used. "
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 6
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "LANGUAGE_CODE"
                End With
                .Add(piLanguage)

                ' No Capitalization rule is set here, so, unlike the identifier fields, this value
                ' is not uppercased by the schema.
                Dim piUserPassword As New StringValuePropertyInfo
                With piUserPassword
                    .Name = "UserPassword"
                    .ColumnName = "USER_PASSWORD"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Password"
                    .Description = "This value property displays the user's password."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 30
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "varchar"
                End With
                .Add(piUserPassword)

                ' UserDescription is required and limited to 50 characters. Like the password, it
                ' has no capitalization rule.
                Dim piUserDesc As New StringValuePropertyInfo
                With piUserDesc
                    .Name = "UserDescription"
                    .ColumnName = "USER_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Description"
                    .Description = "This value property displays the user's description."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(piUserDesc)

                ' ActiveFlag is the first of several Boolean flags that use TypeRef YES_NO. None
                ' of them is marked required.
                Dim piActiveFlag As New BooleanValuePropertyInfo
                With piActiveFlag
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Active"
                    .Description = "This value property allows for the setting of the Active flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piActiveFlag)

                ' SecurityLevel is optional, limited to 12 characters and not uppercased.
                Dim piSecurityLevel As New StringValuePropertyInfo
                With piSecurityLevel
                    .Name = "SecurityLevel"
                    .ColumnName = "SECURITY_LEVEL"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Security Level"
                    .Description = "This value property displays the security level."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "varchar"
                End With
                .Add(piSecurityLevel)

                Dim piSecurityOverrideFlag As New BooleanValuePropertyInfo
                With piSecurityOverrideFlag
                    .Name = "SecurityOverrideFlag"
                    .ColumnName = "SECURITY_OVERRIDE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Override Security"
                    .Description = "This value property allows for the setting of the Security Override flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piSecurityOverrideFlag)

                Dim piShowPortalFlag As New BooleanValuePropertyInfo
                With piShowPortalFlag
                    .Name = "ShowPortalFlag"
                    .ColumnName = "SHOW_PORTAL_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Show Portal"
                    .Description = "This value property allows for the setting of the Show Portal flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piShowPortalFlag)

                ' EmailAddress is required and limited to 100 characters.
                Dim piEmailAddress As New StringValuePropertyInfo
                With piEmailAddress
                    .Name = "EmailAddress"
                    .ColumnName = "EMAIL_ADDRESS"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Email"
                    .Description = "This value property displays the user's email address."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 100
                    ' Requires at least one character, an @, a label made of word characters or
                    ' hyphens, a dot, then word characters. "user@mail-host.com" matches, while
                    ' "user@localhost" does not because no dot follows the label.
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                .Add(piEmailAddress)

                Dim piSuperUserFlag As New BooleanValuePropertyInfo
                With piSuperUserFlag
                    .Name = "SuperUserFlag"
                    .ColumnName = "SUPER_USER_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Super User"
                    .Description = "This value property allows for the setting of the Super User flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piSuperUserFlag)

                Dim piShowWizardIntroFlag As New BooleanValuePropertyInfo
                With piShowWizardIntroFlag
                    .Name = "ShowWizardIntroFlag"
                    .ColumnName = "SHOW_WIZARD_INTRO_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Use Wizard Intro"
                    .Description = "This value property allows for the setting of the Show Wizard Intro flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piShowWizardIntroFlag)



                ' Behavior properties
                Dim piAddOper As New StringValuePropertyInfo
                ' AddedBy is required, whereas ChangedBy below is not. Both use the 20-character,
                ' uppercased USER_ID settings of UserId.
                With piAddOper
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "USER_ID"
                End With
                .Add(piAddOper)

                Dim piAddDate As New DateValuePropertyInfo
                ' The two audit dates use DateValuePropertyInfo with TypeRef datetime and set no
                ' range.
                With piAddDate
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added on"
                    .Description = "This value properrty displays the date the record was created."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "datetime"
                End With
                .Add(piAddDate)

                Dim piModOper As New StringValuePropertyInfo
                With piModOper
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "USER_ID"
                End With
                .Add(piModOper)

                Dim piModDate As New DateValuePropertyInfo
                With piModDate
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "datetime"
                End With
                .Add(piModDate)

                ' ConcurrencyId is the only Int64 property. The literal 999999999999 is too large
                ' for Integer, so VB types it as Long, which keeps MaxValue in range.
                Dim piConcurrencyID As New LongValuePropertyInfo
                With piConcurrencyID
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(piConcurrencyID)


                Dim piSegmentControlFlag As New BooleanValuePropertyInfo
                With piSegmentControlFlag
                    .Name = "SegmentControlFlag"
                    .ColumnName = "SEGMENT_CONTROL_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Segment Control"
                    .Description = "This value property allows for the setting of the Segment Control flag."
                    .IsValueType = True
                    ' Among the Boolean flags, only SegmentControlFlag sets an explicit
                    ' DefaultValue.
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "YES_NO"
                End With
                .Add(piSegmentControlFlag)

                Dim piBroadcastUserId As New StringValuePropertyInfo
                ' BroadcastUserId and BroadcastPassword are optional strings allowed up to 8000
                ' characters, with TypeRef varchar and no capitalization rule.
                With piBroadcastUserId

                    .Name = "BroadcastUserId"
                    .ColumnName = "BROADCAST_USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Broadcast User ID"
                    .Description = "This value property displays the broadcast user ID."
                    .IsValueType = True
                    .MaxLength = 8000
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "varchar"
                End With
                .Add(piBroadcastUserId)

                Dim piBroadcastPassWord As New StringValuePropertyInfo
                With piBroadcastPassWord

                    .Name = "BroadcastPassword"
                    .ColumnName = "BROADCAST_PASSWORD"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Broadcast Password"
                    .Description = "This value property displays the broadcast password."
                    .IsValueType = True
                    .MaxLength = 8000
                    .AccessModifier = AccessModifiers.AssemblyFriend
                    .TypeRef = "varchar"
                End With
                .Add(piBroadcastPassWord)

                Dim piMrmUserOption1 As New CodePropertyInfo


                ' The three code properties differ only in their Name, column, captions and the
                ' Type parameter suffix. They use PropertyType CodeProperty and the AppCode type
                ' and set no MaxLength or TypeRef.
                With piMrmUserOption1
                    .Name = "CallCenterUserOptionCode1"
                    .ColumnName = "MRM_USER_OPTION_CODE_1"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "User Option 1"
                    .Description = "User Option 1"
                    .AccessModifier = AccessModifiers.AssemblyFriend

                    ' All three use Subsystem "SEC". Only the Type parameter, MRM_USER_OPTION_1 to
                    ' _3, tells them apart.
                    .Parameters.Add(New CodeParameter("Subsystem", "SEC", False))
                    .Parameters.Add(New CodeParameter("Type", "MRM_USER_OPTION_1", False))

                End With

                .Add(piMrmUserOption1)

                Dim piMrmUserOption2 As New CodePropertyInfo

                With piMrmUserOption2
                    .Name = "CallCenterUserOptionCode2"
                    .ColumnName = "MRM_USER_OPTION_CODE_2"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "User Option 2"
                    .Description = "User Option 2"

                    .AccessModifier = AccessModifiers.AssemblyFriend

                    .Parameters.Add(New CodeParameter("Subsystem", "SEC", False))
                    .Parameters.Add(New CodeParameter("Type", "MRM_USER_OPTION_2", False))

                End With

                .Add(piMrmUserOption2)

                Dim piMrmUserOption3 As New CodePropertyInfo
                With piMrmUserOption3

                    .Name = "CallCenterUserOptionCode3"
                    .ColumnName = "MRM_USER_OPTION_CODE_3"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "User Option 3"
                    .Description = "User Option 3"
                    .AccessModifier = AccessModifiers.AssemblyFriend

                    .Parameters.Add(New CodeParameter("Subsystem", "SEC", False))
                    .Parameters.Add(New CodeParameter("Type", "MRM_USER_OPTION_3", False))

                End With
                .Add(piMrmUserOption3)


                ' ----- List Properties ------

                ' Non data properties

                Dim piGroupMembers As New ListPropertyInfo()
                ' List properties set no ColumnName. Each one links a child collection to this
                ' user through a Relationship instead of mapping a column of SEC_USER.
                With piGroupMembers
                    .Name = "GroupMembers"
                    .Type = GetType(CALNENIX.API.SecurityInfo.ISecurityGroupMembers)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    ' Every list property in this schema leaves its caption empty.
                    .Caption = ""
                    .Description = "This list property displays the different group members."
                    .IsValueType = False
                    ' TargetCollectionInterface is set to the same interface as Type, both here
                    ' and in each list below.
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityGroupMembers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' The first name in the pair is this user's UserId. The reporting list at the
                    ' end maps it to SubmitByUser, which shows that the second name is the
                    ' property on the child. ParentToChild copies the value in that direction.
                    .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.FKLink

                    .AccessModifier = AccessModifiers.AssemblyFriend

                End With

                .Add(piGroupMembers)

                Dim piMenuFavorites As New ListPropertyInfo
                With piMenuFavorites
                    .Name = "MenuFavorites"
                    ' The same relationship shape as GroupMembers, pointing at the menu favorites
                    ' collection.
                    .Type = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuFavorites)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = ""
                    .Description = "This list property displays the menu favorites."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuFavorites)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.FKLink

                    .AccessModifier = AccessModifiers.AssemblyFriend

                End With

                .Add(piMenuFavorites)


                Dim piCustomerSegmentControls As New ListPropertyInfo
                With piCustomerSegmentControls
                    .Name = "CustomerSegmentControls"
                    ' This list and the two that follow take their interfaces from the
                    ' CustomerInfo, ProductInfo and ReportingInfo namespaces, so those interfaces
                    ' must be available when this file compiles.
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = ""
                    .Description = "This list property displays the customer segment controls."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.FKLink

                    .AccessModifier = AccessModifiers.AssemblyFriend

                End With

                .Add(piCustomerSegmentControls)

                Dim piProductQuickPicks As New ListPropertyInfo
                With piProductQuickPicks
                    .Name = "ProductQuickPicks"
                    ' The product quick picks are keyed on UserId in the child, like the lists
                    ' above.
                    .Type = GetType(CALNENIX.API.ProductInfo.IProductQuickPicks)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = ""
                    .Description = "This list property displays the product quick picks."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductQuickPicks)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.FKLink

                    .AccessModifier = AccessModifiers.AssemblyFriend

                End With

                .Add(piProductQuickPicks)

                Dim piReportingScheduleSetupList As New ListPropertyInfo
                With piReportingScheduleSetupList
                    .Name = "ReportingScheduleSetupList"
                    .Type = GetType(CALNENIX.API.ReportingInfo.IReportingScheduleSetupList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = ""
                    .Description = "This list property displays the reporting schedule setup list."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingScheduleSetupList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' This is the only pair whose child property name differs from UserId: the
                    ' parent's UserId is copied into the child's SubmitByUser.
                    .Relationship.Add(New RelationshipPair("UserId", "SubmitByUser", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.FKLink


                    .AccessModifier = AccessModifiers.AssemblyFriend

                End With
                .Add(piReportingScheduleSetupList)

            End With

            ' The schema is registered only after all properties and relationships are complete.
            Schemas.Add(s)
        End Sub

        ''' <summary>
        ''' Shared, so it needs no instance and cannot use _ItemType. It resolves the item type
        ''' itself and, when that type has its own PropertyDescriptors method, uses that method's
        ''' descriptors. Shadows hides any shared member of the same name in the base.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim mi As System.Reflection.MethodInfo
            ' This is the same lookup InitializeClass uses for _ItemType, so both name the same
            ' concrete item class.
            Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityUser))
            ' FlattenHierarchy also finds a public shared PropertyDescriptors inherited from a
            ' base of the item type. Because GetMethod looks the name up alone, more than one
            ' public shared overload would make it throw AmbiguousMatchException.
            mi = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' With no such method, descriptors come from the standard TypeDescriptor
                ' reflection over the item type.
                Return TypeDescriptor.GetProperties(objType)
            End If
            ' Invoke(Nothing, Nothing) calls the shared method with no target and no arguments, so
            ' the method found must take no parameters and must return a
            ' PropertyDescriptorCollection for the cast to succeed.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

End Namespace

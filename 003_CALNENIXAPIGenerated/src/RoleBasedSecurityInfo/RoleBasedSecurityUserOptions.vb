' Defines a bindable, serializable collection of user option records stored in the RBS_USER_OPTION
' table, built on BusinessObjectCollection. InitializeClass sets the list and item interfaces and
' looks up their concrete types through App. InitializeSchema reads the list interface, so it
' depends on InitializeClass having run first, and then maps every property to a column with its
' caption, length and default. Fill(UserId) narrows the shared Filter before loading. The typed
' Item, Add, AddNew, CreateNew and Remove members wrap the base collection and cast results to
' IRoleBasedSecurityUserOption.
Imports System.ComponentModel
Imports CALNENIX.API.RoleBasedSecurityInfo
Imports CALNENIX.API.Core

Namespace RoleBasedSecurityInfo
''' <summary>
''' The attributes let the collection be serialized and bound as a list to data-bound controls, and
''' the interface gives callers a typed contract separate from this concrete class.
''' </summary>
<Serializable()> _
<Description("A collection of Role Based Security User Option objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class RoleBasedSecurityUserOptions
    Inherits BusinessObjectCollection
    Implements IRoleBasedSecurityUserOptions

#Region " Constructors "
    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection and adds no state
    ''' of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates the collection scoped by an organization id and an organization unit id, which are
    ''' passed straight to the base class.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates the collection under a name and attached to a parent business object, for use as a
    ''' child collection.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Used when the collection is rebuilt from serialized data; the stored info and context go to
    ''' the base class unchanged.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region


#Region " Methods "
    Protected Overrides Sub InitializeClass()
        ' A name supplied through a constructor is kept, and the default name is set only when the
        ' current name is empty.
        If Name.Length = 0 Then
            Name = "RoleBasedSecurityUserOptions"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.RoleBasedSecurityInfo
        _ListInterface = GetType(IRoleBasedSecurityUserOptions)
        ' The concrete list and item classes are looked up from their interfaces through App
        ' rather than named here, so the types used at runtime come from that lookup.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IRoleBasedSecurityUserOption)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IRoleBasedSecurityUserOption Implements IRoleBasedSecurityUserOptions.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, index 3
            ' and index -1 both give Nothing, while index 2 returns the last item cast to the item
            ' interface.
            If (nIndex >= 0 And nIndex < Items.Count) Then Return CType(MyBase.Item(nIndex), IRoleBasedSecurityUserOption)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the options of one user: the filter is reset before the UserId criterion is added, and
    ''' the parameterless Fill runs only after the filter is set up.
    ''' </summary>
    Public Overridable Overloads Sub Fill(UserId As String) Implements IRoleBasedSecurityUserOptions.Fill
        Filter.Reset()
        Filter.Add("UserId", UserId)
        Fill()
    End Sub

    Public Overloads Function Add(Item As IRoleBasedSecurityUserOption) As Integer Implements IRoleBasedSecurityUserOptions.Add
        MyBase.Add(Item)
        ' The index is computed as Count - 1 after the base Add, which is the new item's position
        ' when the base appends; with two items before the call, Count becomes 3 and 2 is
        ' returned.
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As IRoleBasedSecurityUserOption Implements IRoleBasedSecurityUserOptions.AddNew
        ' Delegates to the base AddNew and only casts the result to the typed item interface.
        Return CType(MyBase.AddNew(), IRoleBasedSecurityUserOption)
    End Function

    Public Overloads Function CreateNew() As IRoleBasedSecurityUserOption Implements IRoleBasedSecurityUserOptions.CreateNew
        ' After the base creates the object, IsNewObjectFlag is set so the object is marked as new
        ' before it is returned cast to the item interface.
        Dim o As IBusinessObject = BaseCreateNew()
        o.IsNewObjectFlag = True
        Return CType(o, IRoleBasedSecurityUserOption)
    End Function

    Public Overloads Sub Remove(Item As IRoleBasedSecurityUserOption) Implements IRoleBasedSecurityUserOptions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " IBusinessObject Implementation "
    ''' <summary>
    ''' Builds one schema for the collection: the entity name, caption and table, then one property
    ''' info per column, each giving the property name, column name, .NET type, caption, length or
    ''' range and default.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim s As ISchema
        s = New Schema()

        ' The entity name comes from _ListInterface, which InitializeClass assigns; if it has not
        ' been set yet this line fails.
        s.Name = _ListInterface.FullName  'Entity Name 
        s.ItemCaption = "Role Based Security User Option"     'Entity Caption
        s.TableName = "RBS_USER_OPTION"   'Database Table
        s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim UserIdProperty As New StringValuePropertyInfo()
        With UserIdProperty
            .Name = "UserId"
            .ColumnName = "USER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "User Id"
            .Description = "This value property displays the user ID."
            .IsValueType = True
            .IsRequired = True
            ' UserId is the only property in this schema given a key position, so it is the single
            ' key column of the records.
            .KeyPosition = 1
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(UserIdProperty)

        ' The boolean flags declare a Boolean .NET type while their TypeRef is varchar, and each
        ' supplies its own default value.
        Dim SegmentControlFlagProperty As New BooleanValuePropertyInfo()
        With SegmentControlFlagProperty
            .Name = "SegmentControlFlag"
            .ColumnName = "SEGMENT_CONTROL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Segment Control Flag"
            .Description = "This value property allows for the setting of the Segment Control flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(SegmentControlFlagProperty)

        Dim LanguageProperty As New StringValuePropertyInfo()
        With LanguageProperty
            .Name = "Language"
            .ColumnName = "LANGUAGE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Language"
            .Description = "This value property displays the language."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(LanguageProperty)

        Dim SuperUserFlagProperty As New BooleanValuePropertyInfo()
        With SuperUserFlagProperty
            .Name = "SuperUserFlag"
            .ColumnName = "SUPER_USER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Super User Flag"
            .Description = "This value property displays whether the user is a Super User."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(SuperUserFlagProperty)

        Dim ShowPortalFlagProperty As New BooleanValuePropertyInfo()
        With ShowPortalFlagProperty
            .Name = "ShowPortalFlag"
            .ColumnName = "SHOW_PORTAL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Show Portal Flag"
            .Description = "This value property allows for the setting of the Show Portal flag."
            .IsValueType = True
            ' ShowPortalFlag is the one flag here whose default is True; the other flags default
            ' to False.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(ShowPortalFlagProperty)

        Dim ShowWizardIntroFlagProperty As New BooleanValuePropertyInfo()
        With ShowWizardIntroFlagProperty
            .Name = "ShowWizardIntroFlag"
            .ColumnName = "SHOW_WIZARD_INTRO_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Show Wizard Intro Flag"
            .Description = "This value property allows for the setting of the Show Wizard Intro flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(ShowWizardIntroFlagProperty)

        ' SecurityLevel is a required integer that starts at 0 unless a value is set.
        Dim SecurityLevelProperty As New IntegerValuePropertyInfo()
        With SecurityLevelProperty
            .Name = "SecurityLevel"
            .ColumnName = "SECURITY_LEVEL"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Security Level"
            .Description = "This value property displays the security level."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "int"
        End With
        s.Add(SecurityLevelProperty)

        ' The optional string columns from here on set no IsRequired and no default, only the
        ' 8000-character maximum length.
        Dim BroadcastUserIdProperty As New StringValuePropertyInfo()
        With BroadcastUserIdProperty
            .Name = "BroadcastUserId"
            .ColumnName = "BROADCAST_USER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Broadcast User Id"
            .Description = "This value property displays the broadcast user ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(BroadcastUserIdProperty)

        Dim BroadcastPasswordProperty As New StringValuePropertyInfo()
        With BroadcastPasswordProperty
            .Name = "BroadcastPassword"
            .ColumnName = "BROADCAST_PASSWORD"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Broadcast Password"
            .Description = "This value property displays the broadcast password."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(BroadcastPasswordProperty)

        Dim ReplyToEmailAddressProperty As New StringValuePropertyInfo()
        With ReplyToEmailAddressProperty
            .Name = "ReplyToEmailAddress"
            .ColumnName = "REPLY_TO_EMAIL_ADDRESS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Reply To Email Address"
            .Description = "This value property displays the email address you will use for replies."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(ReplyToEmailAddressProperty)

        Dim FaxEmailAddressProperty As New StringValuePropertyInfo()
        With FaxEmailAddressProperty
            .Name = "FaxEmailAddress"
            .ColumnName = "FAX_EMAIL_ADDRESS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fax Email Address"
            .Description = "This value property displays the fax number associated with the email address."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(FaxEmailAddressProperty)

        Dim FaxNameProperty As New StringValuePropertyInfo()
        With FaxNameProperty
            .Name = "FaxName"
            .ColumnName = "FAX_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fax Name"
            .Description = "This value property displays the name of the person associated with the fax number."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(FaxNameProperty)

        ' The audit properties use differently named columns: AddedBy maps to ADDOPER, AddedOn to
        ' ADDDATE, ChangedBy to MODOPER and ChangedOn to MODDATE.
        Dim AddedByProperty As New StringValuePropertyInfo()
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(AddedByProperty)

        Dim AddedOnProperty As New DateValuePropertyInfo()
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            ' The default is the date part of App.ServerDateTime, evaluated once when this schema
            ' is built, so a server time of 14:30 gives midnight of that day as the default for
            ' records that use this schema.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        s.Add(AddedOnProperty)

        Dim ChangedByProperty As New StringValuePropertyInfo()
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(ChangedByProperty)

        ' ChangedOn is neither required nor given a default, unlike AddedOn.
        Dim ChangedOnProperty As New DateValuePropertyInfo()
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        s.Add(ChangedOnProperty)

        ' ConcurrencyId is a required decimal that defaults to 0 and is bounded to eighteen digits
        ' of nines on either side of zero.
        Dim ConcurrencyIdProperty As New DecimalValuePropertyInfo()
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999999999D
            .MaxValue = 999999999999999999D
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        s.Add(ConcurrencyIdProperty)


        ' The schema is registered only after all of its properties have been added.
        Schemas.Add(s)
    End Sub
    ''' <summary>
    ''' Returns the property descriptors of the item type, not of this collection class, and needs
    ''' no instance because it is shared.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim listType As Type = App.GetAPITypeForInterface(GetType(IRoleBasedSecurityUserOption))
        ' FlattenHierarchy together with Static and Public means a public shared
        ' PropertyDescriptors method inherited by the item type is also found.
        Dim method As Reflection.MethodInfo = listType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If (method Is Nothing) Then
            ' When the item type offers no such method, the descriptors come from the standard
            ' TypeDescriptor lookup of its properties.
            Return TypeDescriptor.GetProperties(listType)
        Else
            ' The method is shared, so it is invoked with no target object and no arguments, and
            ' its result is cast back to PropertyDescriptorCollection.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class
End Namespace

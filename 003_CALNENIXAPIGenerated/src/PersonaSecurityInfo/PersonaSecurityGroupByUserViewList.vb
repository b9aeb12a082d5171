' Defines a bindable, serializable collection of rows from a database view that pairs users with
' security groups and carries each group's permission flags for designers, debug tools and screen
' publishing. InitializeClass names the list and resolves the concrete list and item types through
' App.GetAPITypeForInterface. InitializeSchema then builds the property-to-column map and
' registers it in Schemas, and it reads _ListInterface, so it depends on InitializeClass having
' set that field first. Fill narrows the base collection's Filter to one group, organization and
' organization unit before loading. Add, Remove, AddNew and CreateNew convert between the item
' interface and IBusinessObject and hand the work to the base collection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API

Namespace PersonaSecurityInfo
#Region " IPersonaSecurityGroupByUserViewListSchema "

''' <summary>
''' ListBindable and Bindable mark the collection for data binding, and Serializable lets it be
''' serialized along with the state held by BusinessObjectCollection. Items are stored as
''' IBusinessObject and exposed as IPersonaSecurityGroupByUserView.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Persona Security Group By User View objects")> _
Public Class PersonaSecurityGroupByUserViewList
    Inherits BusinessObjectCollection
    Implements IPersonaSecurityGroupByUserViewList

#Region " Factory Helpers "


    ''' <summary>
    ''' All setup happens in the base constructor, and this class adds nothing of its own.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Scopes the list to an organization and organization unit by passing both values straight to
    ''' the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Gives the list a name and a parent object. If the resulting Name is empty, InitializeClass
    ''' replaces it with the class's default name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor, which the Serializable pattern needs so that a serialized list
    ''' can be rebuilt. It passes the stored info and context to the base class to restore its
    ''' state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets the identity and type information that the base collection and InitializeSchema read
    ''' later: the list name, the namespace category, and the list and item interfaces together with
    ''' their resolved concrete types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()


        ' A name given by the caller is kept, and only an empty name falls back to the class name.
        If Name.Length = 0 Then
            Name = "PersonaSecurityGroupByUserViewList"
        End If

        Me.CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo


        ' The interfaces are fixed here, but the concrete types come from
        ' App.GetAPITypeForInterface. That mapping, not this class, decides which implementation
        ' is used for the list and for each item.
        _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserViewList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        ' _ItemType is the resolved implementation of a single row, and the same lookup is
        ' repeated in PropertyDescriptors below.
        _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer over the base Items, cast to the item interface.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityGroupByUserView _
        Implements IPersonaSecurityGroupByUserViewList.Item

        Get
            ' An index outside the list returns Nothing instead of throwing. For example, with
            ' three items, index 3 or -1 gives Nothing, while index 2 gives the last item.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(Items(nIndex), IPersonaSecurityGroupByUserView)
            Else
                Return Nothing
            End If
        End Get

    End Property


    ''' <summary>
    ''' Loads the rows for one group within one organization and organization unit. The three filter
    ''' names match the schema properties that carry KeyPositions 1 to 3, so the filter covers the
    ''' full declared key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal GroupId As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)

        ' Resetting the filter first keeps criteria from an earlier call or caller out of this
        ' query.
        Me.Filter.Reset()
        Me.Filter.Add("GroupId", GroupId)
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The parameterless base Fill runs the query using the Filter built just above.
        Me.Fill()

    End Sub

    ''' <summary>
    ''' Returns the position of the new item, taken as Count - 1 after the base Add. For example, a
    ''' list of two items reports index 2 for the added third item.
    ''' </summary>
    Public Function Add(Item As IPersonaSecurityGroupByUserView) As Integer Implements IPersonaSecurityGroupByUserViewList.Add

        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1

    End Function

    Public Function AddNew() As IPersonaSecurityGroupByUserView Implements IPersonaSecurityGroupByUserViewList.AddNew

        ' Casting to BindingList(Of IBusinessObject) calls that class's AddNew rather than this
        ' method, which would otherwise recurse. The base BindingList creates the item and adds it
        ' to the list.
        Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IPersonaSecurityGroupByUserView)

    End Function

    ''' <summary>
    ''' Builds an item through the base BaseCreateNew and returns it as the item interface.
    ''' </summary>
    Public Function CreateNew() As IPersonaSecurityGroupByUserView Implements IPersonaSecurityGroupByUserViewList.CreateNew

        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        ' Marks the object as new rather than loaded from the view. Unlike AddNew, this method
        ' does not add the object to the list itself.
        obj.IsNewObjectFlag = True
        Return DirectCast(obj, IPersonaSecurityGroupByUserView)

    End Function

    Public Sub Remove(Item As IPersonaSecurityGroupByUserView) Implements IPersonaSecurityGroupByUserViewList.Remove

        ' The item is cast back to IBusinessObject because the base collection stores its elements
        ' under that type.
        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

#End Region

#Region " IPersonaSecurityGroupByUserViewSchema "

    ''' <summary>
    ''' Describes the row shape: one Schema named after the list interface, mapped to the view
    ''' PSM_GROUP_BY_USER_VW, with one property info per column added in a fixed order.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim aBooleanPropertyInfo As BooleanValuePropertyInfo
        Dim aStringPropertyInfo As StringValuePropertyInfo
        Dim aDatePropertyInfo As DateValuePropertyInfo
        Dim aLongPropertyInfo As LongValuePropertyInfo

        Dim schema As ISchema
        Dim aPropertyInfoList As IPropertyInfoList

        schema = New Schema
        schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Persona Security Group By User View"
        schema.TableName = "PSM_GROUP_BY_USER_VW"
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' The same schema object is used through its IPropertyInfoList interface, so every Add
        ' below fills the schema that is registered at the end.
        aPropertyInfoList = CType(schema, IPropertyInfoList)

#Region " Properties "

        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            ' UserId is required and stored in upper case but has no KeyPosition, so it is not
            ' part of the declared key even though it identifies the user.
            .Name = "UserId"
            .ColumnName = "USER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "User Id"
            .Description = "This value property displays the user ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "GroupId"
            .ColumnName = "GROUP_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Group Id"
            .Description = "This value property displays the group ID."
            .IsValueType = True
            .IsRequired = True
            ' GroupId is the first key part, followed by OrganizationId as the second and
            ' OrganizationUnitId as the third.
            .KeyPosition = 1
            .MaxLength = 30
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "GROUP_CODE"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "GroupName"
            .ColumnName = "GROUP_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Group Name"
            .Description = "This value property displays th group ID."
            .IsValueType = True
            .IsRequired = True
            ' Group names may be up to 80 characters and, unlike the ID columns, keep their case
            ' because no Capitalization rule is set.
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FULL_NAME"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "GroupDescription"
            .ColumnName = "GROUP_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Group Description"
            .Description = "This value property displays a description of the group."
            .IsValueType = True
            ' GroupDescription is the only text column here that is neither required nor
            ' capitalized, so it may be left empty.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Active Flag"
            .Description = "This value property displays whether the user is active."
            .IsValueType = True
            ' ActiveFlag is the only flag that defaults to True, while every permission flag below
            ' defaults to False.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            ' Each permission flag uses TypeRef YES_NO and maps to a differently spelled column.
            ' The ColumnName, not the property name, binds it to the view.
            .Name = "UseApplicationDesignerFlag"
            .ColumnName = "USE_APP_DESIGNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Use Application Designer Flag"
            .Description = "This value property displays whether the group is allowed to use the application designer."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "UseDbDesignerFlag"
            .ColumnName = "USE_DB_DESIGNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Use Db Designer Flag"
            .Description = "This value property displays whether the group is allowed to use the database designer."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "UseToolbarDesignerFlag"
            .ColumnName = "USE_TOOLBAR_DESIGNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Use Toolbar Designer Flag"
            .Description = "This value property displays whether the group is allowed to use the toolbar designer."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "PublishScreensFlag"
            .ColumnName = "PUBLISH_SCREENS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Publish Screens Flag"
            .Description = "This value property displays whether the group is allowed to publish screens."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "AddedBy"
            ' Audit columns use short database names, ADDOPER and ADDDATE, behind the readable
            ' property names AddedBy and AddedOn.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are optional because
            ' a row that was never modified has no change audit.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aDatePropertyInfo = New DateValuePropertyInfo
        With aDatePropertyInfo

            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            ' The date properties use the lowercase TypeRef "datetime" rather than an upper-case
            ' type code like the other columns.
            .TypeRef = "datetime"

        End With
        aPropertyInfoList.Add(aDatePropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aDatePropertyInfo = New DateValuePropertyInfo
        With aDatePropertyInfo

            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"

        End With
        aPropertyInfoList.Add(aDatePropertyInfo)
        '------------------------------------------------------------------------------
        aLongPropertyInfo = New LongValuePropertyInfo
        With aLongPropertyInfo

            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' ConcurrencyId is limited to twelve digits in either direction, from -999999999999 to
            ' 999999999999.
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"

        End With
        aPropertyInfoList.Add(aLongPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Organization and unit IDs are short, upper-cased codes of at most eight characters,
            ' and both share TypeRef ORG.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aStringPropertyInfo = New StringValuePropertyInfo
        With aStringPropertyInfo

            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "This value property dispalys the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            ' Third and last key part. Together with GroupId and OrganizationId it matches the
            ' three criteria that Fill sets.
            .KeyPosition = 3
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"

        End With
        aPropertyInfoList.Add(aStringPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "UseDebugToolsFlag"
            .ColumnName = "USE_DEBUG_TOOLS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Can use debug tools"
            ' The last three flags have an empty Description, so only their Caption carries
            ' display text.
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "UseStyleDesignerFlag"
            .ColumnName = "USE_STYLE_DESIGNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Can Use Style Designer"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)
        '------------------------------------------------------------------------------
        aBooleanPropertyInfo = New BooleanValuePropertyInfo
        With aBooleanPropertyInfo

            .Name = "UseWebDesignerFlag"
            .ColumnName = "USE_WEB_DESIGNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "can Use Web Designer"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"

        End With
        aPropertyInfoList.Add(aBooleanPropertyInfo)

#End Region
        ' Registering the finished schema in Schemas is what makes it available to the base
        ' collection.
        Schemas.Add(schema)

    End Sub

#End Region

    ''' <summary>
    ''' Shared helper that returns property descriptors for the item type without needing a list
    ''' instance. It resolves the item implementation the same way InitializeClass does.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim aMethodInfo As System.Reflection.MethodInfo
        Dim aType As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupByUserView))

        ' Looks for a public static PropertyDescriptors method on the item type, including one
        ' inherited from a base class because of FlattenHierarchy.
        aMethodInfo = aType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If aMethodInfo Is Nothing Then
            ' When the item type has no such method, the descriptors come from standard
            ' TypeDescriptor reflection over the type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(aType)
        End If
        ' The method is static and takes no arguments, so it is invoked with no target and no
        ' parameters, and its result is cast to a PropertyDescriptorCollection.
        Return CType(aMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

End Class

#End Region
End Namespace

' Holds a typed list of order free-shipping text business objects, built on the generic
' BusinessObjectCollection base and exposed through IOrderFreeShippingTextList. InitializeClass
' records the list and item interfaces and looks up their concrete classes through
' Global.App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface to name the
' schema, so it relies on InitializeClass having run first, or that read would fail on Nothing.
' The schema maps each item property to a column of ORD_FREE_SHIPPING_TEXT and links each item to
' its organization unit. Fill with three key values fills the shared Filter and then loads through
' the parameterless base Fill, while the typed members cast between the item interface and the
' base business object type.
Imports System.ComponentModel
Imports System.Reflection


Namespace OrderInfo

    ''' <summary>
    ''' Serializable lets whole lists be serialized, and ListBindable/Bindable let data-binding
    ''' designers and grids treat the class as a bindable list of items.
    ''' </summary>
    <Serializable(), _
    Description("A collection of Order Free Shipping Text objects"), _
    ListBindable(True), _
    Bindable(True)> _
     Public Class OrderFreeShippingTextList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList

        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor, so any setup it
        ''' triggers, including the Initialize overrides, comes from the base class.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the list to an organization and organization unit by handing both ids to the base
        ''' constructor.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Lets the list be created as a named child of another business object; a non-empty Name
        ''' passed here is kept by InitializeClass.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The standard serialization constructor signature; forwarding it lets the base rebuild
        ''' its state when a serialized list is read back.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Overrides "

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced by the default, so a name given through the
            ' Name/ParentObject constructor is kept.
            If Name.Length = 0 Then
                Name = "OrderFreeShippingTextList"
            End If
            ' Records which API namespace this list belongs to, matching the OrderInfo namespace
            ' the class is declared in.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingTextList)
            ' The concrete list class is looked up from the interface at run time, not fixed here,
            ' so the registered implementation decides what _ListType is.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingText)
            ' Same lookup for items; _ItemType is the class later used to create and describe
            ' individual free-shipping text objects.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer required by the list interface; it hides the base Item and casts the
        ''' stored business object to the item interface.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFreeShippingText Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return items while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderFreeShippingText)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows matching one full key: the text id plus organization and unit, the same
        ''' three properties given KeyPosition 1 to 3 in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FreeShippingTextId As Long, ByVal OrganizationId As String, ByVal OrganizationUnitId As String) _
             Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.Fill
            With Filter
                ' Reset clears criteria left by an earlier fill, so the three entries below are
                ' the only ones the load sees.
                .Reset()
                ' Filter values are strings, so the numeric id is converted with CStr: an id of 42
                ' is added as "42".
                .Add("FreeShippingTextId", CStr(FreeShippingTextId))
                .Add("OrganizationId", OrganizationId)
                .Add("OrganizationUnitId", OrganizationUnitId)
            End With
            ' The parameterless base Fill runs with the filter just built, so calling this twice
            ' with different keys gives two independent loads, not a narrowing one.
            Fill()
        End Sub

        ''' <summary>
        ''' Typed add; the returned position is Count - 1, the index an appended item takes, so
        ''' adding to a list of two items returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingText) As Integer Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingText Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.AddNew
            ' Casting to BindingList(Of IBusinessObject) reaches that class's AddNew rather than
            ' this overload, which would otherwise call itself; BindingList.AddNew also puts the
            ' new object into the list before it is cast to the item interface.
            Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.OrderInfo.IOrderFreeShippingText)
        End Function

        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingText Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.CreateNew
            ' The object comes from BaseCreateNew; this method only marks it with IsNewObjectFlag
            ' before returning it typed.
            Dim newItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            newItem.IsNewObjectFlag = True
            Return DirectCast(newItem, CALNENIX.API.OrderInfo.IOrderFreeShippingText)
        End Function

        ''' <summary>
        ''' Typed remove that hands the item straight to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingText) Implements CALNENIX.API.OrderInfo.IOrderFreeShippingTextList.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema describing one item: its table, its columns, their limits and
        ''' defaults, and its relationship to an organization unit, then registers it with the base.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As CALNENIX.API.Core.ISchema
            Dim oStringValuePropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
            Dim oLongValuePropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
            Dim oBooleanValuePropertyInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
            Dim oDateValuePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
            Dim oListPropertyInfo As CALNENIX.API.Core.ListPropertyInfo

            ' Each property below gets a fresh info object before its With block; reusing an
            ' object already added would change the earlier property too.
            oSchema = New CALNENIX.API.Core.Schema()

            ' The schema takes its name from the list interface's full name, which InitializeClass
            ' must already have set.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Order Free Shipping Text"
            oSchema.TableName = "ORD_FREE_SHIPPING_TEXT"
            ' CBool("False") evaluates to False, so this schema does not use a primary search
            ' group.
            oSchema.UsePrimarySearchGroup = CBool("False")
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            ' First part of the three-part key: numbered automatically, with the number generated
            ' up front, required, and read-only once the row is updated.
            oLongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
            With oLongValuePropertyInfo
                .Name = "FreeShippingTextId"
                .ColumnName = "FREE_SHIPPING_TEXT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Free Shipping Text Id"
                .Description = "Free Shipping Text Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLongValuePropertyInfo)
            ' Key part two; ids are held to 8 characters and stored uppercase, and like the rest
            ' of the key they cannot change on update.
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            ' Key part three, with the same 8-character uppercase rule as OrganizationId; Fill
            ' filters on all three key parts together.
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            ' Neither required nor given a default, so whether a text is active is left to the
            ' caller.
            oBooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
            With oBooleanValuePropertyInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oBooleanValuePropertyInfo)
            ' Start of the web display window; it is the only required field with no
            ' caller-supplied value that gets a default date.
            oDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "WebDisplayBeginDate"
                .ColumnName = "WEB_DISPLAY_BEGIN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Web Display Begin Date"
                .Description = "Web Display Begin Date"
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when InitializeSchema runs, and .Date drops the
                ' time: a schema built in the afternoon defaults to midnight of that server day,
                ' even for items created later.
                .DefaultValue = Global.App.ServerDateTime.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValuePropertyInfo)
            ' The end of the display window is optional and has no default, so a text can be left
            ' without an end date.
            oDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "WebDisplayEndDate"
                .ColumnName = "WEB_DISPLAY_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Web Display End Date"
                .Description = "Web Display End Date"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValuePropertyInfo)
            ' The two web text lines and the two mobile text lines share the same 500-character
            ' limit and type reference.
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "WebLine1Text"
                .ColumnName = "WEB_LINE_1_TEXT"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Web Line 1 Text"
                .Description = "Web Line 1 Text"
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "WebLine2Text"
                .ColumnName = "WEB_LINE_2_TEXT"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Web Line 2 Text"
                .Description = "Web Line 2 Text"
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            ' Detail links are capped at 150 characters, shorter than the text lines.
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "WebShippingDetailUrl"
                .ColumnName = "WEB_SHIPPING_DETAIL_URL"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Web Shipping Detail URL"
                .Description = "Web Shipping Detail URL"
                .IsValueType = True
                .MaxLength = 150
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "URL"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "MobileLine1Text"
                .ColumnName = "MOBILE_LINE_1_TEXT"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Mobile Line 1 Text"
                .Description = "Mobile Line 1 Text"
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "MobileLine2Text"
                .ColumnName = "MOBILE_LINE_2_TEXT"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Mobile Line 2 Text"
                .Description = "Mobile Line 2 Text"
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "MobileShippingDetailUrl"
                .ColumnName = "MOBILE_SHIPPING_DETAIL_URL"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Mobile Shipping Detail URL"
                .Description = "Mobile Shipping Detail URL"
                .IsValueType = True
                .MaxLength = 150
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "URL"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            ' Audit columns follow: who added and when is required, while who changed and when is
            ' optional, since a row never updated has no changer.
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' User ids are capped at 20 characters and stored uppercase, the same for AddedBy
                ' and ChangedBy.
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValuePropertyInfo)
            oStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringValuePropertyInfo)
            oDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValuePropertyInfo)
            ' Required counter that starts at 0 for new items.
            oLongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
            With oLongValuePropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Do
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongValuePropertyInfo)
            ' Not a column but a link to the owning organization unit, loaded as needed and
            ' holding at most one unit (MinOccurs 0, MaxOccurs 1).
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
            With oListPropertyInfo
                .Name = "OrgUnitInfo"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Many_to_One_As_Needed
                .Caption = "Org Unit Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The unit is matched by OrganizationId and OrganizationUnitId on both sides, the
                ' same pair that forms key parts two and three here.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
            End With
            oSchema.Add(oListPropertyInfo)
            ' The finished schema is only usable once added to the base's Schemas collection.
            Schemas.Add(oSchema)
        End Sub

#End Region

        ''' <summary>
        ''' Shared so that binding code can get column descriptors without having a list instance.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim Type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingText))
            ' FlattenHierarchy lets a public shared PropertyDescriptors method inherited by the
            ' item class be found too; the item class must have only one such public shared
            ' method, because GetMethod throws AmbiguousMatchException when the name matches more
            ' than one.
            Dim method As MethodInfo = Type.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When the item class has no such method, the descriptors come from its public
                ' properties through TypeDescriptor.
                Return TypeDescriptor.GetProperties(Type)
            Else
                ' Invoke is given no target because the method is shared, and no arguments, so the
                ' method found must take no parameters.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class

End Namespace

' Defines a typed, serializable, data-bindable collection of order free-shipping business objects
' on top of BusinessObjectCollection. The constructors only pass their arguments to the base
' class. The InitializeClass override names the collection and maps its list and item interfaces
' to concrete types through App. The InitializeSchema override describes the ORD_FREE_SHIPPING
' table, its three-part key and a one-to-one link to the organization unit. Fill, Add, AddNew,
' CreateNew and Remove give typed wrappers over the base collection, and the shared
' PropertyDescriptors exposes the item type's properties for binding.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, while ListBindable and
    ''' Bindable let designers and binding code treat the collection as a bindable list.
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Order Free Shipping objects")> _
    Public Class OrderFreeShippings
        Inherits BusinessObjectCollection
        Implements IOrderFreeShippings


#Region "Constructors"


        ''' <summary>
        ''' Leaves all setup to the base class; the name, namespace and type mapping come from the
        ''' InitializeClass override.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to one organization and organization unit by handing both ids
        ''' unchanged to the base constructor.
        ''' </summary>
        Public Sub New( _
           ByVal OrgId As String, _
           ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Used when the collection belongs to a parent business object; the Name test in
        ''' InitializeClass keeps a non-empty name and only supplies the default when it is empty.
        ''' </summary>
        Public Sub New( _
            ByVal Name As String, _
            ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor matching the Serializable attribute; restoring state is left
        ''' to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
#Region "InitializeClass"

        Protected Overrides Sub InitializeClass()

            ' Fall back to the collection's default name only when no name has been set, so a
            ' caller-supplied name is kept.
            If Name.Length = 0 Then
                Name = "OrderFreeShippings"
            End If

            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo

            ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field
            ' must hold the list interface before the schema is built.
            _ListInterface = GetType(IOrderFreeShippings)
            ' Resolve the concrete class registered for the list interface through App, so the
            ' collection works with whatever type is mapped rather than a hard-coded class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' The item interface and its mapped type are recorded for the base collection
            ' alongside the list pair.
            _ItemInterface = GetType(IOrderFreeShipping)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region
#Region "Object Attributes"

#End Region
#Region "Object Properties"

#Region "Item"

        ''' <summary>
        ''' Shadows hides the base Item with a version typed as IOrderFreeShipping; an index outside
        ''' the list yields Nothing instead of raising an error, so with 3 items both -1 and 3
        ''' return Nothing while 0 to 2 return items.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IOrderFreeShipping Implements IOrderFreeShippings.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region
#End Region
#Region "Segment"


#End Region
#Region "Object Methods"

#Region "Fill"

        ''' <summary>
        ''' Loads the rows for one full key, since the three criteria are the schema's key positions
        ''' 1, 2 and 3; the filter names must match the schema property names exactly.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FreeShippingId As System.String, _
                    ByVal OrganizationId As System.String, _
                    ByVal OrganizationUnitId As System.String) Implements CALNENIX.API.OrderInfo.IOrderFreeShippings.Fill
            ' Clear earlier criteria so a previous Fill's filter values are not combined with this
            ' call's values.
            Filter.Reset()
            Filter.Add("FreeShippingId", FreeShippingId)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The parameterless base Fill then runs the query using the filter just built.
            Fill()
        End Sub

#End Region
#Region "Add"

        ''' <summary>
        ''' Returns the index the new item is taken to occupy, Count minus one after the base Add;
        ''' with two items already present, adding a third gives Count 3 and a return value of 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IOrderFreeShipping) As Integer Implements IOrderFreeShippings.Add

            MyBase.Add(Item)

            Return Me.Count - 1

        End Function

#End Region
#Region "AddNew"

        Public Overloads Function AddNew() As IOrderFreeShipping Implements IOrderFreeShippings.AddNew

            ' The base result is handed back as the typed item interface.
            Return MyBase.AddNew()

        End Function

#End Region
#Region "CreateNew"

        ''' <summary>
        ''' Creates an item through the base factory and marks it as new before returning it, so the
        ''' caller receives an object already flagged as not yet stored.
        ''' </summary>
        Public Overloads Function CreateNew() As IOrderFreeShipping Implements IOrderFreeShippings.CreateNew

            Dim o As IBusinessObject

            o = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True

            Return o

        End Function

#End Region
#Region "Remove"

        Public Overloads Sub Remove(ByVal Item As IOrderFreeShipping) Implements IOrderFreeShippings.Remove

            ' Delegates to the base Remove; this overload only narrows the argument to the typed
            ' item interface.
            MyBase.Remove(Item)

        End Sub

#End Region
#End Region
#Region "Object Events"


#End Region
#Region "Static Methods"


#Region "InitializeSchema"

        ''' <summary>
        ''' Builds one Schema that maps each item property to a column of ORD_FREE_SHIPPING with its
        ''' type, limits and display text, plus one association, then registers it in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oActiveFlagPI As BooleanValuePropertyInfo
            Dim oAddedByPI As StringValuePropertyInfo
            Dim oAddedOnPI As DateValuePropertyInfo
            Dim oChangedByPI As StringValuePropertyInfo
            Dim oChangedOnPI As DateValuePropertyInfo
            Dim oConcurrencyIdPI As LongValuePropertyInfo
            Dim oCouponOnlyFlagPI As BooleanValuePropertyInfo
            Dim oDescriptionPI As StringValuePropertyInfo
            Dim oFreeShippingIdPI As StringValuePropertyInfo
            Dim oMarketCodeOnlyFlagPI As BooleanValuePropertyInfo
            Dim oMembersOnlyFlagPI As BooleanValuePropertyInfo
            Dim oMembersOnlyOrderTotalAmountPI As DecimalValuePropertyInfo
            Dim oOrderTotalAmountPI As DecimalValuePropertyInfo
            Dim oOrganizationIdPI As StringValuePropertyInfo
            Dim oOrganizationUnitIdPI As StringValuePropertyInfo
            Dim oOrgUnitInfoPI As ListPropertyInfo
            Dim oSchema As ISchema

            oSchema = New Schema()

            '------------------------    PROPERTIES    ------------------------

            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Order Free Shipping"
            oSchema.TableName = "ORD_FREE_SHIPPING"
            ' UsePrimarySearchGroup takes the string "False" here, not a Boolean.
            oSchema.UsePrimarySearchGroup = "False"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'property: FreeShippingId
            oFreeShippingIdPI = New StringValuePropertyInfo()
            ' The two validity-date descriptors are declared here rather than with the other
            ' locals; both are created and filled in further down.
            Dim oValidFromDatePI, oValidToDatePI As DateValuePropertyInfo
            ' First key part: the number is generated before insert and cannot be changed on
            ' update, at most 12 characters, uppercased, and the pattern allows only letters,
            ' digits and underscores, so "FS_001" passes while "FS-001" fails.
            With oFreeShippingIdPI
                .Name = "FreeShippingId"
                .ColumnName = "FREE_SHIPPING_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Free Shipping Id"
                .Description = "Free Shipping Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 12
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllUppercase
                .ValidationExpression = "^[a-zA-Z0-9_]*$"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "varchar"
            End With
            oSchema.Add(oFreeShippingIdPI)

            'property: OrganizationId
            oOrganizationIdPI = New StringValuePropertyInfo()
            ' Second key part, required, at most 8 characters and uppercased; Fill filters on it
            ' under the same name.
            With oOrganizationIdPI
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllUppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationIdPI)

            'property: OrganizationUnitId
            oOrganizationUnitIdPI = New StringValuePropertyInfo()
            ' Third key part with the same limits as OrganizationId; together the three key
            ' positions identify one row.
            With oOrganizationUnitIdPI
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllUppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitIdPI)

            'property: Description
            oDescriptionPI = New StringValuePropertyInfo()
            ' Required free text of up to 500 characters, with no capitalization rule, unlike the
            ' id columns.
            With oDescriptionPI
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oDescriptionPI)

            'property: ActiveFlag
            oActiveFlagPI = New BooleanValuePropertyInfo()
            ' Unlike the other three flags below, ActiveFlag sets no DefaultValue.
            With oActiveFlagPI
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oActiveFlagPI)

            'property: ValidFromDate
            oValidFromDatePI = New DateValuePropertyInfo()
            ' The start of the validity window is required.
            With oValidFromDatePI
                .Name = "ValidFromDate"
                .ColumnName = "VALID_FROM_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Valid From"
                .Description = "Valid From Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "datetime"
            End With
            oSchema.Add(oValidFromDatePI)

            'property: ValidToDate
            oValidToDatePI = New DateValuePropertyInfo()
            ' The end of the validity window is not marked required, unlike ValidFromDate.
            With oValidToDatePI
                .Name = "ValidToDate"
                .ColumnName = "VALID_TO_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Valid Thru"
                .Description = "Valid To Date"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "datetime"
            End With
            oSchema.Add(oValidToDatePI)

            'property: MembersOnlyFlag
            oMembersOnlyFlagPI = New BooleanValuePropertyInfo()
            ' MembersOnlyFlag, MarketCodeOnlyFlag and CouponOnlyFlag all default to False and
            ' share the YES_NO type reference.
            With oMembersOnlyFlagPI
                .Name = "MembersOnlyFlag"
                .ColumnName = "MEMBERS_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Members Only"
                .Description = "Members Only"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oMembersOnlyFlagPI)

            'property: MarketCodeOnlyFlag
            oMarketCodeOnlyFlagPI = New BooleanValuePropertyInfo()
            With oMarketCodeOnlyFlagPI
                .Name = "MarketCodeOnlyFlag"
                .ColumnName = "MARKET_CODE_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Requires Market Code"
                .Description = "Market Code Only"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oMarketCodeOnlyFlagPI)

            'property: CouponOnlyFlag
            oCouponOnlyFlagPI = New BooleanValuePropertyInfo()
            With oCouponOnlyFlagPI
                .Name = "CouponOnlyFlag"
                .ColumnName = "COUPON_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Requires Coupon"
                .Description = "Coupon Only"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oCouponOnlyFlagPI)

            'property: OrderTotalAmount
            oOrderTotalAmountPI = New DecimalValuePropertyInfo()
            ' Required amount between 0 and 9999999999999.99, that is up to 13 whole digits and 2
            ' decimals, defaulting to 0.
            With oOrderTotalAmountPI
                .Name = "OrderTotalAmount"
                .ColumnName = "ORDER_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Total Amount"
                .Description = "Order Total Amount"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 9999999999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oOrderTotalAmountPI)

            'property: MembersOnlyOrderTotalAmount
            oMembersOnlyOrderTotalAmountPI = New DecimalValuePropertyInfo()
            ' Same range and default as OrderTotalAmount, kept as a separate amount for the
            ' members-only case.
            With oMembersOnlyOrderTotalAmountPI
                .Name = "MembersOnlyOrderTotalAmount"
                .ColumnName = "MEMBERS_ONLY_ORDER_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Member Order Total Amount"
                .Description = "Members Only Order Total Amount"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 9999999999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oMembersOnlyOrderTotalAmountPI)

            'property: AddedBy
            oAddedByPI = New StringValuePropertyInfo()
            ' Audit user column ADDOPER is required, up to 20 characters and uppercased, while
            ' ChangedBy below is optional.
            With oAddedByPI
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllUppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedByPI)

            'property: AddedOn
            oAddedOnPI = New DateValuePropertyInfo()
            ' AddedOn is required, while the matching ChangedOn below is not.
            With oAddedOnPI
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOnPI)

            'property: ChangedBy
            oChangedByPI = New StringValuePropertyInfo()
            ' The change audit fields carry no IsRequired, so a row that has never been changed
            ' may leave them unset.
            With oChangedByPI
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllUppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedByPI)

            'property: ChangedOn
            oChangedOnPI = New DateValuePropertyInfo()
            With oChangedOnPI
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOnPI)

            'property: ConcurrencyId
            oConcurrencyIdPI = New LongValuePropertyInfo()
            ' Required Long kept between 0 and 999999999999, at most 12 digits, and starting at 0.
            With oConcurrencyIdPI
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyIdPI)

            'property: OrgUnitInfo
            oOrgUnitInfoPI = New ListPropertyInfo()
            ' Association rather than data property, so it has no column: it links each row to at
            ' most one organization unit, matched on both OrganizationId and OrganizationUnitId.
            With oOrgUnitInfoPI
                .Name = "OrgUnitInfo"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
                .PropertyType = PropertyTypeEnum.AssociationProperty
                .Caption = "Org Unit Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair maps a property of this item to the same-named property of the target
                ' collection, with no value propagation between them.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicRW
            End With
            oSchema.Add(oOrgUnitInfoPI)

            'Add schema to schemas collection.
            Schemas.Add(oSchema)


        End Sub

#End Region

#Region "Property Descriptors"
        ''' <summary>
        ''' Finds a public static PropertyDescriptors method on the item type mapped for
        ''' IOrderFreeShipping; FlattenHierarchy lets a static method inherited from a base class
        ''' count, so descriptors come from the item class rather than the collection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim ItemMethod As System.Reflection.MethodInfo
            Dim ItemType As System.Type = Global.App.GetAPITypeForInterface(GetType(IOrderFreeShipping))
            ItemMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, the standard TypeDescriptor reflection over
            ' its public properties is used instead.
            If ItemMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' Invoked with no target and no arguments because the method found is static and
                ' parameterless; its result is returned as the descriptor collection.
                Return ItemMethod.Invoke(Nothing, Nothing)
            End If

        End Function
#End Region
#End Region

    End Class

End Namespace

' Holds a typed, bindable collection of web membership renewal product alternative view objects on
' top of BusinessObjectCollection. InitializeClass names the list and resolves the concrete list
' and item classes from their interfaces at run time. InitializeSchema then describes how each
' item maps to the WEB_MBR_RENEWAL_PROD_ALT_VW view, and it reads the list interface that
' InitializeClass stored. Fill(SortOrder1, SortOrder2, ProductId) turns its arguments into Filter
' criteria and hands off to the base Fill. The typed Item, Add, AddNew, CreateNew and Remove
' members convert between the item interface and the base collection, and the shared
' PropertyDescriptors reports the properties of the resolved item class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

    ''' <summary>
    ''' Serializable works with the SerializationInfo constructor below so the collection can be
    ''' serialized, and the ListBindable attribute lets data-binding consumers treat the collection
    ''' as a list source.
    ''' </summary>
    <Serializable(),
     System.ComponentModel.Bindable(True),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Description("A collection of Web Membership Renewal Prod Alt View objects")>
    Public Class WebMembershipRenewalProdAltViewList
        Inherits BusinessObjectCollection
        Implements IWebMembershipRenewalProdAltViewList

#Region " Constructors "

        ''' <summary>
        ''' Builds an unnamed collection, so InitializeClass later gives it the default name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        'Needed for database queries
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' OrgId and OrgUnitId are passed unchanged to the base constructor, and nothing here
            ' checks them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Name and ParentObject go straight to the base. InitializeClass replaces Name only
            ' when its length is zero, so a non-empty name given here is kept.
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor that the runtime calls when it rebuilds a serialized
            ' instance. Without it, the Serializable attribute alone could not restore the base
            ' collection's state.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " BusinessObjectCollection Overrides "

        ''' <summary>
        ''' Initializes the object.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()

            ' The class name is used as a default only for an empty Name. A name the caller
            ' already set, for example through the Name and ParentObject constructor, is never
            ' overwritten.
            If Name.Length = 0 Then
                Name = "WebMembershipRenewalProdAltViewList"
            End If

            'Assign Class Namespace - used for configuration
            Me.CalnenixNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo

            'Indicate the List and Item type
            Me._ListInterface = GetType(IWebMembershipRenewalProdAltViewList)
            ' The concrete list class is looked up through Global.App from the interface, not
            ' named here. So whatever implementation is registered for the interface decides which
            ' class is used.
            Me._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            Me._ItemInterface = GetType(IWebMembershipRenewalProdAltView)
            ' The item class is resolved the same way. Objects coming back from the base are
            ' converted to IWebMembershipRenewalProdAltView in Item, AddNew and CreateNew, so the
            ' registered item class has to implement that interface or those conversions fail at
            ' run time.
            Me._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' An index outside the list returns Nothing instead of throwing. With three items, Item(2)
        ''' returns the last item, while Item(3) and Item(-1) both return Nothing, so callers must
        ''' check for Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IWebMembershipRenewalProdAltView Implements IWebMembershipRenewalProdAltViewList.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType is a checked conversion and throws if an element does not implement
                    ' the item interface.
                    Return CType(MyBase.Item(nIndex), IWebMembershipRenewalProdAltView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Use this method if your customized collection can fill itself given a set of properties.
        ''' </summary>
        ''' <param name="SortOrder1"></param>
        ''' <param name="SortOrder2"></param>
        ''' <param name="ProductId"></param>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill(ByVal SortOrder1 As Integer,
                                     ByVal SortOrder2 As Decimal,
                                     ByVal ProductId As Long) Implements IWebMembershipRenewalProdAltViewList.Fill
            ' Filter is cleared first, so each call selects only by the three values passed in and
            ' carries no criteria from an earlier Fill.
            Filter.Reset()
            ' The filter names match schema property names. ProductId, SortOrder1 and SortOrder2
            ' are exactly the properties given KeyPosition 3, 1 and 2 below, so this fill selects
            ' by the full three-part key.
            Filter.Add("ProductId", ProductId)
            Filter.Add("SortOrder1", SortOrder1)
            Filter.Add("SortOrder2", SortOrder2)
            ' The parameterless base Fill runs the query with the criteria just placed in Filter.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the new item's position as Count - 1 after the base Add, which assumes the base
        ''' appends at the end. With two items already present, Count becomes 3 and the method
        ''' returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IWebMembershipRenewalProdAltView) As Integer Implements IWebMembershipRenewalProdAltViewList.Add
            MyBase.Add(Item)
            Return MyBase.Count - 1
        End Function

        Public Overloads Function AddNew() As IWebMembershipRenewalProdAltView Implements IWebMembershipRenewalProdAltViewList.AddNew
            ' The base AddNew result is converted to the item interface on return, so it must be
            ' an instance of a class implementing IWebMembershipRenewalProdAltView.
            Return MyBase.AddNew()
        End Function

        Public Overloads Function CreateNew() As IWebMembershipRenewalProdAltView _
            Implements IWebMembershipRenewalProdAltViewList.CreateNew
            ' BaseCreateNew builds the object, and unlike Add this method returns the object
            ' itself rather than an index.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The object is marked through IsNewObjectFlag before the caller ever sees it, so
            ' callers always receive it already flagged as new.
            obj.IsNewObjectFlag = True
            ' The IBusinessObject is converted implicitly to the item interface on return, which
            ' throws at run time if the created class does not implement it.
            Return obj
        End Function

        ''' <summary>
        ''' Remove will remove the object from memory.  No database access
        ''' will be made.  Thus, since we are dealing with memory, which is
        ''' not transactional, once an object is removed, there is no
        ''' "undoing" that action.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As IWebMembershipRenewalProdAltView) _
            Implements IWebMembershipRenewalProdAltViewList.Remove
            'base List Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "
        ''' <summary>
        ''' Loads the schema collection for this object
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()

            ' One schema describes every item in this list: the view it reads, its column-backed
            ' values, its in-memory values and its child lists.
            Dim schema As ISchema

            schema = New Core.Schema
            ' The schema is named after the list interface's full name. That field is set in
            ' InitializeClass, so this method relies on InitializeClass having run first.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Web Membership Renewal Prod Alt View"
            schema.TableName = "WEB_MBR_RENEWAL_PROD_ALT_VW"
            ' The source is a database view rather than a table.
            schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            ' RelatedProductId is required and limited to the range -999999999999 to 999999999999
            ' (twelve nines each side). Unlike ProductId it has no key position, so it does not
            ' take part in the key used by Fill.
            Dim relatedProductIdProperty As New LongValuePropertyInfo
            With relatedProductIdProperty
                .Name = "RelatedProductId"
                .ColumnName = "RELATED_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Related Product Id"
                .Description = "Related Product Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(relatedProductIdProperty)

            Dim productIdProperty As New LongValuePropertyInfo
            With productIdProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' ProductId is the third part of the key, after SortOrder1 (position 1) and
                ' SortOrder2 (position 2).
                .KeyPosition = 3
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(productIdProperty)

            Dim productCodeProperty As New StringValuePropertyInfo
            With productCodeProperty
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product"
                .Description = "Product"
                .IsValueType = True
                .IsRequired = True
                ' Product codes are capped at 24 characters, and the required flag means a value
                ' is expected for every row.
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.Add(productCodeProperty)

            Dim shortNameProperty As New StringValuePropertyInfo
            With shortNameProperty
                .Name = "ShortName"
                .ColumnName = "SHORT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Short Name"
                .Description = "Short Name"
                .IsValueType = True
                .IsRequired = True
                ' ShortName allows up to 500 characters.
                .MaxLength = 500
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            schema.Add(shortNameProperty)

            Dim currencyCodeProperty As New StringValuePropertyInfo
            With currencyCodeProperty
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Currency"
                .Description = "Currency"
                .IsValueType = True
                .IsRequired = True
                ' Currency codes are capped at 6 characters. CurrencyCode is also one of the two
                ' values passed down to every child list below.
                .MaxLength = 6
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CURRENCY"
            End With
            schema.Add(currencyCodeProperty)

            ' ParentProduct shares the PRODUCT_CODE TypeRef with ProductCode, but unlike
            ' ProductCode it is neither required nor given a MaxLength.
            Dim parentProductProperty As New StringValuePropertyInfo
            With parentProductProperty
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.Add(parentProductProperty)

            ' The five user-defined fields are all optional strings with no MaxLength and differ
            ' only in their number.
            Dim userDefinedField1Property As New StringValuePropertyInfo
            With userDefinedField1Property
                .Name = "UserDefinedField1"
                .ColumnName = "USER_DEFINED_FIELD_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "UserDefinedField1"
                .Description = "UserDefinedField1"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(userDefinedField1Property)

            Dim userDefinedField2Property As New StringValuePropertyInfo
            With userDefinedField2Property
                .Name = "UserDefinedField2"
                .ColumnName = "USER_DEFINED_FIELD_2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "UserDefinedField2"
                .Description = "UserDefinedField2"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(userDefinedField2Property)

            Dim userDefinedField3Property As New StringValuePropertyInfo
            With userDefinedField3Property
                .Name = "UserDefinedField3"
                .ColumnName = "USER_DEFINED_FIELD_3"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "UserDefinedField3"
                .Description = "UserDefinedField3"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(userDefinedField3Property)

            Dim userDefinedField4Property As New StringValuePropertyInfo
            With userDefinedField4Property
                .Name = "UserDefinedField4"
                .ColumnName = "USER_DEFINED_FIELD_4"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "UserDefinedField4"
                .Description = "UserDefinedField4"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(userDefinedField4Property)

            Dim userDefinedField5Property As New StringValuePropertyInfo
            With userDefinedField5Property
                .Name = "UserDefinedField5"
                .ColumnName = "USER_DEFINED_FIELD_5"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "UserDefinedField5"
                .Description = "UserDefinedField5"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(userDefinedField5Property)

            ' SortOrder1 is an Integer and the first key part. Fill's SortOrder1 parameter has the
            ' same type, so filter values match the schema type.
            Dim sortOrder1Property As New IntegerValuePropertyInfo
            With sortOrder1Property
                .Name = "SortOrder1"
                .ColumnName = "SORT_ORDER_1"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sort Order 1"
                .Description = "Sort Order 1"
                .IsValueType = True
                .KeyPosition = 1
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            schema.Add(sortOrder1Property)

            ' SortOrder2 is a Decimal and the second key part, and Fill takes a Decimal for it.
            Dim sortOrder2Property As New DecimalValuePropertyInfo
            With sortOrder2Property
                .Name = "SortOrder2"
                .ColumnName = "SORT_ORDER_2"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sort Order 2"
                .Description = "Sort Order 2"
                .IsValueType = True
                .KeyPosition = 2
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "decimal"
            End With
            schema.Add(sortOrder2Property)

            ' SmallImageFileName has no MaxLength, while LargeImageFileName below is capped at 40
            ' characters.
            Dim smallImageFileNameProperty As New StringValuePropertyInfo
            With smallImageFileNameProperty
                .Name = "SmallImageFileName"
                .ColumnName = "SMALL_IMAGE_FILE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Small Image File Name"
                .Description = "Small Image File Name"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(smallImageFileNameProperty)

            Dim largeImageFileNameProperty As New StringValuePropertyInfo
            With largeImageFileNameProperty
                .Name = "LargeImageFileName"
                .ColumnName = "LARGE_IMAGE_FILE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Large Image File Name"
                .Description = "Large Image File Name"
                .IsValueType = True
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(largeImageFileNameProperty)

            Dim shortDescriptionProperty As New StringValuePropertyInfo
            With shortDescriptionProperty
                .Name = "ShortDescription"
                ' The property name ShortDescription differs from its column
                ' WEB_SHORT_DESCRIPTION. Code that refers to it by property name must not use the
                ' column name.
                .ColumnName = "WEB_SHORT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Short Description"
                .Description = "Short Description"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(shortDescriptionProperty)

            ' PricingInfo is a one-to-many child list of price view objects, linked to the parent
            ' by ProductId and CurrencyCode with values flowing from parent to child.
            Dim pricingInfoProperty As New ListPropertyInfo
            With pricingInfoProperty
                .Name = "PricingInfo"
                .Type = GetType(IWebMembershipRenewalProdPriceViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Pricing Information"
                .Description = "Pricing Information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalProdPriceViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The child's ProductId takes the parent's ProductId, so prices belong to the same
                ' product and, through the next pair, the same currency.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(pricingInfoProperty)

            Dim relatedSubscriptionsProperty As New ListPropertyInfo
            With relatedSubscriptionsProperty
                .Name = "RelatedSubscriptions"
                .Type = GetType(IWebMembershipRenewalRelatedProductViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Related Subscriptions"
                .Description = "Related Subscriptions"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalRelatedProductViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Here the parent's ProductId is matched to the child's RelatedProductId, not to
                ' its ProductId, so this list holds rows that point back to this product as their
                ' related product.
                .Relationship.Add(New RelationshipPair("ProductId", "RelatedProductId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(relatedSubscriptionsProperty)

            ' RelatedMiscProducts uses the same target list interface and the same relationship
            ' pairs as RelatedSubscriptions, so nothing in this schema separates the two lists.
            Dim relatedMiscProductsProperty As New ListPropertyInfo
            With relatedMiscProductsProperty
                .Name = "RelatedMiscProducts"
                .Type = GetType(IWebMembershipRenewalRelatedProductViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Related Miscellaneous Products"
                .Description = "Related Miscellaneous Products"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalRelatedProductViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "RelatedProductId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(relatedMiscProductsProperty)

            ' Starting here, no property sets a ColumnName, unlike the properties above, so none
            ' of them is tied to a view column.
            Dim isSelectedProperty As New BooleanValuePropertyInfo
            With isSelectedProperty
                .Name = "IsSelected"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Selected"
                .Description = "IsSelected"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(isSelectedProperty)

            ' BestRateStructure is shown with the caption "Best Rate Code" even though its name
            ' says structure.
            Dim bestRateStructureProperty As New StringValuePropertyInfo
            With bestRateStructureProperty
                .Name = "BestRateStructure"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Best Rate Code"
                .Description = "Best Rate Code"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(bestRateStructureProperty)

            ' QualifiedRateStructures holds an ArrayList through ObjectValuePropertyInfo and is
            ' still flagged IsValueType True, like the other non-list properties here. IsValueType
            ' separates plain values from child lists, not .NET value types from reference types.
            Dim qualifiedRateStructuresProperty As New ObjectValuePropertyInfo
            With qualifiedRateStructuresProperty
                .Name = "QualifiedRateStructures"
                .Type = GetType(ArrayList)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Qualified Rate Structures"
                .Description = "Qualified Rate Structures"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(qualifiedRateStructuresProperty)

            ' SelectedItems is another ArrayList-valued property with the same settings as
            ' QualifiedRateStructures.
            Dim selectedItemsProperty As New ObjectValuePropertyInfo
            With selectedItemsProperty
                .Name = "SelectedItems"
                .Type = GetType(ArrayList)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "SelectedItems"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(selectedItemsProperty)

            Dim orderNoProperty As New StringValuePropertyInfo
            With orderNoProperty
                .Name = "OrderNo"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "OrderNo"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(orderNoProperty)

            ' OrderLineNo defaults to 0, while OrderNo and OrderSummary set no default.
            Dim orderLineNoProperty As New IntegerValuePropertyInfo
            With orderLineNoProperty
                .Name = "OrderLineNo"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "OrderLineNo"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(orderLineNoProperty)

            Dim orderSummaryProperty As New StringValuePropertyInfo
            With orderSummaryProperty
                .Name = "OrderSummary"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "OrderSummary"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(orderSummaryProperty)

            ' HasRelatedSubscriptions, HasRelatedMiscProducts and HasRelatedProducts all default
            ' to False. Nothing in this schema ties them to the contents of the related child
            ' lists.
            Dim hasRelatedSubscriptionsProperty As New BooleanValuePropertyInfo
            With hasRelatedSubscriptionsProperty
                .Name = "HasRelatedSubscriptions"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Has Related Subscriptions"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            schema.Add(hasRelatedSubscriptionsProperty)

            Dim hasRelatedMiscProductsProperty As New BooleanValuePropertyInfo
            With hasRelatedMiscProductsProperty
                .Name = "HasRelatedMiscProducts"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Has Related Misc Products"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            schema.Add(hasRelatedMiscProductsProperty)

            Dim hasRelatedProductsProperty As New BooleanValuePropertyInfo
            With hasRelatedProductsProperty
                .Name = "HasRelatedProducts"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Has Related Products"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            schema.Add(hasRelatedProductsProperty)

            ' Adds this single schema to the Schemas collection, and only at this point does the
            ' description become part of the collection.
            Me.Schemas.Add(schema)

        End Sub

#End Region

        ''' <summary>
        ''' Reports the property descriptors of the resolved item class, not of this list. Callers
        ''' can therefore obtain item columns without having an instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type
            Dim mi As System.Reflection.MethodInfo
            objType = [Global].App.GetAPITypeForInterface(GetType(IWebMembershipRenewalProdAltView))
            ' Looks for a public static PropertyDescriptors method, including one inherited from a
            ' base class because of FlattenHierarchy.
            mi = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If Not mi Is Nothing Then
                ' A static method is invoked with no target and no arguments, and its Object
                ' result is converted to PropertyDescriptorCollection on return.
                Return mi.Invoke(Nothing, Nothing)
            Else
                ' If the item class has no such method, standard TypeDescriptor reflection over
                ' its public properties is used instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            End If
        End Function

    End Class

End Namespace

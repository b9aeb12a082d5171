' Defines a bindable, serializable collection of product component items, where each item pairs a
' product with a component product and is backed by the PRODUCT_COMPONENT table. InitializeClass
' names the collection and resolves the concrete list and item types from their interfaces through
' Global.App. InitializeSchema then builds a single schema named after _ListInterface, so the
' class setup has to run before the schema setup. The schema holds stored columns, code lookups,
' lookup relationships to products, and properties with no column. Fill narrows the inherited
' Filter to one product and component before loading, and the typed Item, Add, AddNew, CreateNew
' and Remove members wrap the base collection so callers work with IProductComponent.
Imports CALNENIX.API.Core

Namespace ProductInfo
    ''' <summary>
    ''' A collection of ProductComponent objects.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of ProductComponent objects.")>
    Public Class ProductComponents
        Inherits CALNENIX.API.Core.BusinessObjectCollection

        Implements CALNENIX.API.ProductInfo.IProductComponents

#Region " Constructors "

        ''' <summary>
        ''' The parameterless constructor has no body, but Visual Basic still calls the base
        ''' parameterless constructor implicitly, so all setup on this path is whatever that base
        ''' constructor does.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization-unit identifiers straight to the base
        ''' collection; this class neither reads nor checks them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Gives the collection a name and a parent business object through the base constructor. A
        ''' non-empty name passed here survives InitializeClass, which only fills in a default when
        ''' Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Hands the SerializationInfo and StreamingContext to the base constructor of the same
        ''' shape, so the base collection can rebuild its state when a serialized instance is read
        ''' back.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Overridable API methods"

        ''' <summary>
        ''' Sets the identity fields the rest of the class relies on. InitializeSchema reads
        ''' _ListInterface.FullName, so it depends on this method having run first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced: a name such as "Components" passed to the
            ' constructor stays as it is, while "" becomes "ProductComponents".
            If Name.Length = 0 Then
                Name = "ProductComponents"
            End If
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
            _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductComponents)
            ' The list and item interfaces are fixed, but the concrete types come from
            ' Global.App.GetAPITypeForInterface, so whatever type the application maps to each
            ' interface is the one used.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductComponent)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Collection Counters "

#End Region

#Region " CALNENIX Business methods "

#End Region

#Region " ItemList Property "

        ''' <summary>
        ''' Typed default indexer required by IProductComponents; it casts the base item to
        ''' IProductComponent for callers.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductComponent Implements CALNENIX.API.ProductInfo.IProductComponents.Item
            Get
                ' Both bounds are checked. With three items, nIndex 0 to 2 returns an item, while
                ' -1 or 3 returns Nothing instead of raising an exception, so callers must test
                ' the result for Nothing.
                If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
                    ' CType raises an InvalidCastException if the stored object does not implement
                    ' IProductComponent.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductComponent)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Collection Fill and Update and Validation methods "

        ''' <summary>
        ''' Fills the collection from stored product components for a given product and component product.
        ''' </summary>
        Public Overloads Overridable Sub Fill(ProductId As Long, ComponentProductId As Long)
            ' Reset comes first so the filter read by the parameterless Fill holds just these two
            ' criteria, rather than adding them to criteria left by an earlier call.
            Filter.Reset()
            ' The Long IDs are passed as strings through CStr, so ProductId 1042 becomes "1042".
            ' The filter keys are the schema property names ProductId and ComponentProductId, not
            ' the column names PRODUCT_ID and COMPONENT_PRODUCT_ID.
            Filter.Add("ProductId", CStr(ProductId))
            Filter.Add("ComponentProductId", CStr(ComponentProductId))
            ' The load itself is done by the inherited parameterless Fill, working from the Filter
            ' set just above.
            Fill()
        End Sub

#End Region

#Region " Collection Add Remove and Create methods "

        ''' <summary>
        ''' Shadows hides the base Add. Code holding this object as ProductComponents or
        ''' IProductComponents reaches this typed version, while code holding it as the base
        ''' collection type calls the base Add directly.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductComponent) As Integer _
            Implements CALNENIX.API.ProductInfo.IProductComponents.Add

            MyBase.Add(Item)

            ' The result is Count - 1 read after the base Add returns, so with two items before
            ' the call it returns 2. That equals the new item's position only when the base Add
            ' appends at the end.
            Return Count - 1

        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew. The cast relies on the item type resolved in
        ''' InitializeClass implementing IProductComponent.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductComponent _
            Implements CALNENIX.API.ProductInfo.IProductComponents.AddNew

            Return CType(MyBase.AddNew, CALNENIX.API.ProductInfo.IProductComponent)

        End Function

        ''' <summary>
        ''' Builds the item through BaseCreateNew rather than the base AddNew used by the method
        ''' above, and marks it as new before returning it.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.ProductInfo.IProductComponent _
            Implements CALNENIX.API.ProductInfo.IProductComponents.CreateNew

            Dim obj As CALNENIX.API.Core.IBusinessObject

            obj = BaseCreateNew()

            ' The flag is set explicitly so the caller always receives an object marked as new,
            ' whatever state BaseCreateNew left it in.
            obj.IsNewObjectFlag = True

            Return CType(obj, CALNENIX.API.ProductInfo.IProductComponent)

        End Function

        ''' <summary>
        ''' Typed wrapper that forwards to the base Remove. Like Add it Shadows the base member, so
        ''' only callers typed to this class or its interface reach it.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductComponent) _
            Implements CALNENIX.API.ProductInfo.IProductComponents.Remove

            MyBase.Remove(Item)

        End Sub

        ''' <summary>
        ''' Every call at this level throws NotImplementedException. Creating a component from a
        ''' parent product and product code works only through an override of this Overridable
        ''' member.
        ''' </summary>
        Public Overridable Function CreateComponent(ByVal ParentProduct As String, ByVal ProductCode As String) As CALNENIX.API.ProductInfo.IProductComponent _
            Implements CALNENIX.API.ProductInfo.IProductComponents.CreateComponent
            Throw New NotImplementedException(" CreateComponent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region " Schema Initialization method "

        ''' <summary>
        ''' Builds the one item schema for this collection, property by property, and registers it
        ''' only at the end. Each property info maps a property name to a column, a type and
        ''' validation rules such as required, ranges, lengths and defaults.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim itemSchema As ISchema = New Schema
            ' The schema is named by the list interface's full name. If this method ran before
            ' InitializeClass, _ListInterface would be Nothing and reading FullName would raise a
            ' NullReferenceException.
            itemSchema.Name = _ListInterface.FullName
            itemSchema.ItemCaption = "Product Component"
            itemSchema.TableName = "PRODUCT_COMPONENT"
            itemSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' ProductId and ComponentProductId form the composite key, in KeyPosition order 1 then
            ' 2, so an item is identified by the pair of a product and a component product.
            Dim productIdInfo As New LongValuePropertyInfo
            With productIdInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                ' Identifier ranges here run from 0 to 999999999999 (twelve nines), while
                ' quantities and sequence numbers below stop at 9999999999 (ten nines).
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            CType(itemSchema, IPropertyInfoList).Add(productIdInfo)

            Dim componentProductIdInfo As New LongValuePropertyInfo
            With componentProductIdInfo
                .Name = "ComponentProductId"
                .ColumnName = "COMPONENT_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Component ID"
                .Description = "This value property displays the component product ID."
                .IsValueType = True
                .IsRequired = True
                ' ComponentProductId can be set on insert but is read-only on update, so the
                ' component product of an existing row cannot be changed through an update.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            CType(itemSchema, IPropertyInfoList).Add(componentProductIdInfo)

            ' ComponentQuantity is required but defaults to 1, so a new component counts once
            ' unless the caller sets a quantity; 0 is still inside the allowed range.
            Dim componentQuantityInfo As New LongValuePropertyInfo
            With componentQuantityInfo
                .Name = "ComponentQuantity"
                .ColumnName = "COMPONENT_QTY"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Quantity"
                .Description = "This value property displays the component quantity."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "QUANTITY"
            End With
            CType(itemSchema, IPropertyInfoList).Add(componentQuantityInfo)

            ' ActiveFlag defaults to True and is the only property in this schema marked as
            ' available for advanced search.
            Dim activeFlagInfo As New BooleanValuePropertyInfo
            With activeFlagInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            CType(itemSchema, IPropertyInfoList).Add(activeFlagInfo)

            ' Unlike ActiveFlag, WaiveShippingFlag has no default value and is not marked as
            ' required.
            Dim waiveShippingFlagInfo As New BooleanValuePropertyInfo
            With waiveShippingFlagInfo
                .Name = "WaiveShippingFlag"
                .ColumnName = "WAIVE_SHIPPING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Waive Shipping"
                .Description = "This value property allows for the setting of the Waive Shipping flag."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            CType(itemSchema, IPropertyInfoList).Add(waiveShippingFlagInfo)

            Dim standingOrderShipDateInfo As New DateValuePropertyInfo
            With standingOrderShipDateInfo
                .Name = "StandingOrderShipDate"
                .ColumnName = "STANDING_ORDER_SHIP_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Standing Order Ship Date"
                .Description = "This value property displays the standing order ship date."
                .IsValueType = True
                ' The ship date is the reverse of the key fields: it is read-only on insert but
                ' not on update, so it is not written when the row is created and can be set
                ' afterwards.
                .IsReadOnly.OnInsert = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            CType(itemSchema, IPropertyInfoList).Add(standingOrderShipDateInfo)

            Dim orderLinesToBeCreatedInfo As New LongValuePropertyInfo
            With orderLinesToBeCreatedInfo
                .Name = "OrderLinesToBeCreated"
                .ColumnName = "ORDER_LINES_TO_BE_CREATED"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "OrderLines to be Created"
                .Description = "This value property displays the allowed order line count."
                .IsValueType = True
                ' This is the only numeric property whose range goes below zero, from -9999999999
                ' to 9999999999, so negative counts pass the range check.
                .MinValue = -9999999999
                .MaxValue = 9999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "QUANTITY"
            End With
            CType(itemSchema, IPropertyInfoList).Add(orderLinesToBeCreatedInfo)

            ' AddedBy is required, limited to 20 characters and uppercased by the Capitalization
            ' rule, so a user ID entered as "ops1" is kept as "OPS1".
            Dim addedByInfo As New StringValuePropertyInfo
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            CType(itemSchema, IPropertyInfoList).Add(addedByInfo)

            Dim addedOnInfo As New DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            CType(itemSchema, IPropertyInfoList).Add(addedOnInfo)

            ' ChangedBy shares AddedBy's 20-character uppercase rule but is not required.
            Dim changedByInfo As New StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            CType(itemSchema, IPropertyInfoList).Add(changedByInfo)

            Dim changedOnInfo As New DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            CType(itemSchema, IPropertyInfoList).Add(changedOnInfo)

            ' ConcurrencyId maps to CONCURRENCY_ID with a non-negative range; nothing in this
            ' schema reads or updates it.
            Dim concurrencyIdInfo As New LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(itemSchema, IPropertyInfoList).Add(concurrencyIdInfo)

            ' PrioritySeq defaults to 0 and uses TypeRef "numeric" rather than one of the named
            ' type references used above.
            Dim prioritySeqInfo As New LongValuePropertyInfo
            With prioritySeqInfo
                .Name = "PrioritySeq"
                .ColumnName = "PRIORITY_SEQ"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Priority Sequence"
                .Description = "This value property displays the priority Sequence of components in a product."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            CType(itemSchema, IPropertyInfoList).Add(prioritySeqInfo)

            ' The related component ID is required and read-only on update, like
            ' ComponentProductId, and it backs the RelatedComponentProductInfo lookup further
            ' down. Its column RELATED_COMPONENT_PRODUCT_ID orders the words differently from the
            ' property name, so column-based code must use the column form.
            Dim relatedProductComponentIdInfo As New LongValuePropertyInfo
            With relatedProductComponentIdInfo
                .Name = "RelatedProductComponentId"
                .ColumnName = "RELATED_COMPONENT_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Related Product Component ID"
                .Description = "This value property displays the related product's component ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            CType(itemSchema, IPropertyInfoList).Add(relatedProductComponentIdInfo)

            ' The rate method and the standing order status are both required AppCode properties.
            ' Each pins its lookup with two CodeParameter entries giving the subsystem "ORD" and a
            ' code type, with False as the third argument, whereas the rate structure and rate
            ' code below pass True.
            Dim rateMethodCodeInfo As New CodePropertyInfo
            With rateMethodCodeInfo
                .Name = "RateMethodCode"
                .ColumnName = "RATE_METHOD_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsCode
                .Type = GetType(AppCode)
                .Caption = "Rate Method"
                .Description = "This code property displays the Rate Method."
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "RATE_METHOD", False))
            End With
            CType(itemSchema, IPropertyInfoList).Add(rateMethodCodeInfo)

            ' Same pattern as the rate method code, with type "STANDING_ORDER_STATUS" in place of
            ' "RATE_METHOD".
            Dim standingOrderStatusCodeInfo As New CodePropertyInfo
            With standingOrderStatusCodeInfo
                .Name = "StandingOrderStatusCode"
                .ColumnName = "STANDING_ORDER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsCode
                .Type = GetType(AppCode)
                .Caption = "Standing Order Status"
                .Description = "This code property displays the Standing Order Status code."
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "STANDING_ORDER_STATUS", False))
            End With
            CType(itemSchema, IPropertyInfoList).Add(standingOrderStatusCodeInfo)

            ' RateStructure is typed PricingRateStructure and is not required. Its single
            ' parameter names Component_Product_ID, which matches this schema's
            ' COMPONENT_PRODUCT_ID column apart from case.
            Dim rateStructureInfo As New CodePropertyInfo
            With rateStructureInfo
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsCode
                .Type = GetType(PricingRateStructure)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Component Rate Structure."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Product_id", "Component_Product_ID", True))
            End With
            CType(itemSchema, IPropertyInfoList).Add(rateStructureInfo)

            ' RateCode adds a second parameter naming Rate_Structure, the column of the property
            ' defined just above, so it is parameterized by both the component product and the
            ' rate structure.
            Dim rateCodeInfo As New CodePropertyInfo
            With rateCodeInfo
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsCode
                .Type = GetType(OrderRateCode)
                .Caption = "Rate Code"
                .Description = "This code property displays the Rate Code."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Product_id", "Component_Product_ID", True))
                .Parameters.Add(New CodeParameter("Rate_Structure", "Rate_Structure", True))
            End With
            CType(itemSchema, IPropertyInfoList).Add(rateCodeInfo)

            ' All four list properties that follow are ParentChildLookup relationships with
            ' MinOccurs 0 and MaxOccurs 1, so each resolves to at most one related object and may
            ' resolve to none. None of them has a ColumnName, because each is reached through a
            ' key pair.
            Dim parentInfo As New ListPropertyInfo
            With parentInfo
                .Name = "Parent"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsList
                .Caption = "Product"
                .Description = "This list property displays the parent object of this component."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The pair maps this item's ProductId to ProductId in the IProducts collection,
                ' linking the component to the product that owns it; PropogateNulls is set on the
                ' pair.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateNulls))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChildLookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(parentInfo)

            ' Targets the same collection as Parent but joins on ComponentProductId, so it reaches
            ' the product used as the component rather than the owning product.
            Dim componentProductInfo As New ListPropertyInfo
            With componentProductInfo
                .Name = "ComponentProduct"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsList
                .Caption = "Component Product"
                .Description = "This list property displays information about the component product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ComponentProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateNulls))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChildLookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(componentProductInfo)

            ' Uses the same ComponentProductId to ProductId pair as ComponentProduct but targets
            ' IProductChooserViewList, so the same product is reached through a different view
            ' type.
            Dim componentProductChooserViewInfo As New ListPropertyInfo
            With componentProductChooserViewInfo
                .Name = "ComponentProductChooserView"
                .Type = GetType(CALNENIX.API.ProductInfo.IProductChooserView)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsList
                .Caption = "Component Product Chooser View"
                .Description = "This list property displays information about the component product chooser view."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductChooserViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ComponentProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateNulls))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChildLookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(componentProductChooserViewInfo)

            ' Joins RelatedProductComponentId to ProductId in IProducts. The registered name is
            ' RelatedComponentProductInfo, which differs from the variable name, and lookups by
            ' name must use the Name string.
            Dim relatedComponentProductListInfo As New ListPropertyInfo
            With relatedComponentProductListInfo
                .Name = "RelatedComponentProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsList
                .Caption = "RelatedComponentProductInfo"
                .Description = "This list property displays information about the related component product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("RelatedProductComponentId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateNulls))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChildLookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(relatedComponentProductListInfo)

            ' From here on the properties have no ColumnName. Their descriptions call them
            ' transient: values held on the item that the schema maps to no table column.
            Dim subsystemInfo As New StringValuePropertyInfo
            With subsystemInfo
                .Name = "Subsystem"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Subsystem"
                .Description = "This transient property displays the subsystem."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(subsystemInfo)

            ' IsComponentValid, IsRateStructureValid and IsRateCodeValid all default to True, so
            ' an item reads as valid on each of them until something sets them to False.
            Dim isComponentValidInfo As New BooleanValuePropertyInfo
            With isComponentValidInfo
                .Name = "IsComponentValid"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "IsComponentValid"
                .Description = "This transient property is true if the component is valid."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .DefaultValue = True
            End With
            CType(itemSchema, IPropertyInfoList).Add(isComponentValidInfo)

            Dim productCodeInfo As New StringValuePropertyInfo
            With productCodeInfo
                .Name = "ProductCode"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "ProductCode"
                .Description = "This transient property displays the product code."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(productCodeInfo)

            Dim parentProductInfo As New StringValuePropertyInfo
            With parentProductInfo
                .Name = "ParentProduct"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "ParentProduct"
                .Description = "This transient propety displays the parent product."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(parentProductInfo)

            Dim descriptionInfo As New StringValuePropertyInfo
            With descriptionInfo
                .Name = "Description"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Description"
                .Description = "This transient property displays the description."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(descriptionInfo)

            Dim isRateStructureValidInfo As New BooleanValuePropertyInfo
            With isRateStructureValidInfo
                .Name = "IsRateStructureValid"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Is Rate Structure Valid"
                .Description = "This transient property is true if the rate structure is valid."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .DefaultValue = True
            End With
            CType(itemSchema, IPropertyInfoList).Add(isRateStructureValidInfo)

            Dim isRateCodeValidInfo As New BooleanValuePropertyInfo
            With isRateCodeValidInfo
                .Name = "IsRateCodeValid"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Is Rate Code Valid"
                .Description = "This transient property is true if the rate code is valid."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .DefaultValue = True
            End With
            CType(itemSchema, IPropertyInfoList).Add(isRateCodeValidInfo)

            ' IsProductValidated defaults to False. According to its description, setting it to
            ' True skips validation of the component product.
            Dim isProductValidatedInfo As New BooleanValuePropertyInfo
            With isProductValidatedInfo
                .Name = "IsProductValidated"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "IsProductValidated"
                .Description = "This transient property, when set to true, will not validate the component product, "
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .DefaultValue = False
            End With
            CType(itemSchema, IPropertyInfoList).Add(isProductValidatedInfo)

            ' Unlike the other validity flags, IsComponentValidForParent sets no DefaultValue.
            Dim isComponentValidForParentInfo As New BooleanValuePropertyInfo
            With isComponentValidForParentInfo
                .Name = "IsComponentValidForParent"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "IsComponentValidForParent"
                .Description = "This transient property is true if the component being added for the parent is valid."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(isComponentValidForParentInfo)

            ' RateCodeList is typed as ICode but declared through an ObjectValuePropertyInfo
            ' rather than a CodePropertyInfo, so it carries no code parameters.
            Dim rateCodeListInfo As New ObjectValuePropertyInfo
            With rateCodeListInfo
                .Name = "RateCodeList"
                .Type = GetType(CALNENIX.API.Core.ICode)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "Rate Code List"
                .Description = "This transient properrty displays the rate code list."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(rateCodeListInfo)

            Dim isRateMethodCodeSpecificInfo As New ObjectValuePropertyInfo
            With isRateMethodCodeSpecificInfo
                .Name = "IsRateMethodCodeSpecific"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.IsValue
                .Caption = "IsRateMethodCodeSpecific"
                .Description = "This transient property is true if the rate method is code specific."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            CType(itemSchema, IPropertyInfoList).Add(isRateMethodCodeSpecificInfo)

            ' The schema is registered once, after every property has been added to it.
            Schemas.Add(itemSchema)

        End Sub

#End Region

#Region " Property Descriptors "

        ''' <summary>
        ''' Shared, so it can be called without an instance. It returns descriptors for the item
        ''' type, not for this collection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim descriptorsMethod As System.Reflection.MethodInfo
            ' Resolves the concrete item type the same way InitializeClass does, so an application
            ' mapping of IProductComponent to another type applies here too.
            Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductComponent))
            ' FlattenHierarchy lets GetMethod find a public Shared PropertyDescriptors method
            ' declared on a base class of the item type, not only on the type itself.
            descriptorsMethod = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When no such method exists, it falls back to the standard TypeDescriptor properties
            ' of the item type.
            If descriptorsMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
            End If
            ' Because the located method is Shared, Invoke gets Nothing as the target and Nothing
            ' as the argument list, and the result is cast to PropertyDescriptorCollection.
            Return CType(descriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

''' <summary>
''' A collection of ProductDiscountDetail objects.
''' </summary>
''' <remarks></remarks>
<Serializable(), _
Description("A collection of ProductDiscountDetail objects."), _
ListBindable(True), Bindable(True)> _
Public Class ProductDiscountDetails
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductDiscountDetails

    ''' <summary>
    ''' Creates an empty collection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Creates a new instance of the ProductDiscountDetails collection,
    ''' targeted at the specified organization.
    ''' </summary>
    ''' <param name="OrgId">ID of the organization the collection is to be targeted at</param>
    ''' <param name="OrgUnitId">ID of the OU the collection is to be targeted at</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Creates a new instance of the ProductDiscountDetails collection,
    ''' with the specified parent object.
    ''' </summary>
    ''' <param name="Name">Name to give the collection</param>
    ''' <param name="ParentObject">Parent persistent business object for this collection</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This constructor is used for de-serialization when passing BusinessEntities across AppDomain boundaries.
    ''' You MUST implement this constructor in your class, regardless of whether or not you add additional
    ''' fields, so that your base class fields are properly serialized.
    ''' </summary>
    ''' <param name="info">A System.Runtime.Serialization.SerializationInfo object containing the information required to
    ''' deserialize your data.</param>
    ''' <param name="context">A System.Runtime.Serialization.StreamingContext object containing the source of
    ''' the serialized stream associated with your data.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes class-level variables
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
        ' Sets up the class-level variables for the collections
        If Name.Length = 0 Then
            ' A name given through the (Name, ParentObject) constructor is kept; only an empty
            ' name gets the default.
            Name = "ProductDiscountDetails"
        End If
        CALNENIXNamespace = NamespaceEnum.ProductInfo

        _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductDiscountDetails)
        ' Both the list and item types come from the interface mapping rather than the generated
        ' classes, so registered extended types are used in place of the generated ones.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductDiscountDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Getter for ProductDiscountDetail collection
    ''' </summary>
    ''' <param name="nIndex">Index to return</param>
    ''' <returns>ProductDiscountDetail object</returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductDiscountDetail _
    Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.Item
        Get
            ' An index out of range, such as 3 or -1 on a three-item collection, returns Nothing
            ' instead of throwing, so callers must check the result.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductDiscountDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fills the collection with the detail having the specified ProductDiscountDetailId
    ''' </summary>
    ''' <param name="ProductDiscountDetailId">Discount Detail ID to filter by</param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal ProductDiscountDetailId As Long) Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.Fill
        ' Clears any earlier filter conditions first, so the fill matches on this ID alone.
        Filter.Reset()
        ' The filter takes a string value; an ID of 42 is passed as "42".
        Filter.Add("ProductDiscountDetailId", CStr(ProductDiscountDetailId))
        Fill()
    End Sub

    ''' <summary>
    ''' Adds a ProductDiscountDetail object to the collection
    ''' </summary>
    ''' <param name="Item">ProductDiscountDetail object</param>
    ''' <returns>Item index</returns>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountDetail) As Integer Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.Add
        MyBase.Add(Item)
        ' Count - 1 is the last position, for example 2 after adding to a two-item collection.
        ' That is the new item's index as long as the base Add appends.
        Return Count - 1
    End Function

    ''' <summary>
    ''' AddNew - Factory method that adds an item to the collection
    ''' </summary>
    ''' <returns>Reference to object</returns>
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDiscountDetail Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductDiscountDetail)
    End Function

    ''' <summary>
    ''' CreateNew - Creates a new instance of the ProductDiscountDetail object, without committing it to the database
    ''' </summary>
    ''' <returns>Reference to object</returns>
    ''' <remarks></remarks>
    Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductDiscountDetail Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.CreateNew
        Dim Item As IBusinessObject = BaseCreateNew()
        ' Flags the object as new before returning it to the caller.
        Item.IsNewObjectFlag = True

        Return CType(Item, CALNENIX.API.ProductInfo.IProductDiscountDetail)
    End Function

    ''' <summary>
    ''' Removes a ProductDiscountDetail object from the collection
    ''' </summary>
    ''' <param name="Item">Item to remove</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountDetail) Implements CALNENIX.API.ProductInfo.IProductDiscountDetails.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Initializes the schema for the business object
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()
        Dim ActiveFlagInfo As BooleanValuePropertyInfo
        Dim AddedByInfo As StringValuePropertyInfo
        Dim AddedOnInfo As DateValuePropertyInfo
        Dim ChangedByInfo As StringValuePropertyInfo
        Dim ChangedOnInfo As DateValuePropertyInfo
        Dim ConcurrencyIdInfo As LongValuePropertyInfo
        Dim OrganizationIdInfo, OrganizationUnitIdInfo As StringValuePropertyInfo
        Dim Schema As ISchema

        Schema = New CALNENIX.API.Core.Schema

        ' Reads _ListInterface, which InitializeClass sets. If this ran first, FullName would be
        ' read on Nothing and throw NullReferenceException.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Product Discount Detail"
        Schema.TableName = "PRODUCT_DISCOUNT_DETAIL"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim ParentProductInfo, ProductCodeInfo, ProductDescriptionInfo As StringValuePropertyInfo
        Dim ProductDiscountDetailIdInfo As New LongValuePropertyInfo
        Dim ProductDiscountIdInfo As StringValuePropertyInfo
        Dim ProductListInfo As ListPropertyInfo

        With ProductDiscountDetailIdInfo
            .Name = "ProductDiscountDetailId"
            .ColumnName = "PRODUCT_DISCOUNT_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Discount Detail ID"
            .Description = "This value property displays the discount detail ID."
            .IsValueType = True
            ' Auto-numbered key. The value is assigned on insert and can't change on update, and
            ' KeyPosition 1 makes it the first key column.
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines, 999,999,999,999, needs a Long; it is far beyond Integer.MaxValue of
            ' 2,147,483,647.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        ' Add the schema definition
        Schema.Add(ProductDiscountDetailIdInfo)

        ProductDiscountIdInfo = New StringValuePropertyInfo
        With ProductDiscountIdInfo
            .Name = "ProductDiscountId"
            .ColumnName = "PRODUCT_DISCOUNT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Discount"
            .Description = "This value property displays the discount ID."
            .IsValueType = True
            .IsRequired = True
            ' Discount IDs allow at most 12 characters, with no minimum length set.
            .MaxLength = 12
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        ' Add the schema definition
        Schema.Add(ProductDiscountIdInfo)

        OrganizationIdInfo = New StringValuePropertyInfo
        With OrganizationIdInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' One to eight characters, stored upper-case. OrganizationUnitId below follows the
            ' same rule.
            .MinLength = 1
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        ' Add the schema definition
        Schema.Add(OrganizationIdInfo)

        OrganizationUnitIdInfo = New StringValuePropertyInfo
        With OrganizationUnitIdInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MinLength = 1
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        ' Add the schema definition
        Schema.Add(OrganizationUnitIdInfo)

        ParentProductInfo = New StringValuePropertyInfo
        With ParentProductInfo
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            .IsRequired = True
            ' ParentProduct and ProductCode both allow 24 characters under the PRODUCT_CODE type,
            ' and together they identify the related Product below.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_CODE"
        End With
        ' Add the schema definition
        Schema.Add(ParentProductInfo)

        ProductCodeInfo = New StringValuePropertyInfo
        With ProductCodeInfo
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Product Code"
            .Description = "This list property displays the product code."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_CODE"
        End With
        ' Add the schema definition
        Schema.Add(ProductCodeInfo)

        AddedByInfo = New StringValuePropertyInfo
        With AddedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This list property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' User IDs are stored upper-case and allow at most 20 characters; ChangedBy follows
            ' the same rule.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        ' Add the schema definition
        Schema.Add(AddedByInfo)

        AddedOnInfo = New DateValuePropertyInfo
        With AddedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        ' Add the schema definition
        Schema.Add(AddedOnInfo)

        ChangedByInfo = New StringValuePropertyInfo
        With ChangedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            ' Not required, unlike AddedBy and AddedOn, so ChangedBy and ChangedOn may be empty on
            ' a record that was never modified.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        ' Add the schema definition
        Schema.Add(ChangedByInfo)

        ChangedOnInfo = New DateValuePropertyInfo
        With ChangedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        ' Add the schema definition
        Schema.Add(ChangedOnInfo)

        ConcurrencyIdInfo = New LongValuePropertyInfo
        With ConcurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displayss the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' Same 12-digit ceiling as the detail ID.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        ' Add the schema definition
        Schema.Add(ConcurrencyIdInfo)

        ActiveFlagInfo = New BooleanValuePropertyInfo
        With ActiveFlagInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' New records default to active.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        ' Add the schema definition
        Schema.Add(ActiveFlagInfo)

        ProductListInfo = New ListPropertyInfo
        With ProductListInfo
            .Name = "Product"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Product"
            .Description = "This list property displays the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            ' MinOccurs 0 and MaxOccurs 1 mean a detail has at most one related product and may
            ' have none, which is why Product can be Nothing.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The product must match on both ProductCode and ParentProduct. Both pairs carry the
            ' same flag and the same AnyToAny propagation.
            .Relationship.Add(New RelationshipPair("ProductCode", "ProductCode", True, ValuePropogationFlags.AnyToAny))
            .Relationship.Add(New RelationshipPair("ParentProduct", "ParentProduct", True, ValuePropogationFlags.AnyToAny))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregate
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        ' Add the schema definition
        Schema.Add(ProductListInfo)

        ' No ColumnName is set, so this property maps to no table column; the item keeps its value
        ' in _ProductDescription.
        ProductDescriptionInfo = New StringValuePropertyInfo
        With ProductDescriptionInfo
            .Name = "ProductDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ProductDescription"
            .Description = "This transient property displays the product's description."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        ' Add the schema definition
        Schema.Add(ProductDescriptionInfo)

        Schemas.Add(Schema)
    End Sub 'InitializeSchema


    ''' <summary>
    ''' Gets a copy of the property descriptor collection for ProductDiscountDetail
    ''' </summary>
    ''' <returns>Properties</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' We want to check at run-time whether or not this class is extended.  To check,
        ' we use reflection.  This check adds a little bit of a performance hit, but we will
        ' accept this as we do not need to check the extended metadata on anything but the UI
        ' tier.

        Dim m As System.Reflection.MethodInfo
        ' The item type comes from the interface mapping, so an extended item class registered for
        ' IProductDiscountDetail supplies its own descriptors.
        Dim InvokeType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductDiscountDetail))

        ' FlattenHierarchy also finds a public shared PropertyDescriptors inherited from a base
        ' type, so a subclass without its own version uses the generated item's ordered list.
        m = InvokeType.GetMethod("PropertyDescriptors", _
                                System.Reflection.BindingFlags.Public Or _
                                System.Reflection.BindingFlags.FlattenHierarchy Or _
                                System.Reflection.BindingFlags.Static)

        If m Is Nothing Then
            ' Reached only when the item type has no public shared PropertyDescriptors. The
            ' properties then come back without the Index ordering or the Bindable filter.
            Return System.ComponentModel.TypeDescriptor.GetProperties(InvokeType)
        Else
            ' Invoked as a shared method with no target and no arguments, so the method found must
            ' be parameterless or Invoke throws TargetParameterCountException.
            Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class

End Namespace

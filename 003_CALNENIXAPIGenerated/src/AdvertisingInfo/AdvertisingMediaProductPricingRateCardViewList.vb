Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace AdvertisingInfo
''' <summary>
''' Serializable is paired with the SerializationInfo constructor below; both are needed for
''' serialization round trips.
''' </summary>
<Serializable()>
<Description("A collection of Advertising Media Product Pricing Rate Card View objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class AdvertisingMediaProductPricingRateCardViewList
    Inherits BusinessObjectCollection
Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardViewList

    'Constructors
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' This is the deserialization constructor that goes with the Serializable attribute. Without
    ''' it, a serialized list cannot be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Initializes the class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name gets the default, so a name already set, such as one passed to the
        ' Name and ParentObject constructor, is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "AdvertisingMediaProductPricingRateCardViewList"
        End If
        Me.CALNENIXNamespace = 30 'CALNENIX Namespace enumeration value
        ' The list and item interfaces set here drive both the type lookups below and the schema
        ' name.
        Me._ListInterface = GetType(API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardViewList)         'List interface type associated with object
        ' This must follow the line above, because it reads _ListInterface. The concrete list type
        ' is looked up from the interface rather than named here.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface) 'List concrete type associated with object
        Me._ItemInterface = GetType(API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView)             'Entity interface type contained by the list
        ' This must follow the line above, for the same reason: the concrete item type is derived
        ' from _ItemInterface.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface) 'entity Concrete Type
    End Sub

    ''' <summary>
    ''' Returns the item at that index location.
    ''' </summary>
    ''' <value>The item at that index location.</value>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingMediaProductPricingRateCardView
        Get
            ' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers must
            ' check the result. With three items, both -1 and 3 give Nothing. And evaluates both
            ' sides, which is harmless here because neither side has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IAdvertisingMediaProductPricingRateCardView)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Add an existing item to the list.
    ''' </summary>
    ''' <param name="Item">The item to add.</param>
    ''' <returns>The index of the added item.</returns>
    Public Shadows Function Add(ByVal Item As IAdvertisingMediaProductPricingRateCardView) As Integer
        MyBase.Add(Item)
        ' The returned index is taken as the last position after the add. With two items already
        ' present, the call returns 2. If the base Add ever inserts anywhere other than the end,
        ' this value would point at the wrong item.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Add a new item to the list.
    ''' </summary>
    ''' <returns>The item added.</returns>
    Public Shadows Function AddNew() As IAdvertisingMediaProductPricingRateCardView
        ' Unlike CreateNew, AddNew places the new item in the list. The result is cast to the item
        ' interface.
        Return CType(MyBase.AddNew, API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView)
    End Function

    ''' <summary>
    ''' Creates a new item for the list.
    ''' </summary>
    ''' <returns>The new item created for the list.</returns>
    ''' <remarks>
    ''' The item created by this function will not be added to the list.
    ''' Use the AddNew().
    ''' </remarks>
    Public Shadows Function CreateNew() As IAdvertisingMediaProductPricingRateCardView
        ' BaseCreateNew builds an item without putting it in the collection. To create and insert
        ' in one step, use AddNew.
        Dim obj As IBusinessObject = Me.BaseCreateNew
        ' The item is flagged as new even though it is not yet in the list. It counts as a new row
        ' from creation, whether it is added later through Add or kept apart.
        obj.IsNewObjectFlag = True 'the assumption here is the object is initiall created and will be added to the collection. 
        Return CType(obj, API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView)
    End Function

    ''' <summary>
    ''' Remove an existing item from the list.
    ''' </summary>
    ''' <param name="Item">The existing item to be removed.</param>
    Public Overloads Sub Remove(ByVal Item As IAdvertisingMediaProductPricingRateCardView)
        ' This typed overload sits beside the base Remove rather than replacing it, so untyped
        ' removal stays available.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Creates the property schema for the list object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema 'list schema
        Dim schemaProductTypeProp As CodePropertyInfo 'Schema.Property - Product Type Code
        Dim schemaRateStructureSortOrderProp As CodePropertyInfo 'Schema.Property - Rate Structure Sort Order
        Dim schemaRateStructureProp As CodePropertyInfo 'Schema.Property - Rate Structure
        Dim schemaRateCodeProp As CodePropertyInfo 'Schema.Property - Rate Code
        Dim schemaMediaTypeProp As CodePropertyInfo 'Schema.Property - Media Type Code
        Dim ListSchemaPriceProp As DecimalValuePropertyInfo 'Schema.Property - Price
        Dim schemaPricingMediaProp As StringValuePropertyInfo 'Schema.Property - Currency Code
        Dim schemaPricingPeriodProp As StringValuePropertyInfo 'Schema.Property - Media Code
        Dim ListSchemaActionAuthorizationProp As StringValuePropertyInfo 'Schema.Property - Rate Card Year
        Dim schemaOwnedbyOrgUnitProp As StringValuePropertyInfo 'Schema.Property - Organization Unit Id
        Dim schemaOwnedbyOrgProp As StringValuePropertyInfo 'Schema.Property - Organization Id
        Dim schemaRuleCodeProp As StringValuePropertyInfo 'Schema.Property - Media Description
        Dim schemaColumnSortOrderProp As IntegerValuePropertyInfo 'Schema.Property - Report Sort Order
        Dim schemaReportDescriptionProp As StringValuePropertyInfo 'Schema.Property - Product Code
        Dim schemaColumnDataTypeProp As StringValuePropertyInfo 'Schema.Property - Ad Type Code
        Dim schemaColumnCommentProp As StringValuePropertyInfo 'Schema.Property - Ad Size Code
        Dim schemaColumnNameProp As StringValuePropertyInfo 'Schema.Property - Ad Color Webmedia Code
        Dim schemaAssociatedTableNameProp As StringValuePropertyInfo 'Schema.Property - Ad Premium Position Code
        Dim schemaRuleCodeSortOrderProp As IntegerValuePropertyInfo 'Schema.Property - Rate Code Display Order

        'Create a list schema
        oSchema = New Schema
        ' This reads _ListInterface, so InitializeClass must already have set it. If it is still
        ' Nothing, FullName throws.
        oSchema.Name = Me._ListInterface.FullName 'Full namespace and name of the list interface.
        oSchema.ItemCaption = "Advertising Media Product Pricing Rate Card View" 'Singular caption.
        oSchema.TableName = "ADV_MEDIA_PRODUCT_PRICING_RATE_CARD_VW"
        ' The source is a database view, which matches this list being a read-only rate card
        ' listing.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        'Create entity schema properties
        schemaOwnedbyOrgProp = New StringValuePropertyInfo
        With schemaOwnedbyOrgProp
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID associated with the rate card."
            .IsValueType = True
            .IsRequired = True
            ' Organization and organization unit ids are capped at 8 characters and uppercased,
            ' and both refer to ORG.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "ORG"
        End With
        oSchema.Add(schemaOwnedbyOrgProp) 'Adds a static copy to the list schema.

        schemaOwnedbyOrgUnitProp = New StringValuePropertyInfo
        With schemaOwnedbyOrgUnitProp
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the organization unit ID associated with the rate card."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "ORG"
        End With
        oSchema.Add(schemaOwnedbyOrgUnitProp) 'Adds a static copy to the list schema.

        schemaRuleCodeProp = New StringValuePropertyInfo
        With schemaRuleCodeProp
            .Name = "MediaDescription"
            .ColumnName = "MEDIA_DESCR" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Media Description"
            .Description = "This value property displays a description of the advertising media."
            .IsValueType = True
            .IsRequired = True
            ' The media description allows up to 500 characters and is required.
            .MaxLength = 500
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(schemaRuleCodeProp) 'Adds a static copy to the list schema.

        schemaColumnSortOrderProp = New IntegerValuePropertyInfo
        With schemaColumnSortOrderProp
            .Name = "ReportSortOrder"
            .ColumnName = "REPORT_SORT_ORDER" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Report Sort Order"
            .Description = "This value property displays the sort order."
            .IsValueType = True
            .IsRequired = True
            ' Sort orders are bounded to three digits either way, from -999 to 999, so 1000 falls
            ' outside the range.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "SORT_ORDER"
        End With
        oSchema.Add(schemaColumnSortOrderProp) 'Adds a static copy to the list schema.

        schemaReportDescriptionProp = New StringValuePropertyInfo
        With schemaReportDescriptionProp
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .IsRequired = True
            ' The product code allows up to 24 characters, the same limit as MediaCode, which
            ' shares its PRODUCT_CODE type reference.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "PRODUCT_CODE"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(schemaReportDescriptionProp) 'Adds a static copy to the list schema.

        schemaColumnDataTypeProp = New StringValuePropertyInfo
        With schemaColumnDataTypeProp
            .Name = "AdTypeCode"
            .ColumnName = "AD_TYPE_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Type Code"
            .Description = "This value property displays the Ad Type code associated with the rate card."
            .IsValueType = True
            ' This ad code, like the size, colour and premium position codes, is not required and
            ' allows up to 8000 characters, so it may be left empty.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "varchar"
        End With
        oSchema.Add(schemaColumnDataTypeProp) 'Adds a static copy to the list schema.

        schemaColumnCommentProp = New StringValuePropertyInfo
        With schemaColumnCommentProp
            .Name = "AdSizeCode"
            .ColumnName = "AD_SIZE_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Size Code"
            .Description = "This value property displays the Ad Size code associated with the rate card."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "varchar"
        End With
        oSchema.Add(schemaColumnCommentProp) 'Adds a static copy to the list schema.

        schemaColumnNameProp = New StringValuePropertyInfo
        With schemaColumnNameProp
            .Name = "AdColorWebmediaCode"
            .ColumnName = "AD_COLOR_WEBMEDIA_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Color Webmedia Code"
            .Description = "This value property displays the Ad Color/Webmedia code associated with the rate card."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "varchar"
        End With
        oSchema.Add(schemaColumnNameProp) 'Adds a static copy to the list schema.

        schemaAssociatedTableNameProp = New StringValuePropertyInfo
        With schemaAssociatedTableNameProp
            .Name = "AdPremiumPositionCode"
            .ColumnName = "AD_PREMIUM_POSITION_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Premium Position Code"
            .Description = "This value property displays the Ad Premium Position code associated with the rate card."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "varchar"
        End With
        oSchema.Add(schemaAssociatedTableNameProp) 'Adds a static copy to the list schema.

        schemaRuleCodeSortOrderProp = New IntegerValuePropertyInfo
        With schemaRuleCodeSortOrderProp
            .Name = "RateCodeDisplayOrder"
            .ColumnName = "RATE_CODE_DISPLAY_ORDER" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Rate Code Display Order"
            .Description = "This value property displays the display order of the rate codes."
            .IsValueType = True
            .IsRequired = True
            ' This uses the same -999 to 999 bound and the same SORT_ORDER type reference as
            ' ReportSortOrder.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "SORT_ORDER"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(schemaRuleCodeSortOrderProp) 'Adds a static copy to the list schema.

        ListSchemaPriceProp = New DecimalValuePropertyInfo
        With ListSchemaPriceProp
            .Name = "Price"
            .ColumnName = "PRICE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Price"
            .Description = "This value property displays the price associated with the rate code."
            .IsValueType = True
            .IsRequired = True
            ' The range allows ten integer digits and two decimals, so 9999999999.99 is the
            ' largest price and its negative the smallest. Negative prices pass this range.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "PRICE"
        End With
        oSchema.Add(ListSchemaPriceProp) 'Adds a static copy to the list schema.

        schemaPricingPeriodProp = New StringValuePropertyInfo
        With schemaPricingPeriodProp
            .Name = "MediaCode"
            .ColumnName = "MEDIA_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Media Code"
            .Description = "This value property displays the Media code associated with the rate card."
            .IsValueType = True
            .IsRequired = True
            ' MinLength 1 together with IsRequired means a media code needs at least one
            ' character, and at most 24.
            .MinLength = 1
            .MaxLength = 24
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(schemaPricingPeriodProp) 'Adds a static copy to the list schema.

        schemaPricingMediaProp = New StringValuePropertyInfo
        With schemaPricingMediaProp
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Currency"
            .Description = "This value property displays the Currency code associated with the rate card."
            .IsValueType = True
            .IsRequired = True
            ' The currency code needs between 1 and 24 characters and is uppercased.
            .MinLength = 1
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "CODE_CODE"
        End With
        oSchema.Add(schemaPricingMediaProp) 'Adds a static copy to the list schema.

        ListSchemaActionAuthorizationProp = New StringValuePropertyInfo
        With ListSchemaActionAuthorizationProp
            ' The year is held as a string of up to 24 characters, uppercased, and is not
            ' required, so it carries no numeric range check.
            .Name = "RateCardYear"
            .ColumnName = "RATE_CARD_YEAR" 'This SHOULD match the column name the database for persistance to work.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Rate Card Year"
            .Description = "This value property displays the Rate Card year."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.DefaultFriend
            .TypeRef = "CODE_CODE"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(ListSchemaActionAuthorizationProp) 'Adds a static copy to the list schema.

        schemaMediaTypeProp = New CodePropertyInfo
        With schemaMediaTypeProp
            .Name = "MediaTypeCode"
            .ColumnName = "MEDIA_TYPE_CODE" 'This SHOULD match the column name the database for persistance to work.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            ' Code properties are typed as AppCode. The Type parameter below picks the code list
            ' the value comes from.
            .Type = GetType(AppCode) 'this can only be type AppCode.
            .Caption = "Media Type Code"
            .Description = "This code property displays the Media Type codes."
            .IsRequired = True
            .AccessModifier = AccessModifiers.DefaultFriend
            .Parameters.Add(New CodeParameter("Type", "MEDIA_TYPE", False))
        End With
        oSchema.Add(schemaMediaTypeProp) 'Adds a static copy to the list schema.

        schemaProductTypeProp = New CodePropertyInfo
        With schemaProductTypeProp
            .Name = "ProductTypeCode"
            .ColumnName = "PRODUCT_TYPE_CODE" 'This SHOULD match the column name the database for persistance to work.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode) 'this can only be type AppCode
            .Caption = "Product Type Code"
            .Description = "This code property displays the Product Type codes."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.DefaultFriend
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
            ' Unlike the other code properties, the product type code list is narrowed by a second
            ' parameter, the ADV subsystem, besides its Type.
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        End With
        oSchema.Add(schemaProductTypeProp) 'Adds a static copy to the list schema.

        schemaRateStructureSortOrderProp = New CodePropertyInfo
        With schemaRateStructureSortOrderProp
            .Name = "RateStructureSortOrder"
            .ColumnName = "RATE_STRUCTURE_SORT_ORDER" 'This SHOULD match the column name the database for persistance to work.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            ' Despite its name, this sort order is an AppCode drawn from the
            ' RATE_STRUCTURE_SORT_ORDER code list. It is not an integer like ReportSortOrder and
            ' RateCodeDisplayOrder.
            .Type = GetType(AppCode)
            .Caption = "Rate Structure Sort Order"
            .Description = "This code property displays the Rate Structure Sort Order codes."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.DefaultFriend
            .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE_SORT_ORDER", False))
        End With
        oSchema.Add(schemaRateStructureSortOrderProp) 'Adds a static copy to the list schema.

        schemaRateStructureProp = New CodePropertyInfo
        With schemaRateStructureProp
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE" 'This SHOULD match the column name the database for persistance to work.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Rate Structure"
            .Description = "This code property displays the Rate Structure codes."
            .IsRequired = True
            .AccessModifier = AccessModifiers.DefaultFriend
            .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
        End With
        oSchema.Add(schemaRateStructureProp) 'Adds a static copy to the list schema.

        schemaRateCodeProp = New CodePropertyInfo
        With schemaRateCodeProp
            .Name = "RateCode"
            .ColumnName = "RATE_CODE" 'This SHOULD match the column name the database for persistance to work.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Rate Code"
            .Description = "This code property displays the Rate codes."
            .IsRequired = True
            .AccessModifier = AccessModifiers.DefaultFriend
            .Parameters.Add(New CodeParameter("Type", "RATE", False))
        End With
        oSchema.Add(schemaRateCodeProp) 'Adds a static copy to the list schema.


        ' The schema is registered only after every property has been added, so no consumer sees a
        ' partial schema.
        Schemas.Add(oSchema)
    End Sub
    ''' <summary>
    ''' This is Shared, so descriptors can be read without an instance, for example when binding
    ''' before any rows are loaded. The item type is resolved from the interface, the same way
    ''' InitializeClass resolves it.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim itemPropertyDescriptorsMethod As System.Reflection.MethodInfo
        Dim itemType As System.Type

        itemType = [Global].App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView))

        ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class of
        ' the item type be found too. If no such method exists, TypeDescriptor reflection over the
        ' item type is used instead.
        itemPropertyDescriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If itemPropertyDescriptorsMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' Nothing is passed as the target because the method is Shared, and Nothing is passed
            ' for the arguments because it takes none.
            Return CType(itemPropertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace

' Defines a typed, data-bindable collection of product web control records and the schema that
' maps each item to the PRODUCT_WEB_CONTROL table. The class resolves its concrete list and item
' types from interfaces during initialization, then builds a single schema whose name comes from
' the list interface, so InitializeClass has to run before InitializeSchema. Item, Add, AddNew,
' CreateNew and Remove cast between the item interface and IBusinessObject and pass the work to
' the base collection. Fill(ProductId) narrows the shared Filter to one product before running the
' base fill. The shared PropertyDescriptors function exposes the item type's properties for
' binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

''' <summary>
''' Serializable lets instances go through .NET serialization, together with the constructor that
''' takes SerializationInfo. ListBindable and Bindable mark the collection for data binding. The
''' class declares no fields of its own. Name, Filter, Items, Schemas and the _List/_Item type
''' fields are not declared here. This class only sets them up and narrows the types through
''' IProductWebControls.
''' </summary>
<Serializable()>
<Description("A collection of ProductWebControl objects.")> _
<ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
Public Class ProductWebControls
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.ProductInfo.IProductWebControls


#Region "Constructors"

  ''' <summary>
  ''' Each constructor only forwards to the matching base constructor and adds no setup of its own.
  ''' All type and schema setup in this class sits in the InitializeClass and InitializeSchema
  ''' overrides below.
  ''' </summary>
  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' Forwards the organization and organization unit identifiers unchanged. Nothing here checks
  ''' them for Nothing or zero length.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' Forwards a collection name and parent object to the base. If that name ends up in Name,
  ''' InitializeClass keeps it, because it only supplies a default when Name has zero length.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

    MyBase.New(Name, ParentObject)

  End Sub

  ''' <summary>
  ''' Has the (SerializationInfo, StreamingContext) shape that .NET serialization calls when
  ''' rebuilding an object of a class that implements ISerializable. Reading the stored data is left
  ''' entirely to the base constructor.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)

  End Sub


  ''' <summary>
  ''' Sets the identity of the collection: a default name, the namespace value, and the
  ''' interface-and-type pairs for the list and its items. Concrete types are looked up from
  ''' interfaces through Global.App rather than named here, so the types used at run time depend on
  ''' that mapping.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' Only a zero-length name is replaced. For example, a name of "WebControls" passed to the
    ' (Name, ParentObject) constructor stays as it is.
    If Name.Length = 0 Then Name = "ProductWebControls"
    CALNENIXNamespace = NamespaceEnum.ProductInfo
    ' InitializeSchema reads _ListInterface.FullName as the schema name, so this assignment must
    ' happen before the schema is built.
    _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductWebControls)
    ' Each concrete type is resolved right after its interface is stored, because the lookup takes
    ' that interface as its argument.
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductWebControl)
    ' The CType casts in Item, AddNew and CreateNew succeed only if the objects held or created by
    ' the base implement IProductWebControl. Otherwise they throw InvalidCastException.
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

  End Sub


#End Region


#Region "Public Methods"

  ''' <summary>
  ''' Typed read-only indexer over the base items. An index outside 0 to Items.Count - 1 returns
  ''' Nothing instead of throwing. With 3 items, index 2 returns the third item, while 3 and -1 both
  ''' return Nothing, so callers must check the result.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductWebControl Implements CALNENIX.API.ProductInfo.IProductWebControls.Item
    Get
      Dim oItem As CALNENIX.API.ProductInfo.IProductWebControl = Nothing

      If nIndex >= 0 And nIndex < Items.Count Then
        ' A Nothing result can mean an out-of-range index or a Nothing entry at that position. An
        ' entry of the wrong type throws InvalidCastException instead.
        oItem = CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductWebControl)
      End If

      Return oItem
    End Get
  End Property

  ''' <summary>
  ''' Loads the items of one product by narrowing the shared Filter to that ProductId and then
  ''' running the parameterless Fill. It is Overridable, so a subclass can change how one product's
  ''' rows are selected. The id is passed as-is: zero or a negative value is not rejected here,
  ''' although the schema gives ProductId a range of 0 to 999999999999.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements CALNENIX.API.ProductInfo.IProductWebControls.Fill

    ' Order matters here. Reset runs first, the ProductId condition is added second, and the fill
    ' runs last. Swapping the first two would reset away the new condition, and filling earlier
    ' would run without it.
    Filter.Reset()

    ' The key "ProductId" matches the Name given to the key property in InitializeSchema, not its
    ' PRODUCT_ID column name. Keep the two in step when renaming.
    Filter.Add("ProductId", ProductId)

    ' Resolves to the base parameterless overload, which this class does not override. It runs
    ' only after the filter holds the product condition.
    Fill()

  End Sub

  ''' <summary>
  ''' Adds an item through the base collection and reports its position as Count - 1. With 4 items
  ''' before the call, Count becomes 5 and 4 is returned. That is the new item's index only when the
  ''' base appends to the end and the add actually raises Count.
  ''' </summary>
  Public Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductWebControl) As Integer Implements CALNENIX.API.ProductInfo.IProductWebControls.Add

    ' The cast throws InvalidCastException if the object implements IProductWebControl but not
    ' IBusinessObject. A Nothing item is passed on as Nothing, leaving that case to the base.
    MyBase.Add(CType(Item, IBusinessObject))

    Return Count - 1

  End Function

  ''' <summary>
  ''' Creates an item through the base AddNew and returns it typed as IProductWebControl. Which
  ''' object is created is decided by the base, and the cast throws if it does not implement the
  ''' interface.
  ''' </summary>
  Public Function AddNew() As CALNENIX.API.ProductInfo.IProductWebControl Implements CALNENIX.API.ProductInfo.IProductWebControls.AddNew
    Return CType(MyBase.AddNew, CALNENIX.API.ProductInfo.IProductWebControl)
  End Function

  ''' <summary>
  ''' Builds an item with BaseCreateNew and marks it as new before returning it. Unlike AddNew, no
  ''' Add is called here. If BaseCreateNew does not insert the object itself, the caller has to pass
  ''' the result to Add to put it in the collection.
  ''' </summary>
  Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductWebControl Implements CALNENIX.API.ProductInfo.IProductWebControls.CreateNew

    Dim o As IBusinessObject = BaseCreateNew()
    ' The flag is set before the object is handed out, so any code reading it after CreateNew
    ' returns sees the object as new.
    o.IsNewObjectFlag = True
    Return CType(o, CALNENIX.API.ProductInfo.IProductWebControl)

  End Function

  ''' <summary>
  ''' Removes an item by passing it, cast to IBusinessObject, to the base. The base decides what
  ''' happens for an item that is not in the collection or for Nothing.
  ''' </summary>
  Public Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductWebControl) Implements CALNENIX.API.ProductInfo.IProductWebControls.Remove
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub

#End Region

#Region "Schema"

  ''' <summary>
  ''' Builds the one schema for this collection. It holds the table-backed properties with their
  ''' column, range, length and default rules, one code property, three related-object list
  ''' properties, and a group of properties with no column. Properties are added in the order shown.
  ''' The schema is registered in Schemas only after the last one, so this method never registers a
  ''' partly built schema.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim oSchema As ISchema = New Schema

    With oSchema

      ' If _ListInterface has not been set by InitializeClass, this line throws
      ' NullReferenceException.
      .Name = _ListInterface.FullName
      .ItemCaption = "Product Web Control"
      .TableName = "PRODUCT_WEB_CONTROL"
      .DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' ProductId is the only property with a KeyPosition, so items are keyed by product id alone.
      ' It is required and limited to 0 through 999999999999 (twelve nines). WebLongTextId,
      ' WebShortTextId and ConcurrencyId use the same range.
      Dim ProductId As New LongValuePropertyInfo
      With ProductId
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      ' Each With block only configures its info object. Nothing reaches the schema until that
      ' object is passed to Add, which happens right after each block.
      .Add(ProductId)

      ' Most flags in this schema default to False. RequireLoginForPurchase, AllowBillMeFlag,
      ' ShippableFlag and ShowEmployeesToNonManagersFlag set no DefaultValue, so their starting
      ' value is whatever the property info class uses when none is given.
      Dim ActiveFlag As New BooleanValuePropertyInfo
      With ActiveFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Active"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(ActiveFlag)

      Dim TaxableFlag As New BooleanValuePropertyInfo
      With TaxableFlag
        .Name = "TaxableFlag"
        .ColumnName = "TAXABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Taxable"
        .Description = "This value property allows for the setting of the Taxable flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(TaxableFlag)

      Dim AddToCartFlag As New BooleanValuePropertyInfo
      With AddToCartFlag
        .Name = "AddToCartFlag"
        .ColumnName = "ADD_TO_CART_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        ' The caption shown to users differs from the property name. Code refers to AddToCartFlag
        ' and column ADD_TO_CART_FLAG, not the caption wording.
        .Caption = "Allow Purchase from the Web"
        .Description = "This value property allows for the setting of the Add To Cart flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(AddToCartFlag)

      Dim EcommerceFlag As New BooleanValuePropertyInfo
      With EcommerceFlag
        .Name = "EcommerceFlag"
        .ColumnName = "ECOMMERCE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Ecommerce"
        .Description = "This value property allows for the setting of the Ecommerce flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(EcommerceFlag)

      ' EcommerceBeginDate is required while EcommerceEndDate is not, so an item can carry a begin
      ' date with no end date. Nothing in this schema checks that an end date falls after the
      ' begin date.
      Dim EcommerceBeginDate As New DateValuePropertyInfo
      With EcommerceBeginDate
        .Name = "EcommerceBeginDate"
        .ColumnName = "ECOMMERCE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Begin Date"
        .Description = "This value property displays the begin e-commerce begin date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(EcommerceBeginDate)

      Dim EcommerceEndDate As New DateValuePropertyInfo
      With EcommerceEndDate
        .Name = "EcommerceEndDate"
        .ColumnName = "ECOMMERCE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "End Date"
        .Description = "This value property displays the e-commerce end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(EcommerceEndDate)

      ' WebLongTextId and WebShortTextId also appear in the WebLongText and WebShortText
      ' relationships below, where they are paired with ProductTextId. A change to either Name
      ' must be made in those RelationshipPair entries too.
      Dim WebLongTextId As New LongValuePropertyInfo
      With WebLongTextId
        .Name = "WebLongTextId"
        .ColumnName = "WEB_LONG_TEXT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Web Long Text ID"
        .Description = "This value property displays the Web long text ID."
        .IsValueType = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(WebLongTextId)

      Dim WebShortTextId As New LongValuePropertyInfo
      With WebShortTextId
        .Name = "WebShortTextId"
        .ColumnName = "WEB_SHORT_TEXT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Web Short Text ID"
        .Description = "This value property displays the Web short text ID."
        .IsValueType = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(WebShortTextId)

      ' The small and large image file names are capped at 40 characters. The Alt1 and Alt2 file
      ' names further down set no MaxLength at all.
      Dim SmallImageFileName As New StringValuePropertyInfo
      With SmallImageFileName
        .Name = "SmallImageFileName"
        .ColumnName = "SMALL_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Small File"
        .Description = "This value property displays the small image file name."
        .IsValueType = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(SmallImageFileName)

      Dim LargeImageFileName As New StringValuePropertyInfo
      With LargeImageFileName
        .Name = "LargeImageFileName"
        .ColumnName = "LARGE_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Large File"
        .Description = "This value property displays the large image file name."
        .IsValueType = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(LargeImageFileName)

      ' AddedBy is required, at most 20 characters, and uppercased by its capitalization rule.
      ' ChangedBy below has the same length and case rules but is not required.
      Dim AddedBy As New StringValuePropertyInfo
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(AddedBy)

      Dim AddedOn As New DateValuePropertyInfo
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(AddedOn)

      Dim ChangedBy As New StringValuePropertyInfo
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(ChangedBy)

      Dim ChangedOn As New DateValuePropertyInfo
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(ChangedOn)

      ' ConcurrencyId has its own TypeRef but the same numeric range as the id columns. Nothing in
      ' this class reads it; it is only declared in the schema.
      Dim ConcurrencyId As New LongValuePropertyInfo
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(ConcurrencyId)

      Dim MembersOnlyFlag As New BooleanValuePropertyInfo
      With MembersOnlyFlag
        .Name = "MembersOnlyFlag"
        .ColumnName = "MEMBERS_ONLY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Members Only"
        .Description = "This value property allows for the setting of the Members Only flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(MembersOnlyFlag)

      Dim ProductUrl As New StringValuePropertyInfo
      With ProductUrl
        .Name = "ProductUrl"
        .ColumnName = "PRODUCT_URL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product URL"
        .Description = "This value property displays the URL associated with the product."
        .IsValueType = True
        .MaxLength = 150
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "URL"
      End With
      .Add(ProductUrl)

      Dim SpecialPromoBeginDate As New DateValuePropertyInfo
      With SpecialPromoBeginDate
        .Name = "SpecialPromoBeginDate"
        .ColumnName = "SPECIAL_PROMO_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Promo Begin"
        .Description = "This value property displays the special promotion's begin date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(SpecialPromoBeginDate)

      Dim SpecialPromoEndDate As New DateValuePropertyInfo
      With SpecialPromoEndDate
        .Name = "SpecialPromoEndDate"
        .ColumnName = "SPECIAL_PROMO_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Promo End"
        .Description = "This value property displays the special promotion's end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(SpecialPromoEndDate)

      Dim SpecialFeatureBeginDate As New DateValuePropertyInfo
      With SpecialFeatureBeginDate
        .Name = "SpecialFeatureBeginDate"
        .ColumnName = "SPECIAL_FEATURE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Feature Begin"
        .Description = "This value property displays the special feature's begin date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(SpecialFeatureBeginDate)

      Dim SpecialFeatureEndDate As New DateValuePropertyInfo
      With SpecialFeatureEndDate
        .Name = "SpecialFeatureEndDate"
        .ColumnName = "SPECIAL_FEATURE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Feature End"
        .Description = "This value property displays the special feature's end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(SpecialFeatureEndDate)

      Dim SpecialPromoFlag As New BooleanValuePropertyInfo
      With SpecialPromoFlag
        .Name = "SpecialPromoFlag"
        .ColumnName = "SPECIAL_PROMO_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Special Promo"
        .Description = "This value property allows for the setting of the Specail Promotion flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(SpecialPromoFlag)

      ' Both sort orders accept 0 through 999, while the random display counter below allows 0
      ' through 99999.
      Dim SpecialPromoSort As New IntegerValuePropertyInfo
      With SpecialPromoSort
        .Name = "SpecialPromoSort"
        .ColumnName = "SPECIAL_PROMO_SORT"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Special Promo Sort"
        .Description = "This value property displays the special promotion order."
        .IsValueType = True
        .MinValue = CType(0, Integer)
        .MaxValue = CType(999, Integer)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SORT_ORDER"
      End With
      .Add(SpecialPromoSort)

      Dim SpecialFeatureFlag As New BooleanValuePropertyInfo
      With SpecialFeatureFlag
        .Name = "SpecialFeatureFlag"
        .ColumnName = "SPECIAL_FEATURE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Special Feature"
        .Description = "This value property allows for the setting of the Special Feature flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(SpecialFeatureFlag)

      Dim SpecialFeatureSort As New IntegerValuePropertyInfo
      With SpecialFeatureSort
        .Name = "SpecialFeatureSort"
        .ColumnName = "SPECIAL_FEATURE_SORT"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Special Feature Sort"
        .Description = "This value property displays the special feature order."
        .IsValueType = True
        .MinValue = CType(0, Integer)
        .MaxValue = CType(999, Integer)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SORT_ORDER"
      End With
      .Add(SpecialFeatureSort)

      Dim GraphicOnlyFlag As New BooleanValuePropertyInfo
      With GraphicOnlyFlag
        .Name = "GraphicOnlyFlag"
        .ColumnName = "GRAPHIC_ONLY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Graphic Only"
        .Description = "This value property allows for the setting of the Graphic Only flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(GraphicOnlyFlag)

      Dim RandomDisplayCounter As New IntegerValuePropertyInfo
      With RandomDisplayCounter
        .Name = "RandomDisplayCounter"
        .ColumnName = "RANDOM_DISPLAY_COUNTER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Random Display Counter"
        .Description = "This value property displays the random display counter."
        .IsValueType = True
        .MinValue = CType(0, Integer)
        .MaxValue = CType(99999, Integer)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COUNT_SMALL"
      End With
      .Add(RandomDisplayCounter)

      Dim RequireLoginForPurchase As New BooleanValuePropertyInfo
      With RequireLoginForPurchase
        .Name = "RequireLoginForPurchase"
        .ColumnName = "REQUIRE_LOGIN_FOR_PURCHASE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Require Login For Purchase"
        .Description = "This value property allows for the setting of the Require Log In For Purchase flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(RequireLoginForPurchase)

      Dim AllowBillMeFlag As New BooleanValuePropertyInfo
      With AllowBillMeFlag
        .Name = "AllowBillMeFlag"
        .ColumnName = "ALLOW_BILLME_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Bill-Me"
        .Description = "This value property allows for the setting of the Allow Bill Me flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(AllowBillMeFlag)

      ' The Name of this property and of the four price properties below differs from the local
      ' variable name, for example DisplayGroupSalePriceFlag. The Name string is what the schema
      ' records; the variable is only used inside this method.
      Dim DisplayGroupSalePrice As New BooleanValuePropertyInfo
      With DisplayGroupSalePrice
        .Name = "DisplayGroupSalePriceFlag"
        .ColumnName = "DISPLAY_GROUP_SALE_PRICE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Display Umbrella Web Sale Pricing?"
        .Description = "This value property allows for the setting of the Display Group Sale Price Flag"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(DisplayGroupSalePrice)

      ' The four comparison prices default to 0 and set no MinValue or MaxValue. This schema
      ' therefore puts no range on them and does not require a minimum below its maximum.
      Dim MinGroupListComparisonPrice As New DecimalValuePropertyInfo
      With MinGroupListComparisonPrice
        .Name = "MinimumGroupListComparisonPrice"
        .ColumnName = "MIN_GROUP_LIST_COMPARISON_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Minimum Group List Comparison Price"
        .Description = "This value property allows for the setting of the Minimum Group List Comparison Price"
        .IsValueType = True
        .DefaultValue = 0
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PRICE"
      End With
      .Add(MinGroupListComparisonPrice)

      Dim MaxGroupListComparisonPrice As New DecimalValuePropertyInfo
      With MaxGroupListComparisonPrice
        .Name = "MaximumGroupListComparisonPrice"
        .ColumnName = "MAX_GROUP_LIST_COMPARISON_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Maximum Group List Comparison Price"
        .Description = "This value property allows for the setting of the Maximum Group List Comparison Price"
        .IsValueType = True
        .DefaultValue = 0
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PRICE"
      End With
      .Add(MaxGroupListComparisonPrice)

      Dim MinGroupMemberComparisonPrice As New DecimalValuePropertyInfo
      With MinGroupMemberComparisonPrice
        .Name = "MinimumGroupMemberComparisonPrice"
        .ColumnName = "MIN_GROUP_MEMBER_COMPARISON_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Minimum Group Member Comparison Price"
        .Description = "This value property allows for the setting of the Minimum Group Member Comparison Price"
        .IsValueType = True
        .DefaultValue = 0
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PRICE"
      End With
      .Add(MinGroupMemberComparisonPrice)

      Dim MaxGroupMemberComparisonPrice As New DecimalValuePropertyInfo
      With MaxGroupMemberComparisonPrice
        .Name = "MaximumGroupMemberComparisonPrice"
        .ColumnName = "MAX_GROUP_MEMBER_COMPARISON_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Maximum Group Member Comparison Price"
        .Description = "This value property allows for the setting of the Maximum Group Member Comparison Price"
        .IsValueType = True
        .DefaultValue = 0
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PRICE"
      End With
      .Add(MaxGroupMemberComparisonPrice)

      ' GroupSaleEndDate has no matching begin date in this schema, unlike the e-commerce,
      ' promotion and feature periods.
      Dim GroupSaleEndDate As New DateValuePropertyInfo
      With GroupSaleEndDate
        .Name = "GroupSaleEndDate"
        .ColumnName = "GROUP_SALE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Umbrella Sale End Date"
        .Description = "This value property allows for the setting of the Group Sale End Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(GroupSaleEndDate)

      ' The Alt1 and Alt2 file name fields reuse the "Large File" and "Small File" captions of the
      ' main image fields and have empty descriptions. Their Name and ColumnName are the only way
      ' to tell which image a field holds.
      Dim Alt1LargeImageFileName As New StringValuePropertyInfo
      With Alt1LargeImageFileName
        .Name = "Alt1LargeImageFileName"
        .ColumnName = "ALT1_LARGE_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Large File"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(Alt1LargeImageFileName)

      Dim Alt1SmallImageFileName As New StringValuePropertyInfo
      With Alt1SmallImageFileName
        .Name = "Alt1SmallImageFileName"
        .ColumnName = "ALT1_SMALL_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Small File"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(Alt1SmallImageFileName)

      Dim Alt2LargeImageFileName As New StringValuePropertyInfo
      With Alt2LargeImageFileName
        .Name = "Alt2LargeImageFileName"
        .ColumnName = "ALT2_LARGE_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Large File"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(Alt2LargeImageFileName)

      Dim Alt2SmallImageFileName As New StringValuePropertyInfo
      With Alt2SmallImageFileName
        .Name = "Alt2SmallImageFileName"
        .ColumnName = "ALT2_SMALL_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Small File"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      .Add(Alt2SmallImageFileName)

      Dim ShippableFlag As New BooleanValuePropertyInfo
      With ShippableFlag
        .Name = "ShippableFlag"
        .ColumnName = "SHIPPABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Display Shipping Options at Checkout"
        .Description = "This value property displays the Display Shipping Options at Checkout flag."
        .IsValueType = True
        ' ShippableFlag is the only property in this schema with a Late DatabaseFillPriority.
        ' Every other property keeps whatever fill priority the property info uses by default.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Late
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(ShippableFlag)

      Dim AllowGroupPurchase As New BooleanValuePropertyInfo
      With AllowGroupPurchase
        .Name = "AllowGroupPurchase"
        .ColumnName = "ALLOW_GROUP_PURCHASE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Group Purchase"
        .Description = "Indicates whether the Product is allowed for Group Purchase"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(AllowGroupPurchase)

      Dim ShowEmployeesToNonManagersFlag As New BooleanValuePropertyInfo
      With ShowEmployeesToNonManagersFlag
        .Name = "ShowEmployeesToNonManagersFlag"
        .ColumnName = "SHOW_EMPLOYEES_TO_NON_MANAGERS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Show Employees to Non-Managers"
        .Description = "ShowEmployeesToNonManagersFlag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      .Add(ShowEmployeesToNonManagersFlag)

      ' The three alt-text properties allow up to 8000 characters with TypeRef varchar, far beyond
      ' the 40-character limit on the main image file names.
      Dim DefaultImageAltText As New StringValuePropertyInfo
      With DefaultImageAltText
        .Name = "DefaultImageAltText"
        .ColumnName = "DEFAULT_IMAGE_ALT_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Alt Text"
        .Description = "Default Image Alt Text"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      .Add(DefaultImageAltText)

      Dim Alt1ImageAltText As New StringValuePropertyInfo
      With Alt1ImageAltText
        .Name = "Alt1ImageAltText"
        .ColumnName = "ALT1_IMAGE_ALT_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Alt Text"
        .Description = "Alt1 Image Alt Text"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      .Add(Alt1ImageAltText)

      Dim Alt2ImageAltText As New StringValuePropertyInfo
      With Alt2ImageAltText
        .Name = "Alt2ImageAltText"
        .ColumnName = "ALT2_IMAGE_ALT_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Alt Text"
        .Description = "Alt2 Image Alt Text"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      .Add(Alt2ImageAltText)

      ' This is declared as a code property with Type AppCode and no TypeRef, unlike the value
      ' properties above. Its Subsystem and Type parameters tie it to a particular group of codes.
      Dim WebShippingMessageCodeProperty As New CodePropertyInfo
      With WebShippingMessageCodeProperty
        .Name = "WebShippingMessageCode"
        .ColumnName = "WEB_SHIPPING_MESSAGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Web Shipping Message"
        .Description = "This value property allows for the setting of the Web Shipping Message Code"
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "INV", False))
        .Parameters.Add(New CodeParameter("Type", "WEB_SHIPPING_MESSAGE", False))
      End With
      .Add(WebShippingMessageCodeProperty)


      ' Links each item to at most one product text record (MinOccurs 0, MaxOccurs 1) through two
      ' pairs: ProductId to ProductId, and WebShortTextId to ProductTextId. Both pairs carry the
      ' PropogateToChildObject flag, set on this side as the parent.
      Dim WebShortTextProperty As New ListPropertyInfo
      With WebShortTextProperty
        .Name = "WebShortText"
        .Type = GetType(CALNENIX.API.ProductInfo.IProductText)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "WebShortText"
        .Description = "This list property displays the Web short text."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductTextList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.PropogateToChildObject))
        .Relationship.Add(New RelationshipPair("WebShortTextId", "ProductTextId", True, ValuePropogationFlags.PropogateToChildObject))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildObjectRelationship
        .AccessModifier = AccessModifiers.Public

      End With
      .Add(WebShortTextProperty)


      ' Relates each item to at most one product through ProductId alone. Like the text
      ' relationships, it is a parent-child relationship whose pair carries
      ' PropogateToChildObject.
      Dim ProductProperty As New ListPropertyInfo
      With ProductProperty
        .Name = "Product"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Product"
        .Description = "This list property displays product information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.PropogateToChildObject))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildObjectRelationship
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(ProductProperty)


      ' Mirrors WebShortText but keys on WebLongTextId. Both relationships target
      ' IProductTextList, so the short and long texts are told apart only by which id property
      ' points at them.
      Dim WebLongTextProperty As New ListPropertyInfo
      With WebLongTextProperty
        .Name = "WebLongText"
        .Type = GetType(CALNENIX.API.ProductInfo.IProductText)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "WebLongText"
        .Description = "This list property displays the Web long text."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductTextList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.PropogateToChildObject))
        .Relationship.Add(New RelationshipPair("WebLongTextId", "ProductTextId", True, ValuePropogationFlags.PropogateToChildObject))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildObjectRelationship
        .AccessModifier = AccessModifiers.Public

      End With
      .Add(WebLongTextProperty)


      ' From here to the end, no property sets a ColumnName, which sets these apart from every
      ' data property above. Several of their descriptions call them transient.
      Dim DefaultRateStructure As New StringValuePropertyInfo
      With DefaultRateStructure
        .Name = "DefaultRateStructure"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Default Rate Structure"
        .Description = "This transient property displays the default rate structure."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(DefaultRateStructure)


      Dim DefaultRateCode As New StringValuePropertyInfo
      With DefaultRateCode
        .Name = "DefaultRateCode"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Default Rate Code"
        .Description = "This transient property displays the default rate code."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(DefaultRateCode)


      ' Four flags, all defaulting to False, cover update and delete for the large and small
      ' images. Nothing in this class reads or sets them.
      Dim IsLargeImageUpdateRequired As New BooleanValuePropertyInfo
      With IsLargeImageUpdateRequired
        .Name = "IsLargeImageUpdateRequired"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Large Image Update Required"
        .Description = "This transient property is TRUE if a large image update is required."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(IsLargeImageUpdateRequired)


      Dim IsSmallImageUpdateRequired As New BooleanValuePropertyInfo
      With IsSmallImageUpdateRequired
        .Name = "IsSmallImageUpdateRequired"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Small Image Update Required"
        .Description = "This transient property is TRUE if a small image update is required."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(IsSmallImageUpdateRequired)


      Dim IsLargeImageDeleteRequired As New BooleanValuePropertyInfo
      With IsLargeImageDeleteRequired
        .Name = "IsLargeImageDeleteRequired"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Is Large Image Delete Required"
        .Description = "This transient property is TRUE if a large image delete is required."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(IsLargeImageDeleteRequired)


      Dim IsSmallImageDeleteRequired As New BooleanValuePropertyInfo
      With IsSmallImageDeleteRequired
        .Name = "IsSmallImageDeleteRequired"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "IsSmall Image Delete Required"
        .Description = "This transient property is TRUE if a small image delete is required."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(IsSmallImageDeleteRequired)


      ' The two full-path strings set neither ColumnName nor MaxLength, unlike the
      ' SmallImageFileName and LargeImageFileName columns.
      Dim SmallImageFullPath As New StringValuePropertyInfo
      With SmallImageFullPath
        .Name = "SmallImageFullPath"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Small Image Full Path"
        .Description = "This transient property displays the smalll image's full path."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(SmallImageFullPath)


      Dim LargeImageFullPath As New StringValuePropertyInfo
      With LargeImageFullPath
        .Name = "LargeImageFullPath"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Large Image Full Path"
        .Description = "This transient property displays the large image's full path."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(LargeImageFullPath)


      ' Six Byte() entries follow, one per image slot: default, Alt1 and Alt2, each large and
      ' small. Only the two default entries and Alt2LargeImageBytes have a caption.
      Dim DefaultLargeImageBytes As New ObjectValuePropertyInfo
      With DefaultLargeImageBytes
        .Name = "DefaultLargeImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Default Large Image Bytes"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(DefaultLargeImageBytes)


      Dim DefaultSmallImageBytes As New ObjectValuePropertyInfo
      With DefaultSmallImageBytes
        .Name = "DefaultSmallImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Default Small Image Bytes"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(DefaultSmallImageBytes)


      Dim Alt1LargeImg As New ObjectValuePropertyInfo
      With Alt1LargeImg
        .Name = "Alt1LargeImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(Alt1LargeImg)


      Dim Alt1SmallImg As New ObjectValuePropertyInfo
      With Alt1SmallImg
        .Name = "Alt1SmallImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(Alt1SmallImg)


      Dim Alt2LargeImg As New ObjectValuePropertyInfo
      With Alt2LargeImg
        .Name = "Alt2LargeImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Alternate Large Image"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(Alt2LargeImg)


      Dim Alt2SmallImg As New ObjectValuePropertyInfo
      With Alt2SmallImg
        .Name = "Alt2SmallImageBytes"
        .Type = GetType(Byte())
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      .Add(Alt2SmallImg)

    End With

    ' Registers the finished schema in the Schemas list, only after every property above has been
    ' added.
    Schemas.Add(oSchema)

  End Sub

  ''' <summary>
  ''' Gives binding code the property descriptors of the concrete item type without needing an
  ''' instance. If that type offers a public static PropertyDescriptors, declared there or
  ''' inherited, that method's result is used. Otherwise the descriptors come from
  ''' TypeDescriptor.GetProperties on the type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim mi As Reflection.MethodInfo
    ' The item type is resolved from the item interface the same way InitializeClass resolves
    ' _ItemType, so both agree. If the lookup returns Nothing, t.GetMethod throws
    ' NullReferenceException.
    Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductWebControl))

    ' FlattenHierarchy lets GetMethod find a public static method declared on a base class of the
    ' item type. If more than one public static method of that name exists, GetMethod throws
    ' AmbiguousMatchException.
    mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then
      Return TypeDescriptor.GetProperties(t)
    Else
      ' Invoke with Nothing as target and arguments only works for a static method with no
      ' parameters; a method that takes parameters makes Invoke throw
      ' TargetParameterCountException. A result that is not a PropertyDescriptorCollection makes
      ' CType throw InvalidCastException.
      Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class

End Namespace

' Holds a bindable, serializable list of product chooser view items, and describes as schema
' metadata the columns of the PRODUCT_CHOOSER_VW view that each item carries. InitializeClass
' records the list and item interfaces and resolves their concrete types through App.
' InitializeSchema reads _ListInterface to name the schema, so the class setup has to run before
' the schema is built. Fill(ProductId) resets the shared Filter, adds one ProductId criterion and
' hands over to the base Fill. The typed Add, AddNew, CreateNew, Remove and Item members wrap base
' members, and the shared PropertyDescriptors resolves descriptors from the item type for binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo
  ''' <summary>
  ''' A collection of Product Chooser View objects
  ''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1010:CollectionsShouldImplementGenericInterface")> _
<System.Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Product Chooser View objects")> _
<System.ComponentModel.ListBindable(True)> _
Public Class ProductChooserViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.ProductInfo.IProductChooserViewList

  ''' <summary>
  ''' Creates an empty list with no organization, unit or parent context. All other state comes from
  ''' the base constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Constructor used for loading an object from persistence
  ''' </summary>
  ''' <param name="OrgId"></param>
  ''' <param name="OrgUnitId"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    ' Hands both identifiers to the base unchanged. This class does not check them, so empty or
    ' Nothing values reach the base exactly as given.
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Constructor used for loading a child object from persistence
  ''' </summary>
  ''' <param name="Name"></param>
  ''' <param name="ParentObject"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
    ' Used when the list belongs to another business object; the name and parent go straight to
    ' the base. If the base keeps that name, InitializeClass leaves it in place, because it writes
    ' its default only when Name is empty.
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Keeps the (SerializationInfo, StreamingContext) signature that .NET serialization looks up by
  ''' reflection when it rebuilds an object with custom serialization. Every value is read by the
  ''' base, so this class adds nothing to the serialized state.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>Sets the info for this class once only for all instances</summary>
  Protected Overrides Sub InitializeClass()
    ' Only an empty Name falls back to the class name. A list created with the name "SubProducts"
    ' keeps it, while one created without a name becomes "ProductChooserViewList".
    If Me.Name.Length = 0 Then
      Me.Name = "ProductChooserViewList"
    End If
    CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
    ' The interface is stored before the next line because that line resolves the concrete list
    ' type from it, and the item pair repeats the same two steps. Resolving through
    ' App.GetAPITypeForInterface ties this class only to the interfaces, and the concrete types
    ' are looked up at run time.
    _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductChooserViewList)
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    ' PropertyDescriptors resolves this same item interface on its own, so a change of item
    ' interface here must be repeated there.
    _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductChooserView)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  ''' <summary>Read-only property.</summary>
  ''' <returns>A reference to the object at the given index.</returns>
  ''' <remarks>
  ''' Use <b>Item</b> to access the elements of the collection.
  ''' </remarks>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1043:UseIntegralOrStringArgumentForIndexers")> _
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductChooserView Implements CALNENIX.API.ProductInfo.IProductChooserViewList.Item
    Get
      ' Returns Nothing instead of throwing when the index lies outside 0 to Count - 1. With three
      ' items, indexes 0, 1 and 2 return items, and -1 or 3 return Nothing, so callers have to
      ' test the result. And does not short-circuit, so both comparisons always run, which only
      ' costs two integer tests.
      If nIndex >= 0 And nIndex < Items.Count Then
        ' DirectCast needs the stored object to really implement IProductChooserView. An entry of
        ' any other type raises InvalidCastException rather than producing Nothing.
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductChooserView)
      End If
      Return Nothing
    End Get
  End Property

#Region "Filling"

  ''' <summary>
  ''' Fill the Product Chooser View List with values matching PRODUCT_CHOOSER_VW.PRODUCT_ID
  ''' </summary>
  ''' <param name="ProductId">The value to filter against PRODUCT_CHOOSER_VW.PRODUCT_ID</param>
  ''' <remarks></remarks>
  Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements CALNENIX.API.ProductInfo.IProductChooserViewList.Fill
    ' Clears earlier criteria first so a second call does not mix with the first. Without the
    ' reset, Fill(1) followed by Fill(2) could leave both ProductId criteria on the same Filter.
    Filter.Reset()
    ' The key is the schema property Name "ProductId" defined in InitializeSchema, not the column
    ' PRODUCT_ID, so renaming that property needs the same change here. The value travels as text:
    ' CStr(12345) gives "12345".
    Filter.Add("ProductId", CStr(ProductId))
    ' The parameterless base Fill runs with the filter just set. This overload is Overridable, so
    ' a subclass can build a different filter and still end in the same base call.
    Fill()
  End Sub

#End Region
#Region "List Management"
  ''' <summary>
  ''' Add a reference to a Product Chooser View object to the list.
  ''' </summary>
  ''' <param name="Item">The object to add to the list.</param>
  ''' <returns>The index of the newly added object</returns>
  ''' <remarks>Used for adding business objects to a list.</remarks>
  Public Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductChooserView) As Integer Implements CALNENIX.API.ProductInfo.IProductChooserViewList.Add
    ' Count is read after the base add, so the returned value is the last position at that moment.
    ' Adding to a list of 4 gives a Count of 5, and the method returns 4.
    MyBase.Add(Item)
    Return Count - 1
  End Function

  ''' <summary>
  ''' Add a new Product Chooser View object to the list.
  ''' </summary>
  ''' <returns>A reference to the newles object in the collection.</returns>
  ''' <remarks>Used when adding a new object through data-binding.</remarks>
  Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductChooserView Implements CALNENIX.API.ProductInfo.IProductChooserViewList.AddNew
    ' Shadows the base AddNew rather than overriding it. Code that holds this object through a
    ' base-class reference still calls the base version, and only calls made through this class or
    ' its interface get the typed result.
    Return MyBase.AddNew()
  End Function

  ''' <summary>
  ''' Create and return a reference to a new ProductChooserView object based on the item schema
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Denotes that the object is new</remarks>
  Public Shadows Function CreateNew() As CALNENIX.API.ProductInfo.IProductChooserView Implements CALNENIX.API.ProductInfo.IProductChooserViewList.CreateNew
    ' BaseCreateNew builds the object from the item schema. Unlike AddNew, this method itself
    ' never calls Add, so a caller who wants the object in the collection must add it explicitly.
    Dim bo As IBusinessObject = MyBase.BaseCreateNew()
    ' The flag is set before the object is returned, so no caller ever receives the object without
    ' the new-object mark.
    bo.IsNewObjectFlag = True
    Return DirectCast(bo, CALNENIX.API.ProductInfo.IProductChooserView)
  End Function

  ''' <summary>
  ''' Remove a reference to a ProductChooserView object from the list.
  ''' </summary>
  ''' <param name="Item">The object to remove from the list.</param>
  ''' <remarks>Used for removing ProductChooserView objects from a list.</remarks>
  Public Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductChooserView) Implements CALNENIX.API.ProductInfo.IProductChooserViewList.Remove
    ' Removal is delegated by reference. This wrapper does not check membership, so the outcome
    ' for an absent or Nothing item is whatever the base does.
    MyBase.Remove(Item)
  End Sub

  ''' <summary>
  ''' Add new list specific properties.  
  ''' </summary>
  ''' <remarks>This method is overridden by generated classes and is called by the schema property.</remarks>
  ''' <exclude />
  Protected Overrides Sub InitializeSchema()

    ' The schema takes its name from the list interface's full name and points at the
    ' PRODUCT_CHOOSER_VW view. Reading _ListInterface.FullName means InitializeClass must already
    ' have set the field, or a NullReferenceException follows.
    Dim _Schema As ISchema = New Schema With {.Name = _ListInterface.FullName, .ItemCaption = "Order Product View", .TableName = "PRODUCT_CHOOSER_VW", .DatabaseObjectType = DatabaseObjectTypeEnum.View}

    ' ProductId is the only property in this schema with KeyPosition 1 and Unique set, so it alone
    ' identifies an item. Fill filters on it, and the Components, Relations and QuickPicks
    ' relationships join through it. Its MaxValue has twelve digits, 999999999999, which is beyond
    ' the Integer range, so a Long property info is required.
    Dim productIdInfo As New LongValuePropertyInfo
    With productIdInfo
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product ID"
      .Description = "This value property displays the product ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      ' Read-only on update is set on just five properties: ProductId, ParentProduct, ProductCode,
      ' Subsystem and ProductTypeCode.
      .IsReadOnly.OnUpdate = True
      .Unique = True
      .KeyPosition = 1
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "NUMERIC_ID"
    End With
    _Schema.Add(productIdInfo)

    ' OrganizationId and OrganizationUnitId share the TypeRef "ORG", an eight-character limit and
    ' upper-casing, and both are required. Together with Appeal they form the three-pair key of
    ' the AppealInfo relationship. Their column names, ORG_ID and ORG_UNIT_ID, are the values
    ' passed to the Appeal, Campaign and Fund code parameters.
    Dim organizationIdInfo As New StringValuePropertyInfo
    With organizationIdInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "ORG"
    End With
    _Schema.Add(organizationIdInfo)

    Dim organizationUnitIdInfo As New StringValuePropertyInfo
    With organizationUnitIdInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "ORG"
    End With
    _Schema.Add(organizationUnitIdInfo)

    ' ParentProduct and ProductCode are set up the same way: TypeRef "PRODUCT_CODE", a
    ' 24-character limit, upper-casing, required, and read-only on update. The transient
    ' IsParentProduct entry describes itself by comparing these two fields.
    Dim parentProductInfo As New StringValuePropertyInfo
    With parentProductInfo
      .Name = "ParentProduct"
      .ColumnName = "PARENT_PRODUCT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Parent Product"
      .Description = "This value property displays the parent product."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "PRODUCT_CODE"
    End With
    _Schema.Add(parentProductInfo)

    Dim productCodeInfo As New StringValuePropertyInfo
    With productCodeInfo
      .Name = "ProductCode"
      .ColumnName = "PRODUCT_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Code"
      .Description = "This value property displays the product code."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "PRODUCT_CODE"
    End With
    _Schema.Add(productCodeInfo)

    ' The caption "Invoice Description" is display text only. The property is still named
    ' ShortName and read from SHORT_NAME, with a 500-character limit.
    Dim shortNameInfo As New StringValuePropertyInfo
    With shortNameInfo
      .Name = "ShortName"
      .ColumnName = "SHORT_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Invoice Description"
      .Description = "This value property displays the product's short name."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 500
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
    End With
    _Schema.Add(shortNameInfo)

    ' Allows twice ShortName's length, 1000 characters. It loads at Normal rather than High
    ' priority, even though it is also required.
    Dim longNameInfo As New StringValuePropertyInfo
    With longNameInfo
      .Name = "LongName"
      .ColumnName = "LONG_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Name"
      .Description = "This value property displays the product's long name."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .MaxLength = 1000
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "PRODUCT_LONG_DESCRIPTION"
    End With
    _Schema.Add(longNameInfo)

    ' Boolean flags in this schema use the TypeRef "YES_NO", and most give an explicit default of
    ' False. AvailableToOrdersFlag is the only one that defaults to True. IsDonationFlag,
    ' ExcludeFromDiscountFlag, OnePriceOnlyFlag and the transient Is*Product flags set no default
    ' at all.
    Dim masterProductFlagInfo As New BooleanValuePropertyInfo
    With masterProductFlagInfo
      .Name = "MasterProductFlag"
      .ColumnName = "MASTER_PRODUCT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Master Product"
      .Description = "This value property allows for the setting of the Master Product flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(masterProductFlagInfo)

    ' MinValue and MaxValue bound the percentage to 0 through 100 inclusive. The Decimal type
    ' allows fractional values such as 12.5 inside that range.
    Dim packageDiscountPctInfo As New DecimalValuePropertyInfo
    With packageDiscountPctInfo
      .Name = "PackageDiscountPct"
      .ColumnName = "PACKAGE_DISCOUNT_PCT"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Package Discount"
      .Description = "This value property displays the package discount percentage."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MinValue = 0
      .MaxValue = 100
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "PERCENTAGE"
    End With
    _Schema.Add(packageDiscountPctInfo)

    ' App.ServerDateTime.Date is evaluated while this method runs, and .Date drops the time of
    ' day. AvailableDate uses the same expression, so both defaults hold the server date as of
    ' schema construction.
    Dim productStatusDateInfo As New DateValuePropertyInfo
    With productStatusDateInfo
      .Name = "ProductStatusDate"
      .ColumnName = "PRODUCT_STATUS_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Status Date"
      .Description = "This value property displays the product status date."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(productStatusDateInfo)

    ' Unlike the Long quantities later in this method, this one fits an Integer: six digits on
    ' each side, from -999999 to 999999. It defaults to 1, and a negative value is within range.
    Dim quantityPerUnitInfo As New IntegerValuePropertyInfo
    With quantityPerUnitInfo
      .Name = "QuantityPerUnit"
      .ColumnName = "QUANTITY_PER_UNIT"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Quantity"
      .Description = "This value property displays the quantity per unit."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .DefaultValue = 1
      .MinValue = -999999
      .MaxValue = 999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    _Schema.Add(quantityPerUnitInfo)

    Dim availableToOrdersFlagInfo As New BooleanValuePropertyInfo
    With availableToOrdersFlagInfo
      .Name = "AvailableToOrdersFlag"
      .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Available to Order"
      .Description = "This value property allows for the setting of the Available To Order flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(availableToOrdersFlagInfo)

    ' AvailableDate is required and defaults to the server date. ExpirationDate is optional and
    ' has no default, so an item can carry a start date with no end date.
    Dim availableDateInfo As New DateValuePropertyInfo
    With availableDateInfo
      .Name = "AvailableDate"
      .ColumnName = "AVAILABLE_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Available from"
      .Description = "This value property displays the date the product will become available."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(availableDateInfo)

    Dim expirationDateInfo As New DateValuePropertyInfo
    With expirationDateInfo
      .Name = "ExpirationDate"
      .ColumnName = "EXPIRATION_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Available thru"
      .Description = "This value property displays the expiration date for the producrt."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(expirationDateInfo)

    Dim renewableFlagInfo As New BooleanValuePropertyInfo
    With renewableFlagInfo
      .Name = "RenewableFlag"
      .ColumnName = "RENEWABLE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Renewable"
      .Description = "This value property allows for the setting of the Renewable flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(renewableFlagInfo)

    Dim returnableFlagInfo As New BooleanValuePropertyInfo
    With returnableFlagInfo
      .Name = "ReturnableFlag"
      .ColumnName = "RETURNABLE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Returnable"
      .Description = "This value property allows for the setting of the Returnable flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(returnableFlagInfo)

    Dim standingOrderBackissFlagInfo As New BooleanValuePropertyInfo
    With standingOrderBackissFlagInfo
      .Name = "StandingOrderBackissFlag"
      .ColumnName = "STANDING_ORDER_BACKISS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Provide Standing Orders Back Issues"
      .Description = "This value property allows for the setting of the Provide Standing Order Back Issues flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(standingOrderBackissFlagInfo)

    ' LastSoldDate and the three quantity properties after it all load at Low priority, grouping
    ' the sales figures apart from the High-priority identity and flag columns.
    Dim lastSoldDateInfo As New DateValuePropertyInfo
    With lastSoldDateInfo
      .Name = "LastSoldDate"
      .ColumnName = "LAST_SOLD_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Last Sold"
      .Description = "This value property displays the date the product was last on sale."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(lastSoldDateInfo)

    ' The range ±9999999999 has ten digits, which exceeds the Integer limit of 2147483647, so the
    ' cumulative, year-to-date and available quantities all use Long. The property name
    ' CumSoldQuantity differs from its column CUM_SOLD_QTY.
    Dim cumSoldQuantityInfo As New LongValuePropertyInfo
    With cumSoldQuantityInfo
      .Name = "CumSoldQuantity"
      .ColumnName = "CUM_SOLD_QTY"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Total Sold Quantity"
      .Description = "This value property displays the total amount sold for the product."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .MinValue = -9999999999
      .MaxValue = 9999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    _Schema.Add(cumSoldQuantityInfo)

    ' Of the three quantity properties, only this one has a default, 0. CumSoldQuantity and
    ' AvailableQuantity set none.
    Dim ytdSoldQuantityInfo As New LongValuePropertyInfo
    With ytdSoldQuantityInfo
      .Name = "YtdSoldQuantity"
      .ColumnName = "YTD_SOLD_QTY"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "YTD Sold Quantity"
      .Description = "This value property displays the amount of the product that has been sold in the past year."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .DefaultValue = 0
      .MinValue = -9999999999
      .MaxValue = 9999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    _Schema.Add(ytdSoldQuantityInfo)

    Dim availableQuantityInfo As New LongValuePropertyInfo
    With availableQuantityInfo
      .Name = "AvailableQuantity"
      .ColumnName = "AVAILABLE_QTY"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Available Quantity"
      .Description = "This value property displays the avialable quantity for the product."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .MinValue = -9999999999
      .MaxValue = 9999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    _Schema.Add(availableQuantityInfo)

    ' Uses the same TypeRef ("NUMERIC_ID") and range as ProductId, but it sets no key position,
    ' uniqueness or required rule.
    Dim descriptionTextIdInfo As New LongValuePropertyInfo
    With descriptionTextIdInfo
      .Name = "DescriptionTextId"
      .ColumnName = "DESCRIPTION_TEXT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Description Text ID"
      .Description = "This value property displays the description text."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "NUMERIC_ID"
    End With
    _Schema.Add(descriptionTextIdInfo)

    ' The three exclusive flags share their names with the Campaign, Fund and Appeal code
    ' properties defined later in this method. Each flag defaults to False.
    Dim campaignExclusiveFlagInfo As New BooleanValuePropertyInfo
    With campaignExclusiveFlagInfo
      .Name = "CampaignExclusiveFlag"
      .ColumnName = "CAMPAIGN_EXCLUSIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Campaign Exclusive"
      .Description = "This value property allows for the setting of the Campaign Exclusive flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(campaignExclusiveFlagInfo)

    Dim fundExclusiveFlagInfo As New BooleanValuePropertyInfo
    With fundExclusiveFlagInfo
      .Name = "FundExclusiveFlag"
      .ColumnName = "FUND_EXCLUSIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Fund Exclusive"
      .Description = "This value property allows for the setting of the Fund Exclusive flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(fundExclusiveFlagInfo)

    Dim appealExclusiveFlagInfo As New BooleanValuePropertyInfo
    With appealExclusiveFlagInfo
      .Name = "AppealExclusiveFlag"
      .ColumnName = "APPEAL_EXCLUSIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Appeal Exclusive"
      .Description = "This value property allows for the setting of the Appeal Exclusive flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(appealExclusiveFlagInfo)

    Dim validFlagInfo As New BooleanValuePropertyInfo
    With validFlagInfo
      .Name = "ValidFlag"
      .ColumnName = "VALID_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Valid"
      .Description = "This value property allows for the setting of the Valid flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(validFlagInfo)

    ' AddedBy, AddedOn, ChangedBy and ChangedOn map to the columns ADDOPER, ADDDATE, MODOPER and
    ' MODDATE. AddedBy is required and ChangedBy is not. Both user fields are upper-cased and
    ' limited to twenty characters, and the change pair loads at High priority while the add pair
    ' loads at Normal.
    Dim addedByInfo As New StringValuePropertyInfo
    With addedByInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      .IsRequired = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    _Schema.Add(addedByInfo)

    Dim addedOnInfo As New DateValuePropertyInfo
    With addedOnInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(addedOnInfo)

    Dim changedByInfo As New StringValuePropertyInfo
    With changedByInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    _Schema.Add(changedByInfo)

    Dim changedOnInfo As New DateValuePropertyInfo
    With changedOnInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    _Schema.Add(changedOnInfo)

    ' Carries its own TypeRef, "CONCURRENCY_ID", instead of "NUMERIC_ID", although its range of 0
    ' to 999999999999 matches ProductId's.
    Dim concurrencyIdInfo As New LongValuePropertyInfo
    With concurrencyIdInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "CONCURRENCY_ID"
    End With
    _Schema.Add(concurrencyIdInfo)

    ' CourseCode and ExamCode share the TypeRef "CODE_CODE" and are upper-cased. They are the only
    ' upper-cased strings here that set no MaxLength.
    Dim courseCodeInfo As New StringValuePropertyInfo
    With courseCodeInfo
      .Name = "CourseCode"
      .ColumnName = "COURSE_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Course Code"
      .Description = "This value property displays the exam code."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "CODE_CODE"
    End With
    _Schema.Add(courseCodeInfo)

    Dim examCodeInfo As New StringValuePropertyInfo
    With examCodeInfo
      .Name = "ExamCode"
      .ColumnName = "EXAM_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Exam Code"
      .Description = "This value property displays the exam code."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .Capitalization = CapitalizationRuleEnum.Upperize
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "CODE_CODE"
    End With
    _Schema.Add(examCodeInfo)

    ' CreateTransactionFlag is the only Boolean flag loaded at Low priority. The flags around it
    ' load at High, or at Normal in the case of StandingOrderBackissFlag.
    Dim createTransactionFlagInfo As New BooleanValuePropertyInfo
    With createTransactionFlagInfo
      .Name = "CreateTransactionFlag"
      .ColumnName = "CREATE_TRANSACTION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Create Transactions"
      .Description = "This value property allows for the setting of the Create Transaction flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(createTransactionFlagInfo)

    Dim membersOnlyFlagInfo As New BooleanValuePropertyInfo
    With membersOnlyFlagInfo
      .Name = "MembersOnlyFlag"
      .ColumnName = "MEMBERS_ONLY_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Members Only"
      .Description = "This value property allows for the setting of the Members Only flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(membersOnlyFlagInfo)

    Dim directPriceUpdateFlagInfo As New BooleanValuePropertyInfo
    With directPriceUpdateFlagInfo
      .Name = "DirectPriceUpdateFlag"
      .ColumnName = "DIRECT_PRICE_UPDATE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Allow Price Update"
      .Description = "This value property allows for the setting of the Direct Price Update flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(directPriceUpdateFlagInfo)

    Dim eligibleForCommissionFlagInfo As New BooleanValuePropertyInfo
    With eligibleForCommissionFlagInfo
      .Name = "EligibleForCommissionFlag"
      .ColumnName = "ELIGIBLE_FOR_COMMISSION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Eligible For Sales Commission"
      .Description = "This value property allows for the setting of the Eligible for Commission flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(eligibleForCommissionFlagInfo)

    ' Both segment qualifiers allow up to 8000 characters under the TypeRef "varchar". They load
    ' at Low priority, like the other long or rarely shown columns.
    Dim segmentQualifier1Info As New StringValuePropertyInfo
    With segmentQualifier1Info
      .Name = "SegmentQualifier1"
      .ColumnName = "SEGMENT_QUALIFIER1"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Qualifier1"
      .Description = "This value property displays the first segmen qualifier."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "varchar"
    End With
    _Schema.Add(segmentQualifier1Info)

    Dim segmentQualifier2Info As New StringValuePropertyInfo
    With segmentQualifier2Info
      .Name = "SegmentQualifier2"
      .ColumnName = "SEGMENT_QUALIFIER2"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Qualifier2"
      .Description = "This value property displays the second segment qualifier."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "varchar"
    End With
    _Schema.Add(segmentQualifier2Info)

    Dim segmentControlFlagInfo As New BooleanValuePropertyInfo
    With segmentControlFlagInfo
      .Name = "SegmentControlFlag"
      .ColumnName = "SEGMENT_CONTROL_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Create Segment Member Records for Customers Purchasing this Product"
      .Description = "This value property allows for the setting of the Segment Control flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(segmentControlFlagInfo)

    Dim segmentDescriptionInfo As New StringValuePropertyInfo
    With segmentDescriptionInfo
      .Name = "SegmentDescription"
      .ColumnName = "SEGMENT_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Description"
      .Description = "This value property displays the segment's description."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(segmentDescriptionInfo)

    Dim zeroPriceFlagInfo As New BooleanValuePropertyInfo
    With zeroPriceFlagInfo
      .Name = "ZeroPriceFlag"
      .ColumnName = "ZEROPRICE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Zero Price"
      .Description = "This value property allows for the setting of the Zero Price flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(zeroPriceFlagInfo)

    Dim productSubLineInfo As New StringValuePropertyInfo
    With productSubLineInfo
      .Name = "ProductSubLine"
      .ColumnName = "PRODUCT_SUB_LINE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Sub-Title"
      .Description = "This value property displays the product's sub-title."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "COMMENTS_SHORT"
    End With
    _Schema.Add(productSubLineInfo)

    Dim eligibleForAgencyCommissionFlagInfo As New BooleanValuePropertyInfo
    With eligibleForAgencyCommissionFlagInfo
      .Name = "EligibleForAgencyCommissionFlag"
      .ColumnName = "ELIGIBLE_FOR_AGENCY_COMMISSION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Eligible For Agency Commission"
      .Description = "This value property allows for the setting of the Eligible For Agency Commission flag."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(eligibleForAgencyCommissionFlagInfo)

    ' The pattern requires one or more characters, an @, a run of word characters or hyphens, a
    ' dot, and then word characters. For example, "pm", "@", "mail-host", "." and "org" satisfy
    ' it, while a value with no dot after the part following @ does not match.
    Dim productManagerEmailInfo As New StringValuePropertyInfo
    With productManagerEmailInfo
      .Name = "ProductManagerEmail"
      .ColumnName = "PRODUCT_MGR_EMAIL"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Manager Email"
      .Description = "This value property displays product manager's email."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
      .ValidationExpression = "^.+@[\w-]+\.\w+"
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "EMAIL_ADDRESS"
    End With
    _Schema.Add(productManagerEmailInfo)

    Dim hasAssignedSalesRepFlagInfo As New BooleanValuePropertyInfo
    With hasAssignedSalesRepFlagInfo
      .Name = "HasAssignedSalesRepFlag"
      .ColumnName = "HAS_ASSIGNED_SALES_REP_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Has Assigned Sales Rep"
      .Description = "This value property, when set to True, designates that a sales representative has been assigned to the selected product."
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(hasAssignedSalesRepFlagInfo)

    ' The property name IsDonationFlag differs from its column DONATION_FLAG, as ZeroPriceFlag
    ' does from ZEROPRICE_FLAG. Filter keys such as the one in Fill use the property Name, not the
    ' column.
    Dim isDonationFlagInfo As New BooleanValuePropertyInfo
    With isDonationFlagInfo
      .Name = "IsDonationFlag"
      .ColumnName = "DONATION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is a Donation"
      .Description = "This value property displays the value of Is Donation Flag"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(isDonationFlagInfo)

    ' ExcludeFromDiscountFlag, OnePriceOnlyFlag and PrimarySearchGroup are the only column-mapped
    ' entries that set no DatabaseFillPriority, so they take whatever default their property info
    ' class supplies.
    Dim excludeFromDiscountFlagInfo As New BooleanValuePropertyInfo
    With excludeFromDiscountFlagInfo
      .Name = "ExcludeFromDiscountFlag"
      .ColumnName = "EXCLUDE_FROM_DISCOUNT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Exclude from Discount"
      .Description = "Property to control whether product has to be included in discount calculations or not"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(excludeFromDiscountFlagInfo)

    Dim onePriceOnlyFlagInfo As New BooleanValuePropertyInfo
    With onePriceOnlyFlagInfo
      .Name = "OnePriceOnlyFlag"
      .ColumnName = "ONE_PRICE_ONLY_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "One Price Only"
      .Description = "If Checked allows user to set only one price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(onePriceOnlyFlagInfo)

    ' The 12-character limit is the tightest of the "varchar" strings. The segment qualifiers
    ' allow 8000.
    Dim primarySearchGroupInfo As New StringValuePropertyInfo
    With primarySearchGroupInfo
      .Name = "PrimarySearchGroup"
      .ColumnName = "PRIMARY_SEARCH_GROUP"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Primary Search Group"
      .Description = "This value property disaplsy the primary search group."
      .IsValueType = True
      .MaxLength = 12
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "varchar"
    End With
    _Schema.Add(primarySearchGroupInfo)

    ' Code properties set PropertyTypeEnum.CodeValueObject, put the lookup type in .Type and put
    ' the lookup arguments in Parameters. Subsystem passes a single fixed argument, product_flag =
    ' "Y".
    Dim subsystemInfo As New CodePropertyInfo
    With subsystemInfo
      .Name = "Subsystem"
      .ColumnName = "SUBSYSTEM"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppSubsystem)
      .Caption = "Subsystem"
      .Description = "This code property displays the Subsystem."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("product_flag", "Y", False))
    End With
    _Schema.Add(subsystemInfo)

    ' Across every code parameter in this schema, entries whose third argument is True carry a
    ' name from this schema, here the Subsystem property. Entries whose third argument is False
    ' carry fixed text, such as "PRODUCT_TYPE".
    Dim productTypeCodeInfo As New CodePropertyInfo
    With productTypeCodeInfo
      .Name = "ProductTypeCode"
      .ColumnName = "PRODUCT_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Product Type"
      .Description = "This code property displays the Product Type code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
    End With
    _Schema.Add(productTypeCodeInfo)

    ' Only PricingMethodCode, ProductStatusCode and UnitOfMeasureCode give a code default. Each
    ' passes the fixed subsystem "ORD" together with its own type literal.
    Dim pricingMethodCodeInfo As New CodePropertyInfo
    With pricingMethodCodeInfo
      .Name = "PricingMethodCode"
      .ColumnName = "PRICING_METHOD_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Pricing Method"
      .Description = "This code property displays the pricing method."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .IsRequired = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      .Parameters.Add(New CodeParameter("Type", "PRICING_METHOD", False))
      .DefaultValue = "PROD"
    End With
    _Schema.Add(pricingMethodCodeInfo)

    ' Forms a chain with the two entries before it. Subsystem feeds ProductTypeCode, and both feed
    ' ProductClassCode through the property name "Subsystem" and the column "PRODUCT_TYPE_CODE".
    ' Each entry is declared after the fields it references.
    Dim productClassCodeInfo As New CodePropertyInfo
    With productClassCodeInfo
      .Name = "ProductClassCode"
      .ColumnName = "PRODUCT_CLASS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(ProductClassCode)
      .Caption = "Product Class"
      .Description = "This code property displays the Product Class code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .IsRequired = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
      .Parameters.Add(New CodeParameter("ProductTypeCode", "PRODUCT_TYPE_CODE", True))
    End With
    _Schema.Add(productClassCodeInfo)

    Dim productStatusCodeInfo As New CodePropertyInfo
    With productStatusCodeInfo
      .Name = "ProductStatusCode"
      .ColumnName = "PRODUCT_STATUS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Product Status"
      .Description = "This code property displays the Product Status code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .IsRequired = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
      .DefaultValue = "A"
    End With
    _Schema.Add(productStatusCodeInfo)

    Dim unitOfMeasureCodeInfo As New CodePropertyInfo
    With unitOfMeasureCodeInfo
      .Name = "UnitOfMeasureCode"
      .ColumnName = "UNIT_OF_MEASURE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Unit Measure"
      .Description = "This code property displays the Unit of Measure code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .IsRequired = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      .Parameters.Add(New CodeParameter("Type", "UNIT_OF_MEASURE", False))
      .DefaultValue = "EACH"
    End With
    _Schema.Add(unitOfMeasureCodeInfo)

    ' Appeal, Campaign and Fund look up through list types rather than code types. Each is scoped
    ' by the ORG_ID and ORG_UNIT_ID columns of the same row, and none is required.
    Dim appealCodeInfo As New CodePropertyInfo
    With appealCodeInfo
      .Name = "Appeal"
      .ColumnName = "APPEAL"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppealList)
      .Caption = "Appeal"
      .Description = "This code property displays the Appeal."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("OrgId", "ORG_ID", True))
      .Parameters.Add(New CodeParameter("OrgUnitId", "ORG_UNIT_ID", True))
    End With
    _Schema.Add(appealCodeInfo)

    Dim campaignCodeInfo As New CodePropertyInfo
    With campaignCodeInfo
      .Name = "Campaign"
      .ColumnName = "CAMPAIGN"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(CampaignList)
      .Caption = "Campaign"
      .Description = "This code property displays the Campaign."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("OrgId", "ORG_ID", True))
      .Parameters.Add(New CodeParameter("OrgUnitId", "ORG_UNIT_ID", True))
    End With
    _Schema.Add(campaignCodeInfo)

    Dim fundCodeInfo As New CodePropertyInfo
    With fundCodeInfo
      .Name = "Fund"
      .ColumnName = "FUND"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(FundList)
      .Caption = "Fund"
      .Description = "This code property displays the Fund."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("OrgId", "ORG_ID", True))
      .Parameters.Add(New CodeParameter("OrgUnitId", "ORG_UNIT_ID", True))
    End With
    _Schema.Add(fundCodeInfo)

    ' Passes only a Type argument, with no subsystem, unlike the product type, class and status
    ' lookups.
    Dim packageSelectionTypeCodeInfo As New CodePropertyInfo
    With packageSelectionTypeCodeInfo
      .Name = "PackageSelectionTypeCode"
      .ColumnName = "PACKAGE_SELECTION_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Package Selection Type"
      .Description = "This code property displays the Package Selection Type code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Type", "PACKAGE_SELECTION_TYPE", False))
    End With
    _Schema.Add(packageSelectionTypeCodeInfo)

    ' Fixes the subsystem to "CUS", whereas the order-related lookups above use "ORD".
    Dim segmentRuleCodeInfo As New CodePropertyInfo
    With segmentRuleCodeInfo
      .Name = "SegmentRuleCode"
      .ColumnName = "SEGMENT_RULE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AppCode)
      .Caption = "Segment Rule"
      .Description = "This code property displays the Segment Rule code."
      .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
    End With
    _Schema.Add(segmentRuleCodeInfo)

    ' Takes no parameters at all, so its lookup depends only on the AvailableCurrencyCode type.
    Dim currencyLockCodeInfo As New CodePropertyInfo
    With currencyLockCodeInfo
      .Name = "CurrencyLockCode"
      .ColumnName = "CURRENCY_LOCK_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeValueObject
      .Type = GetType(AvailableCurrencyCode)
      .Caption = "Currency Code"
      .Description = "The Currency this product is locked into"
      .DatabaseFillPriority = DatabasePropertyLoadPriority.High
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(currencyLockCodeInfo)

    ' List properties set no ColumnName and instead join through RelationshipPair, here the item's
    ' ProductId to the child's ProductId, with propagation flag Always. Components, Relations and
    ' QuickPicks differ only in their target interface. All three are Associations with MinOccurs
    ' and MaxOccurs both 0.
    Dim componentsInfo As New ListPropertyInfo
    With componentsInfo
      .Name = "Components"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductComponents)
      .PropertyType = PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the different components."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductComponents)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Always))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(componentsInfo)

    Dim relationsInfo As New ListPropertyInfo
    With relationsInfo
      .Name = "Relations"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductRelations)
      .PropertyType = PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the customer relations."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRelations)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Always))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(relationsInfo)

    Dim quickPicksInfo As New ListPropertyInfo
    With quickPicksInfo
      .Name = "QuickPicks"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductQuickPicks)
      .PropertyType = PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the different quick picks."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductQuickPicks)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Always))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(quickPicksInfo)

    ' The only Composition and the only Public entry in the schema. It joins on three pairs
    ' (OrganizationId, OrganizationUnitId and Appeal), allows at most one match through MaxOccurs
    ' 1, and names the singular item interface as Type but the plural collection as its target.
    Dim appealInfoList As New ListPropertyInfo
    With appealInfoList
      .Name = "AppealInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
      .PropertyType = PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays information about the appeal."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
      .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.Always))
      .Relationship.RelationshipType = RelationshipTypeEnum.Composition
      .AccessModifier = AccessModifiers.Public
    End With
    _Schema.Add(appealInfoList)

    ' SubProducts and BadgeProducts are typed as this list's own interface, so an item can hold
    ' nested lists of the same kind. They have no ColumnName and are registered as object value
    ' properties rather than List relationships.
    Dim subProductsInfo As New ObjectValuePropertyInfo
    With subProductsInfo
      .Name = "SubProducts"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductChooserViewList)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sub Products"
      .Description = "This transient property displays the sub-products."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(subProductsInfo)

    Dim badgeProductsInfo As New ObjectValuePropertyInfo
    With badgeProductsInfo
      .Name = "BadgeProducts"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductChooserViewList)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Badge Products"
      .Description = "This transient property displays the badge products."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(badgeProductsInfo)

    ' The Is*Product flags set no ColumnName, default or fill priority. This method only declares
    ' their metadata, and their descriptions tie most of them to the Subsystem and ProductTypeCode
    ' values.
    Dim isCRTProductInfo As New BooleanValuePropertyInfo
    With isCRTProductInfo
      .Name = "IsCRTProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is CRT Product"
      .Description = "This transient property is true if the product is a certification product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isCRTProductInfo)

    Dim isTRNProductInfo As New BooleanValuePropertyInfo
    With isTRNProductInfo
      .Name = "IsTRNProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is TRN Product"
      .Description = "This transient property is true if the product is a transcript product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isTRNProductInfo)

    Dim isFNDProductInfo As New BooleanValuePropertyInfo
    With isFNDProductInfo
      .Name = "IsFNDProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is FND Product"
      .Description = "This transient property is true if the product is a Fund product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isFNDProductInfo)

    Dim isMTGProductInfo As New BooleanValuePropertyInfo
    With isMTGProductInfo
      .Name = "IsMTGProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is MTG Product"
      .Description = "This transient property is true if: Subsystem = MTG & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isMTGProductInfo)

    Dim isParentProductInfo As New BooleanValuePropertyInfo
    With isParentProductInfo
      .Name = "IsParentProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is Parent Meeting Product"
      .Description = "This transient property is true ii:f ParentProduct = ProductCode"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isParentProductInfo)

    Dim isXBTProductInfo As New BooleanValuePropertyInfo
    With isXBTProductInfo
      .Name = "IsXBTProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is XBT Product"
      .Description = "This transient property is true if: Subsystem = XBT & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isXBTProductInfo)

    Dim isPackageProductInfo As New BooleanValuePropertyInfo
    With isPackageProductInfo
      .Name = "IsPackageProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Package?"
      .Description = "This transient property is true if the product is a packaged product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isPackageProductInfo)

    Dim isSubscriptionProductInfo As New BooleanValuePropertyInfo
    With isSubscriptionProductInfo
      .Name = "IsSubscriptionProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is Subscription Product"
      .Description = "This transient property is true if: Subsystem = SUB & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isSubscriptionProductInfo)

    Dim isINVProductInfo As New BooleanValuePropertyInfo
    With isINVProductInfo
      .Name = "IsINVProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is INV Product"
      .Description = "This transient property is true if: Subsystem = INV & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isINVProductInfo)

    Dim isMBRProductInfo As New BooleanValuePropertyInfo
    With isMBRProductInfo
      .Name = "IsMBRProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is MBR Product"
      .Description = "This transient property is true if: Subsystem = MBR & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isMBRProductInfo)

    Dim isMISCProductInfo As New BooleanValuePropertyInfo
    With isMISCProductInfo
      .Name = "IsMISCProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is MISC Product"
      .Description = "This transient property is true if: Subsystem = MISC & ProductType <> P"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isMISCProductInfo)

    Dim isADVProductInfo As New BooleanValuePropertyInfo
    With isADVProductInfo
      .Name = "IsADVProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is ADV Product"
      .Description = "This transient property is TRUE if the product is an Advertising product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isADVProductInfo)

    Dim isDCDProductInfo As New BooleanValuePropertyInfo
    With isDCDProductInfo
      .Name = "IsDCDProduct"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is DCD Product"
      .Description = "This transient property checks whether this is a digital content delivery product."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    _Schema.Add(isDCDProductInfo)

    ' Registration is the last step, so the schema is added to Schemas only once every property is
    ' in place.
    Schemas.Add(_Schema)

  End Sub

#End Region

  ''' <summary>
  ''' Returns the property descriptors of the item type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Shared, so it runs without an instance and without InitializeClass. That is why it resolves
    ' the item type itself instead of reading _ItemType.
    Dim descriptorsMethod As System.Reflection.MethodInfo
    Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductChooserView))
    ' FlattenHierarchy together with Static lets an inherited public shared PropertyDescriptors
    ' count. Because GetMethod is given only a name, two public shared overloads with that name
    ' raise AmbiguousMatchException.
    descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    ' Without such a method, standard TypeDescriptor reflection over the item type supplies the
    ' descriptors.
    If descriptorsMethod Is Nothing Then
      Return TypeDescriptor.GetProperties(itemType)
    End If
    ' Invoke with no target and no arguments requires a parameterless shared method. DirectCast
    ' then throws InvalidCastException if that method returns anything other than a
    ' PropertyDescriptorCollection.
    Return DirectCast(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
  End Function

End Class

End Namespace

' Describes the properties of the web product list that reads CALMEDOR_WEB_PRODUCT_VW. For each
' property it creates a typed property-info object, fills in its name, column, .NET type, caption,
' limits and defaults inside a With block, and adds it to a local schema. Scalar properties tie a
' property name to a view column. Coded properties resolve through AppCode with a code-table
' parameter. List properties declare associations to other list interfaces by pairing property
' names, and a final group of prices, times and flags is declared with no column at all.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo
Partial Public Class CalmedorWebProductViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList

  ''' <summary>
  ''' InitializeSchema builds one schema for the list. It adds the scalar columns first, then the
  ''' coded values, then the related lists, then the properties that have no column. It registers
  ''' the finished schema only at the very end.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' __schema is a local object built up one property at a time. If any step below throws, the
    ' method ends before the schema reaches Me.Schemas, so a half-built schema never enters that
    ' collection.
    Dim __schema As ISchema
    __schema = New Schema
    ' The schema is named after the full name of the list interface, so renaming or moving that
    ' interface changes the schema's name.
    __schema.Name = Me._ListInterface.FullName
    ' ItemCaption is one fixed phrase for the list as a whole. It is separate from the
    ' per-property Caption values set below, which label the individual fields.
    __schema.ItemCaption = "Calmedor Web Product View"
    ' TableName holds the name of the database object that every ColumnName below refers to.
    ' Changing it points every mapped property at another object at once, so the new object would
    ' need the same columns.
    __schema.TableName = "CALMEDOR_WEB_PRODUCT_VW"

    ' The schema is marked as a View. Every column mapping below must match a column that
    ' CALMEDOR_WEB_PRODUCT_VW returns.
    __schema.DatabaseObjectType = DatabaseObjectTypeEnum.View


    ' Every property follows one pattern: create an info object, fill it in a With block, then
    ' pass it to __schema.Add. The info class matches the .NET type: LongValuePropertyInfo goes
    ' with Int64, StringValuePropertyInfo with String, BooleanValuePropertyInfo with Boolean, and
    ' so on.
    Dim oProductId As New LongValuePropertyInfo
    With oProductId
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      ' Type gives the .NET type of the value. TypeRef, set at the end of the block, is a separate
      ' text label. Neither is derived from the other, so changing one here leaves the other as
      ' written.
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Product Id"
      ' Caption and Description are plain text. For ProductId they are identical, as they are for
      ' many properties, and a later change to one does not update the other.
      .Description = "Product Id"
      .IsValueType = True
      ' ProductId is the only property given a KeyPosition, so it is the sole key of a row.
      ' MeetingProducts, RelatedCustomers, MeetingSessionProductTracks and Components all join on
      ' it.
      .KeyPosition = 1
      ' The range is plus or minus 999,999,999,999, which is twelve nines. That is far inside the
      ' Int64 range, so the limit comes from the schema and not from the type.
      .MinValue = -999999999999
      ' At the bounds, 999,999,999,999 and -999,999,999,999 are both inside the range.
      ' 1,000,000,000,000 is the first value above MaxValue, even though an Int64 could hold it.
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      ' NUMERIC_ID is used only on ProductId. MeetingBadgeConfigMasterId, the other Int64 property
      ' near the end, carries the label numeric and no range.
      .TypeRef = "NUMERIC_ID"
    End With
    ' The relationships near the end refer to this property by the string "ProductId". Renaming
    ' Name here without updating those RelationshipPair entries would leave four pairs naming a
    ' property the schema no longer holds.
    __schema.Add(oProductId)

    Dim oSubsystem As New StringValuePropertyInfo
    With oSubsystem
      ' Name is the string the rest of the schema uses to refer to a property, as the
      ' RelationshipPair entries do. ColumnName is the view column it maps to, and the two need
      ' not look alike, as MeetingEndDate and END_DATE show.
      .Name = "Subsystem"
      .ColumnName = "SUBSYSTEM"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Subsystem"
      .Description = "Subsystem"
      .IsValueType = True
      ' Subsystem is required, limited to 4 characters and uppercased.
      .IsRequired = True
      ' A value such as "ABCDE" is five characters and exceeds the limit of 4. "abcd" fits within
      ' the limit and falls under the uppercase rule, giving "ABCD".
      .MaxLength = 4
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUBSYSTEM_CODE"
    End With
    __schema.Add(oSubsystem)

    Dim oShortName As New StringValuePropertyInfo
    With oShortName
      .Name = "ShortName"
      .ColumnName = "SHORT_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Short Name"
      .Description = "Short Name"
      .IsValueType = True
      ' ShortName and LongName are both required but have different limits and labels. ShortName
      ' allows 50 characters under MEDIUM_DESCRIPTION, and LongName allows 1000 under
      ' PRODUCT_LONG_DESCRIPTION, twenty times as many.
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    __schema.Add(oShortName)

    Dim oLongName As New StringValuePropertyInfo
    With oLongName
      .Name = "LongName"
      .ColumnName = "LONG_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Long Name"
      .Description = "Long Name"
      .IsValueType = True
      .IsRequired = True
      ' A 1000-character long name fits exactly, and 1001 characters is over the limit. ShortName
      ' and LongName are independent columns, and nothing here requires the long name to contain
      ' or extend the short one.
      .MaxLength = 1000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "PRODUCT_LONG_DESCRIPTION"
    End With
    __schema.Add(oLongName)

    Dim oMasterProductFlag As New BooleanValuePropertyInfo
    With oMasterProductFlag
      .Name = "MasterProductFlag"
      .ColumnName = "MASTER_PRODUCT_FLAG"
      ' The flags mapped to view columns mostly pair System.Boolean with the YES_NO label. The
      ' Boolean type decides the .NET value, while YES_NO is only the text label carried alongside
      ' it.
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Master Product Flag"
      .Description = "Master Product Flag"
      .IsValueType = True
      ' MasterProductFlag defaults to True.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oMasterProductFlag)

    Dim oAvailableToOrdersFlag As New BooleanValuePropertyInfo
    With oAvailableToOrdersFlag
      .Name = "AvailableToOrdersFlag"
      .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Available To Orders Flag"
      .Description = "Available To Orders Flag"
      .IsValueType = True
      ' AvailableToOrdersFlag also defaults to True.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAvailableToOrdersFlag)

    ' AvailableDate and ExpirationDate are optional dates with no default. Nothing here compares
    ' them, so an expiration date earlier than the available date is not rejected by the schema.
    Dim oAvailableDate As New DateValuePropertyInfo
    With oAvailableDate
      .Name = "AvailableDate"
      .ColumnName = "AVAILABLE_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Available Date"
      .Description = "Available Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' The date columns use the lowercase label datetime, while identifiers and flags use
      ' uppercase labels such as YES_NO. Each label is a plain string set exactly as written.
      .TypeRef = "datetime"
    End With
    __schema.Add(oAvailableDate)

    Dim oExpirationDate As New DateValuePropertyInfo
    With oExpirationDate
      .Name = "ExpirationDate"
      .ColumnName = "EXPIRATION_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Expiration Date"
      .Description = "Expiration Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oExpirationDate)

    Dim oMembersOnlyFlag As New BooleanValuePropertyInfo
    With oMembersOnlyFlag
      .Name = "MembersOnlyFlag"
      .ColumnName = "MEMBERS_ONLY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Members Only Flag"
      .Description = "Members Only Flag"
      .IsValueType = True
      ' MembersOnlyFlag defaults to False, while the ordering and cart flags around it default to
      ' True.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oMembersOnlyFlag)

    Dim oAddToCartFlag As New BooleanValuePropertyInfo
    With oAddToCartFlag
      .Name = "AddToCartFlag"
      .ColumnName = "ADD_TO_CART_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Add To Cart Flag"
      .Description = "Add To Cart Flag"
      .IsValueType = True
      ' AddToCartFlag defaults to True.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAddToCartFlag)

    Dim oEcommerceFlag As New BooleanValuePropertyInfo
    With oEcommerceFlag
      .Name = "EcommerceFlag"
      .ColumnName = "ECOMMERCE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Ecommerce Flag"
      .Description = "Ecommerce Flag"
      .IsValueType = True
      ' EcommerceFlag defaults to True.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oEcommerceFlag)

    Dim oEcommerceBeginDate As New DateValuePropertyInfo
    With oEcommerceBeginDate
      .Name = "EcommerceBeginDate"
      .ColumnName = "ECOMMERCE_BEGIN_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Ecommerce Begin Date"
      .Description = "Ecommerce Begin Date"
      .IsValueType = True
      ' EcommerceBeginDate is required, while EcommerceEndDate on the next property is not. A
      ' product can have a start date for e-commerce without any end date.
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oEcommerceBeginDate)

    Dim oEcommerceEndDate As New DateValuePropertyInfo
    With oEcommerceEndDate
      .Name = "EcommerceEndDate"
      .ColumnName = "ECOMMERCE_END_DATE"
      ' With no IsRequired set, the e-commerce end date may be left empty.
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Ecommerce End Date"
      .Description = "Ecommerce End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oEcommerceEndDate)

    Dim oSmallImageFileName As New StringValuePropertyInfo
    With oSmallImageFileName
      .Name = "SmallImageFileName"
      .ColumnName = "SMALL_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Small Image File Name"
      .Description = "Small Image File Name"
      .IsValueType = True
      ' Small and large image file names are limited to 40 characters. The Alt1 and Alt2 image
      ' names below share the FILE_NAME type but set no MaxLength.
      .MaxLength = 40
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oSmallImageFileName)

    Dim oLargeImageFileName As New StringValuePropertyInfo
    With oLargeImageFileName
      .Name = "LargeImageFileName"
      .ColumnName = "LARGE_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Large Image File Name"
      .Description = "Large Image File Name"
      .IsValueType = True
      ' The 40-character limit matches SmallImageFileName. A 41-character large image name exceeds
      ' it, just as it would for the small one.
      .MaxLength = 40
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oLargeImageFileName)

    Dim oSpecialPromoFlag As New BooleanValuePropertyInfo
    With oSpecialPromoFlag
      ' SpecialPromoFlag and SpecialFeatureFlag both default to False. Each has its own Sort value
      ' and its own Begin and End dates further down, and the schema links these to each other
      ' only through their names.
      .Name = "SpecialPromoFlag"
      .ColumnName = "SPECIAL_PROMO_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Promo Flag"
      .Description = "Special Promo Flag"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oSpecialPromoFlag)

    Dim oSpecialFeatureFlag As New BooleanValuePropertyInfo
    With oSpecialFeatureFlag
      .Name = "SpecialFeatureFlag"
      .ColumnName = "SPECIAL_FEATURE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Feature Flag"
      .Description = "Special Feature Flag"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oSpecialFeatureFlag)

    Dim oSpecialFeatureSort As New IntegerValuePropertyInfo
    With oSpecialFeatureSort
      .Name = "SpecialFeatureSort"
      .ColumnName = "SPECIAL_FEATURE_SORT"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Feature Sort"
      .Description = "Special Feature Sort"
      .IsValueType = True
      ' The sort value defaults to 0 and is limited to the range -999 to 999 inclusive. Negative
      ' values are allowed.
      .DefaultValue = 0
      ' At the bounds, 999 and -999 are both accepted, while 1000 is the first value above the
      ' range and -1000 the first below it.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SORT_ORDER"
    End With
    __schema.Add(oSpecialFeatureSort)

    Dim oGraphicOnlyFlag As New BooleanValuePropertyInfo
    With oGraphicOnlyFlag
      ' GraphicOnlyFlag sits between the feature sort and the promo sort but is a separate column
      ' with its own False default. No rule here connects it to the promo or feature fields.
      .Name = "GraphicOnlyFlag"
      .ColumnName = "GRAPHIC_ONLY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Graphic Only Flag"
      .Description = "Graphic Only Flag"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oGraphicOnlyFlag)

    Dim oSpecialPromoSort As New IntegerValuePropertyInfo
    With oSpecialPromoSort
      .Name = "SpecialPromoSort"
      .ColumnName = "SPECIAL_PROMO_SORT"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Promo Sort"
      .Description = "Special Promo Sort"
      .IsValueType = True
      ' SpecialPromoSort uses the same SORT_ORDER rules as SpecialFeatureSort: it defaults to 0
      ' and is limited to the range -999 to 999.
      .DefaultValue = 0
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SORT_ORDER"
    End With
    __schema.Add(oSpecialPromoSort)

    Dim oSpecialPromoBeginDate As New DateValuePropertyInfo
    With oSpecialPromoBeginDate
      ' The promo and feature begin and end dates are optional DateTime columns with no defaults.
      ' Nothing here compares a begin date with its end date, so an end before its begin is not
      ' rejected by the schema.
      .Name = "SpecialPromoBeginDate"
      .ColumnName = "SPECIAL_PROMO_BEGIN_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Promo Begin Date"
      .Description = "Special Promo Begin Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oSpecialPromoBeginDate)

    Dim oSpecialPromoEndDate As New DateValuePropertyInfo
    With oSpecialPromoEndDate
      .Name = "SpecialPromoEndDate"
      .ColumnName = "SPECIAL_PROMO_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Promo End Date"
      .Description = "Special Promo End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oSpecialPromoEndDate)

    Dim oSpecialFeatureBeginDate As New DateValuePropertyInfo
    With oSpecialFeatureBeginDate
      .Name = "SpecialFeatureBeginDate"
      .ColumnName = "SPECIAL_FEATURE_BEGIN_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Feature Begin Date"
      .Description = "Special Feature Begin Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oSpecialFeatureBeginDate)

    Dim oSpecialFeatureEndDate As New DateValuePropertyInfo
    With oSpecialFeatureEndDate
      .Name = "SpecialFeatureEndDate"
      .ColumnName = "SPECIAL_FEATURE_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Special Feature End Date"
      .Description = "Special Feature End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oSpecialFeatureEndDate)

    Dim oRequireLoginForPurchaseFlag As New BooleanValuePropertyInfo
    With oRequireLoginForPurchaseFlag
      ' RequireLoginForPurchaseFlag and AllowBillmeFlag both default to False.
      ' AvailableToOrdersFlag and AddToCartFlag, by contrast, default to True.
      .Name = "RequireLoginForPurchaseFlag"
      .ColumnName = "REQUIRE_LOGIN_FOR_PURCHASE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Require Login For Purchase Flag"
      .Description = "Require Login For Purchase Flag"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oRequireLoginForPurchaseFlag)

    Dim oAllowBillmeFlag As New BooleanValuePropertyInfo
    With oAllowBillmeFlag
      .Name = "AllowBillmeFlag"
      .ColumnName = "ALLOW_BILLME_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Allow Billme Flag"
      .Description = "Allow Billme Flag"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAllowBillmeFlag)

    Dim oProductStatusDate As New DateValuePropertyInfo
    With oProductStatusDate
      .Name = "ProductStatusDate"
      .ColumnName = "PRODUCT_STATUS_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Product Status Date"
      .Description = "Product Status Date"
      .IsValueType = True
      ' ProductStatusDate is required, unlike most of the other dates in this view.
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oProductStatusDate)

    Dim oOrganizationId As New StringValuePropertyInfo
    With oOrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Organization Id"
      .Description = "Organization Id"
      .IsValueType = True
      .IsRequired = True
      ' The organization ID is required, limited to 8 characters and uppercased.
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    __schema.Add(oOrganizationId)

    Dim oOrganizationUnitId As New StringValuePropertyInfo
    With oOrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Organization Unit Id"
      .Description = "Organization Unit Id"
      .IsValueType = True
      .IsRequired = True
      ' The organization unit ID follows the same rules as OrganizationId: it is required, limited
      ' to 8 characters, uppercased and uses the ORG type.
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    ' OrganizationId and OrganizationUnitId carry the same ORG label, but the schema declares no
    ' relationship between them. Each is a separate required column, and a unit ID is not checked
    ' against its organization here.
    __schema.Add(oOrganizationUnitId)

    Dim oParentProduct As New StringValuePropertyInfo
    With oParentProduct
      .Name = "ParentProduct"
      .ColumnName = "PARENT_PRODUCT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Parent Product"
      .Description = "Parent Product"
      .IsValueType = True
      .IsRequired = True
      ' ParentProduct is required and shares the PRODUCT_CODE type and 24-character limit with
      ' ProductCode. SubProducts relies on these two values being comparable.
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "PRODUCT_CODE"
    End With
    __schema.Add(oParentProduct)

    Dim oProductCode As New StringValuePropertyInfo
    With oProductCode
      .Name = "ProductCode"
      .ColumnName = "PRODUCT_CODE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Product Code"
      .Description = "Product Code"
      .IsValueType = True
      .IsRequired = True
      ' ProductCode is required and limited to 24 characters. It is the parent side of the
      ' SubProducts relationship.
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "PRODUCT_CODE"
    End With
    ' ProductCode is added after ParentProduct. Both are in the schema before SubProducts names
    ' them in its RelationshipPair near the end.
    __schema.Add(oProductCode)

    Dim oWebLongDescription As New StringValuePropertyInfo
    With oWebLongDescription
      .Name = "WebLongDescription"
      .ColumnName = "WEB_LONG_DESCRIPTION"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Web Long Description"
      .Description = "Web Long Description"
      .IsValueType = True
      ' This description field is capped at 8000 characters, as are the short description and
      ' language text fields that follow.
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oWebLongDescription)

    Dim oWebShortDescription As New StringValuePropertyInfo
    With oWebShortDescription
      .Name = "WebShortDescription"
      .ColumnName = "WEB_SHORT_DESCRIPTION"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Web Short Description"
      .Description = "Web Short Description"
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oWebShortDescription)

    Dim oLanguageLong As New StringValuePropertyInfo
    With oLanguageLong
      ' LanguageLong and LanguageShort carry the same 8000-character limit as the web
      ' descriptions. The SEO and alt-text fields near the end reuse that same 8000 figure.
      .Name = "LanguageLong"
      .ColumnName = "LANGUAGE_LONG"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Language Long"
      .Description = "Language Long"
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oLanguageLong)

    Dim oLanguageShort As New StringValuePropertyInfo
    With oLanguageShort
      .Name = "LanguageShort"
      .ColumnName = "LANGUAGE_SHORT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Language Short"
      .Description = "Language Short"
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oLanguageShort)

    Dim oRenewableFlag As New BooleanValuePropertyInfo
    With oRenewableFlag
      ' RenewableFlag is one of the flags that set no DefaultValue, so a new item relies on the
      ' info object's own default for it. MasterProductFlag, by contrast, sets True explicitly.
      .Name = "RenewableFlag"
      .ColumnName = "RENEWABLE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Renewable Flag"
      .Description = "Indicates product can be renewed"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oRenewableFlag)

    Dim oAllowBackOrdersFlag As New BooleanValuePropertyInfo
    With oAllowBackOrdersFlag
      .Name = "AllowBackOrdersFlag"
      ' The property name is AllowBackOrdersFlag while the column is ALLOW_BACKORDERS_FLAG. The
      ' ColumnName string, not the property name, is what must match the view.
      .ColumnName = "ALLOW_BACKORDERS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Allow Backorders"
      ' Description is set explicitly to an empty string here and on many later properties, rather
      ' than being left unset.
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAllowBackOrdersFlag)

    Dim oMeetingEndDate As New DateValuePropertyInfo
    With oMeetingEndDate
      .Name = "MeetingEndDate"
      ' MeetingEndDate maps to the plain END_DATE column, not to a column with a meeting prefix.
      .ColumnName = "END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting End Date"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oMeetingEndDate)

    Dim oEnforceMtgInventoryFlag As New BooleanValuePropertyInfo
    With oEnforceMtgInventoryFlag
      .Name = "EnforceMtgInventoryFlag"
      ' The property name says Mtg but the column, ENFORCE_INVENTORY_FLAG, has no meeting prefix.
      ' The mapping follows ColumnName.
      .ColumnName = "ENFORCE_INVENTORY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Enforce Meeting Inventory"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oEnforceMtgInventoryFlag)

    Dim oFacilityMasterCustomerId As New StringValuePropertyInfo
    With oFacilityMasterCustomerId
      .Name = "FacilityMasterCustomerId"
      .ColumnName = "FACILITY_MAST_CUST"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      ' From here on, several facility and meeting properties use the property name itself,
      ' without spaces, as their Caption instead of a spaced phrase.
      .Caption = "FacilityMasterCustomerId"
      .Description = ""
      .IsValueType = True
      ' The length limit is not fixed here. It is read from the runtime parameter CustomerIDLength
      ' each time the schema is built and converted with CInt. So the limit follows the
      ' installation's configured customer ID length rather than a constant.
      .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CapitalizationRuleEnum.Uppercase
      ' The padding settings call for '0' on the left with an empty prefix, so nothing is placed
      ' in front of the zeros. The value is also uppercased, like the other customer and
      ' organization identifiers here.
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    __schema.Add(oFacilityMasterCustomerId)

    Dim oFacilitySubCustomerId As New IntegerValuePropertyInfo
    With oFacilitySubCustomerId
      .Name = "FacilitySubCustomerId"
      ' FACILITY_SUB_CUST is a separate Int32 column, not part of the padded master ID string. The
      ' schema declares no relationship between the master and sub customer columns.
      .ColumnName = "FACILITY_SUB_CUST"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "FacilitySubCustomerId"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' The sub customer ID sets no MinValue or MaxValue. Any Int32, including zero or a negative
      ' number, passes the schema.
      .TypeRef = "SUB_SEQUENCE"
    End With
    __schema.Add(oFacilitySubCustomerId)

    Dim oFacilityName As New StringValuePropertyInfo
    With oFacilityName
      .Name = "FacilityName"
      ' This column name is written in mixed case, unlike the uppercase names elsewhere. It must
      ' match the view's column exactly as written.
      .ColumnName = "FacilityName"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "FacilityName"
      .Description = ""
      .IsValueType = True
      ' FacilityName is the only field marked RequiredForBusinessOperation for database fill
      ' priority. It has no MaxLength, so no length limit is applied here.
      .DatabaseFillPriority = DatabasePropertyLoadPriority.RequiredForBusinessOperation
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oFacilityName)

    Dim oInventoryFlag As New BooleanValuePropertyInfo
    With oInventoryFlag
      .Name = "InventoryFlag"
      ' The property is InventoryFlag but the column is INVENTORIED_FLAG. It sets no default,
      ' unlike InventoryWebDisplayOutOfStockFlag further down, which defaults to False.
      .ColumnName = "INVENTORIED_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "InventoryFlag"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oInventoryFlag)

    Dim oMeetingLastRegistrationDate As New DateValuePropertyInfo
    With oMeetingLastRegistrationDate
      .Name = "MeetingLastRegistrationDate"
      ' The last registration date is optional. Nothing here compares it with MeetingStartDate or
      ' MeetingEndDate, so a date after the meeting's end passes the schema.
      .ColumnName = "LAST_REGISTRATION_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingLastRegistrationDate"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oMeetingLastRegistrationDate)

    Dim oMeetingLength As New IntegerValuePropertyInfo
    With oMeetingLength
      .Name = "MeetingLength"
      .ColumnName = "MTG_LENGTH"
      ' With no range set, MeetingLength accepts any Int32 from -2,147,483,648 to 2,147,483,647.
      ' The unit of the length is not stated anywhere in this mapping.
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingLength"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' MeetingLength is a plain int with no range set.
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingLength)

    Dim oNextInvReceiptDate As New DateValuePropertyInfo
    With oNextInvReceiptDate
      .Name = "NextInvReceiptDate"
      ' The next inventory receipt date is an optional date with no default. It is one of several
      ' inventory fields whose property names abbreviate or reword their columns.
      .ColumnName = "NEXT_INVENTORY_RECEIPT_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "NextInvReceiptDate"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oNextInvReceiptDate)

    ' SESSION_TRACK_CODE is a string with no length limit. The track list itself is loaded through
    ' MeetingSessionProductTracks by ProductId.
    Dim oMeetingSessionTrackCode As New StringValuePropertyInfo
    With oMeetingSessionTrackCode
      .Name = "MeetingSessionTrackCode"
      .ColumnName = "SESSION_TRACK_CODE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingSessionTrackCode"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oMeetingSessionTrackCode)

    Dim oMeetingStartDate As New DateValuePropertyInfo
    With oMeetingStartDate
      .Name = "MeetingStartDate"
      ' MeetingStartDate maps to the plain START_DATE column. The StartDate property further down
      ' is unrelated to any column.
      .ColumnName = "START_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingStartDate"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oMeetingStartDate)

    Dim oTotalAvailableInventory As New IntegerValuePropertyInfo
    With oTotalAvailableInventory
      .Name = "TotalAvailableInventory"
      ' TotalAvailableInventory is another mixed-case column name that must match the view as
      ' written. It has no range, so a negative or zero value is not rejected by the schema.
      .ColumnName = "TotalAvailableInventory"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "TotalAvailableInventory"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oTotalAvailableInventory)

    Dim oInvUnitWeight As New DecimalValuePropertyInfo
    With oInvUnitWeight
      .Name = "InvUnitWeight"
      .ColumnName = "UNIT_WEIGHT"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "InvUnitWeight"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' Unit weight is a decimal with no range or scale set here.
      .TypeRef = "decimal"
    End With
    __schema.Add(oInvUnitWeight)

    Dim oMeetingWaitListCapacity As New IntegerValuePropertyInfo
    With oMeetingWaitListCapacity
      .Name = "MeetingWaitListCapacity"
      ' Wait list capacity and wait list registrations are separate columns. Nothing here relates
      ' them to each other.
      .ColumnName = "WAIT_LIST_CAPACITY"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingWaitListCapacity"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingWaitListCapacity)

    Dim oMeetingWaitListRegistrations As New IntegerValuePropertyInfo
    With oMeetingWaitListRegistrations
      .Name = "MeetingWaitListRegistrations"
      .ColumnName = "WAIT_LIST_REGISTRATIONS"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingWaitListRegistrations"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingWaitListRegistrations)

    Dim oMeetingCapacity As New IntegerValuePropertyInfo
    With oMeetingCapacity
      .Name = "MeetingCapacity"
      ' Capacity and registration counts are Int32 values with no range, so the schema places no
      ' bounds on them.
      .ColumnName = "CAPACITY"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingCapacity"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingCapacity)

    Dim oMeetingRegistrations As New IntegerValuePropertyInfo
    With oMeetingRegistrations
      .Name = "MeetingRegistrations"
      ' Since no rule ties registrations to capacity, a row with 120 registrations and a capacity
      ' of 100 fits the schema. The same holds for the two wait list columns.
      .ColumnName = "REGISTRATIONS"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingRegistrations"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingRegistrations)

    Dim oCurrencyLockCode As New StringValuePropertyInfo
    With oCurrencyLockCode
      .Name = "CurrencyLockCode"
      .ColumnName = "CURRENCY_LOCK_CODE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Currency Lock Code"
      .Description = ""
      .IsValueType = True
      ' CurrencyLockCode is uppercased but has no MaxLength.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      ' CurrencyLockCode carries the CODE_CODE label but is a StringValuePropertyInfo, not a
      ' CodePropertyInfo. No code-table Type parameter is attached to it, so it is not resolved as
      ' an AppCode here. MeetingEventFormat, MeetingTimeZone and SessionRoom follow the same
      ' pattern.
      .TypeRef = "CODE_CODE"
    End With
    __schema.Add(oCurrencyLockCode)

    Dim oUserDefinedField1 As New StringValuePropertyInfo
    With oUserDefinedField1
      .Name = "UserDefinedField1"
      .ColumnName = "USER_DEFINED_FIELD_1"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "User Defined Field 1"
      ' The three user-defined fields have no MaxLength and no default. Their content depends
      ' entirely on what the view puts in them.
      .Description = "Defined for PS team so that they can change the view to fill these user defined fields with what ever values that are needed."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oUserDefinedField1)

    Dim oUserDefinedField2 As New StringValuePropertyInfo
    With oUserDefinedField2
      .Name = "UserDefinedField2"
      .ColumnName = "USER_DEFINED_FIELD_2"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "User Defined Field 2"
      .Description = "Defined for PS team so that they can change the view to fill these user defined fields with what ever values that are needed."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    ' The three user-defined fields differ only in their number, which appears in Name, ColumnName
    ' and Caption. Each is a separate varchar column with the same long description.
    __schema.Add(oUserDefinedField2)

    Dim oUserDefinedField3 As New StringValuePropertyInfo
    With oUserDefinedField3
      .Name = "UserDefinedField3"
      .ColumnName = "USER_DEFINED_FIELD_3"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "User Defined Field 3"
      .Description = "Defined for PS team so that they can change the view to fill these user defined fields with what ever values that are needed."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oUserDefinedField3)

    Dim oMaximumTickets As New IntegerValuePropertyInfo
    With oMaximumTickets
      .Name = "MaximumTickets"
      .ColumnName = "MAX_TICKETS"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Maximum Tickets"
      .Description = ""
      .IsValueType = True
      ' MaximumTickets is limited to the range 0 to 9999 inclusive. It also uses the infrequently
      ' used load priority, like the threshold, subscription and ISBN fields below.
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      .MinValue = 0
      ' At the bounds, 9999 tickets is accepted and 10000 is not. 0 is the lowest allowed value,
      ' so negative counts fall outside the range.
      .MaxValue = 9999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMaximumTickets)

    Dim oAllowRecurringGiftFlag As New BooleanValuePropertyInfo
    With oAllowRecurringGiftFlag
      .Name = "AllowRecurringGiftFlag"
      .ColumnName = "ALLOW_RECURRING_GIFT_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Allow Recurring Gift"
      .Description = ""
      .IsValueType = True
      ' AllowRecurringGiftFlag sets no DefaultValue, unlike the nearby display and purchase flags
      ' that set an explicit default.
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAllowRecurringGiftFlag)

    Dim oPackageDiscountPercent As New DecimalValuePropertyInfo
    With oPackageDiscountPercent
      .Name = "PackageDiscountPercent"
      ' The column is named with PCT. With no range or scale set, 15 and 0.15 are both accepted,
      ' and nothing here fixes whether a percent is stored whole or as a fraction.
      .ColumnName = "PACKAGE_DISCOUNT_PCT"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Package Discount Percentage"
      .Description = "Package Discount Percent"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' The package discount percent has no range, so values below 0 or above 100 are not rejected
      ' by the schema.
      .TypeRef = "decimal"
    End With
    __schema.Add(oPackageDiscountPercent)

    Dim oAverageRating As New DecimalValuePropertyInfo
    With oAverageRating
      .Name = "AverageRating"
      .ColumnName = "AVG_RATING"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Average Rating"
      .Description = "Average Rating for Product"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' AverageRating has no range set here.
      .TypeRef = "decimal"
    End With
    __schema.Add(oAverageRating)

    Dim oRatingCount As New IntegerValuePropertyInfo
    With oRatingCount
      .Name = "RatingCount"
      .ColumnName = "RATING_COUNT"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Rating Count"
      .Description = "Rating Count is used to display number of ratings available for Product"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' RatingCount has no lower bound set, so the schema does not stop a negative count.
      .TypeRef = "int"
    End With
    __schema.Add(oRatingCount)

    Dim oAlt1LargeImageFileName As New StringValuePropertyInfo
    With oAlt1LargeImageFileName
      .Name = "Alt1LargeImageFileName"
      ' The alternate image names share FILE_NAME with the main images but set no MaxLength. A
      ' 60-character alternate name is therefore not rejected here, while the same name would
      ' exceed the 40-character limit on SmallImageFileName.
      .ColumnName = "ALT1_LARGE_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alternate 1 Large Image"
      .Description = "Alternate 1 Large Image"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oAlt1LargeImageFileName)

    Dim oAlt1SmallImageFileName As New StringValuePropertyInfo
    With oAlt1SmallImageFileName
      .Name = "Alt1SmallImageFileName"
      .ColumnName = "ALT1_SMALL_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alternate 1 Small Image"
      .Description = "Alternate 1 Small Image"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oAlt1SmallImageFileName)

    Dim oAlt2LargeImageFileName As New StringValuePropertyInfo
    With oAlt2LargeImageFileName
      .Name = "Alt2LargeImageFileName"
      .ColumnName = "ALT2_LARGE_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alternate 2 Large Image"
      .Description = "Alternate 2 Large Image"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oAlt2LargeImageFileName)

    Dim oAlt2SmallImageFileName As New StringValuePropertyInfo
    With oAlt2SmallImageFileName
      .Name = "Alt2SmallImageFileName"
      .ColumnName = "ALT2_SMALL_IMAGE_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alternate 2 Small Image"
      .Description = "Alternate 2 Small Image"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "FILE_NAME"
    End With
    __schema.Add(oAlt2SmallImageFileName)

    Dim oGroupSaleEndDate As New DateValuePropertyInfo
    With oGroupSaleEndDate
      .Name = "GroupSaleEndDate"
      ' The column GROUP_SALE_END_DATE keeps the Group wording that the caption replaces. Renaming
      ' the caption does not affect the mapping.
      .ColumnName = "GROUP_SALE_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      ' GroupSaleEndDate is captioned "Umbrella Sale End Date". The caption, not the property
      ' name, is what users see.
      .Caption = "Umbrella Sale End Date"
      .Description = "Umbrella Sale End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oGroupSaleEndDate)

    Dim oDisplayGroupSalePriceFlag As New BooleanValuePropertyInfo
    With oDisplayGroupSalePriceFlag
      .Name = "DisplayGroupSalePriceFlag"
      .ColumnName = "DISPLAY_GROUP_SALE_PRICE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      ' DisplayGroupSalePriceFlag is likewise captioned with "Umbrella" wording instead of
      ' "Group".
      .Caption = "Display Umbrella Web Sale Pricing?"
      .Description = "Display Umbrella Web Sale Pricing?"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oDisplayGroupSalePriceFlag)

    ' The comparison prices use the AMOUNT type and set no range, so zero or negative values are
    ' not rejected by the schema.
    Dim oListComparisonPrice As New DecimalValuePropertyInfo
    With oListComparisonPrice
      .Name = "ListComparisonPrice"
      .ColumnName = "LIST_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "List Comparison Price"
      .Description = "List Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    __schema.Add(oListComparisonPrice)

    Dim oMemberComparisonPrice As New DecimalValuePropertyInfo
    With oMemberComparisonPrice
      .Name = "MemberComparisonPrice"
      .ColumnName = "MEMBER_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Member Comparison Price"
      .Description = "Member Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    __schema.Add(oMemberComparisonPrice)

    Dim oYourComparisonPrice As New DecimalValuePropertyInfo
    With oYourComparisonPrice
      .Name = "YourComparisonPrice"
      .ColumnName = "YOUR_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Comparison Price"
      .Description = "Your Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    __schema.Add(oYourComparisonPrice)

    Dim oYourSaleEndDate As New DateValuePropertyInfo
    With oYourSaleEndDate
      .Name = "YourSaleEndDate"
      ' The Your, Member and List sale end dates share names with the Your, Member and List
      ' comparison prices. Each is still its own optional column, and no link to its price is
      ' declared here.
      .ColumnName = "YOUR_SALE_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Sale End Date"
      .Description = "Your Sale End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oYourSaleEndDate)

    Dim oMemberSaleEndDate As New DateValuePropertyInfo
    With oMemberSaleEndDate
      .Name = "MemberSaleEndDate"
      .ColumnName = "MEMBER_SALE_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Member Sale End Date"
      .Description = "Member Sale End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oMemberSaleEndDate)

    Dim oListSaleEndDate As New DateValuePropertyInfo
    With oListSaleEndDate
      .Name = "ListSaleEndDate"
      .ColumnName = "LIST_SALE_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "List Sale End Date"
      .Description = "List Sale End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oListSaleEndDate)

    ' The minimum and maximum group comparison prices are separate columns. Nothing here enforces
    ' that the minimum is not greater than the maximum.
    Dim oMinimumGroupListComparisonPrice As New DecimalValuePropertyInfo
    With oMinimumGroupListComparisonPrice
      .Name = "MinimumGroupListComparisonPrice"
      .ColumnName = "MIN_GROUP_LIST_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Minimum Group List Comparison Price"
      .Description = "Minimum Group List Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    ' For example, a minimum of 50 and a maximum of 30 both pass on their own, because each
    ' property is checked only against its own definition here.
    __schema.Add(oMinimumGroupListComparisonPrice)

    Dim oMaximumGroupListComparisonPrice As New DecimalValuePropertyInfo
    With oMaximumGroupListComparisonPrice
      .Name = "MaximumGroupListComparisonPrice"
      .ColumnName = "MAX_GROUP_LIST_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Maximum Group List Comparison Price"
      .Description = "Maximum Group List Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    __schema.Add(oMaximumGroupListComparisonPrice)

    Dim oMinimumGroupMemberComparisonPrice As New DecimalValuePropertyInfo
    With oMinimumGroupMemberComparisonPrice
      .Name = "MinimumGroupMemberComparisonPrice"
      .ColumnName = "MIN_GROUP_MEMBER_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Minimum Group Member Comparison Price"
      .Description = "Minimum Group Member Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    ' The member minimum and maximum follow the same pattern as the list pair above. Each is a
    ' separate AMOUNT column with no range and no cross-check.
    __schema.Add(oMinimumGroupMemberComparisonPrice)

    Dim oMaximumGroupMemberComparisonPrice As New DecimalValuePropertyInfo
    With oMaximumGroupMemberComparisonPrice
      .Name = "MaximumGroupMemberComparisonPrice"
      .ColumnName = "MAX_GROUP_MEMBER_COMPARISON_PRICE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Maximum Group Member Comparison Price"
      .Description = "Maximum Group Member Comparison Price"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    __schema.Add(oMaximumGroupMemberComparisonPrice)

    Dim oPreorderAvailableDate As New DateValuePropertyInfo
    With oPreorderAvailableDate
      .Name = "PreorderAvailableDate"
      ' PreorderAvailableDate maps to PREORDER_AVAILABLE_DATE, and DCDPreorderAvailableDate near
      ' the end maps to ECD_PREORDER_AVAILABLE_DATE. They are separate columns with no link
      ' between them here.
      .ColumnName = "PREORDER_AVAILABLE_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Preorder Available Date"
      .Description = "Preorder Available Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oPreorderAvailableDate)

    Dim oMeetingLimitedSeatsThreshold As New IntegerValuePropertyInfo
    With oMeetingLimitedSeatsThreshold
      .Name = "MeetingLimitedSeatsThreshold"
      ' The meeting limited-seats threshold maps to LIMITED_SEATS_THRESHOLD.
      .ColumnName = "LIMITED_SEATS_THRESHOLD"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting Limited Seats Threshold"
      .Description = "Meeting Limited Seats Threshold"
      .IsValueType = True
      ' The limited-seats threshold has no range set here.
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oMeetingLimitedSeatsThreshold)

    Dim oInventoryLimitedQuantityThreshold As New IntegerValuePropertyInfo
    With oInventoryLimitedQuantityThreshold
      .Name = "InventoryLimitedQuantityThreshold"
      ' The inventory limited-quantity threshold maps to LIMITED_QTY_THRESHOLD.
      .ColumnName = "LIMITED_QTY_THRESHOLD"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Inventory Limited Quantity Threshold"
      .Description = "Inventory Limited Quantity Threshold"
      .IsValueType = True
      ' The limited-quantity threshold has no range set here either.
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    __schema.Add(oInventoryLimitedQuantityThreshold)

    Dim oInventoryWebDisplayOutOfStockFlag As New BooleanValuePropertyInfo
    With oInventoryWebDisplayOutOfStockFlag
      .Name = "InventoryWebDisplayOutOfStockFlag"
      ' The column WEB_DISPLAY_OUT_OF_STOCK_FLAG has no INVENTORY prefix, unlike the property
      ' name. The mapping follows ColumnName.
      .ColumnName = "WEB_DISPLAY_OUT_OF_STOCK_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Inventory Web Display Out Of Stock Flag"
      .Description = "Inventory Web Display Out Of Stock Flag"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' WebDisplayOutOfStockFlag defaults to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oInventoryWebDisplayOutOfStockFlag)

    Dim oSubscriptionPrintEditionFlag As New BooleanValuePropertyInfo
    With oSubscriptionPrintEditionFlag
      .Name = "SubscriptionPrintEditionFlag"
      ' The subscription edition flags map to PRINT_EDITION_FLAG and DIGITAL_EDITION_FLAG, without
      ' the SUBSCRIPTION prefix. Both flags can be True together, since nothing here makes them
      ' exclusive.
      .ColumnName = "PRINT_EDITION_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Print Edition"
      .Description = "Subscription Print Edition Flag"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' The print edition flag defaults to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oSubscriptionPrintEditionFlag)

    Dim oSubscriptionDigitalEditionFlag As New BooleanValuePropertyInfo
    With oSubscriptionDigitalEditionFlag
      .Name = "SubscriptionDigitalEditionFlag"
      .ColumnName = "DIGITAL_EDITION_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Digital Edition"
      .Description = "Subscription Digital Edition Flag"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' The digital edition flag defaults to False, the same as the print edition flag.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oSubscriptionDigitalEditionFlag)

    Dim oSubscriptionFrequency As New StringValuePropertyInfo
    With oSubscriptionFrequency
      .Name = "SubscriptionFrequency"
      .ColumnName = "FREQUENCY"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Frequency"
      .Description = "Frequency"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' SubscriptionFrequency maps to the plain FREQUENCY column and is limited to 30 characters.
      .MaxLength = 30
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oSubscriptionFrequency)

    Dim oInventoryIsbn As New StringValuePropertyInfo
    With oInventoryIsbn
      .Name = "InventoryIsbn"
      .ColumnName = "INV_ISBN"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "ISBN"
      .Description = "Inventory Product ISBN"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' Both ISBN fields carry the caption "ISBN" and a 20-character limit. They are told apart by
      ' column, INV_ISBN for inventory and ECD_ISBN for digital content delivery.
      .MaxLength = 20
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oInventoryIsbn)

    Dim oDigitalContentDeliveryIsbn As New StringValuePropertyInfo
    With oDigitalContentDeliveryIsbn
      .Name = "DigitalContentDeliveryIsbn"
      .ColumnName = "ECD_ISBN"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "ISBN"
      .Description = "Digital Content Delivery ISBN"
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.SynchronizedInfrequentlyUsed
      ' The digital content delivery ISBN follows the same 20-character limit as the inventory
      ' ISBN.
      .MaxLength = 20
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oDigitalContentDeliveryIsbn)

    Dim oShoppingCartTag As New StringValuePropertyInfo
    With oShoppingCartTag
      .Name = "ShoppingCartTag"
      ' ShoppingCartTag is a varchar with no MaxLength, no default and an empty Description. Its
      ' content is whatever the view's SHOPPING_CART_TAG column holds.
      .ColumnName = "SHOPPING_CART_TAG"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Shopping Cart Tag"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oShoppingCartTag)

    Dim oAllowGroupPurchase As New BooleanValuePropertyInfo
    With oAllowGroupPurchase
      .Name = "AllowGroupPurchase"
      .ColumnName = "ALLOW_GROUP_PURCHASE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Allow Group Purchase"
      .Description = "Determines whether the product is eligible for Group Purchase"
      .IsValueType = True
      ' AllowGroupPurchase defaults to True.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAllowGroupPurchase)

    Dim oMeetingEventFormat As New StringValuePropertyInfo
    With oMeetingEventFormat
      .Name = "MeetingEventFormat"
      ' The property is MeetingEventFormat but the column is EVENT_FORMAT_CODE and the caption is
      ' EventFormat. Each of the three strings can change on its own without affecting the others.
      .ColumnName = "EVENT_FORMAT_CODE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "EventFormat"
      .Description = "Identifies the Formt of the meeting Event"
      .IsValueType = True
      ' EventFormat is uppercased like the other CODE_CODE strings.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CODE_CODE"
    End With
    __schema.Add(oMeetingEventFormat)

    Dim oMeetingLocation As New StringValuePropertyInfo
    With oMeetingLocation
      .Name = "MeetingLocation"
      ' MeetingLocation maps to the plain LOCATION column and sets no length limit. FacilityName
      ' and FacilityAddress are separate columns that describe the facility.
      .ColumnName = "LOCATION"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting Location"
      .Description = "Location of the Meeting"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oMeetingLocation)

    Dim oDisplayEmergencyContact As New BooleanValuePropertyInfo
    With oDisplayEmergencyContact
      .Name = "DisplayEmergencyContact"
      .ColumnName = "DISPLAY_EMERGENCY_CONTACT_INFO_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Display Emergency Contact"
      .Description = ""
      .IsValueType = True
      ' DisplayEmergencyContact defaults to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oDisplayEmergencyContact)

    Dim oDisplaySpecialNeedsControl As New BooleanValuePropertyInfo
    With oDisplaySpecialNeedsControl
      .Name = "DisplaySpecialNeedsControl"
      .ColumnName = "DISPLAY_SPECIAL_NEEDS_CONTROL_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Display Special Needs Control"
      .Description = ""
      .IsValueType = True
      ' DisplaySpecialNeedsControl sets no default.
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oDisplaySpecialNeedsControl)

    Dim oCreateSessionDetailPage As New BooleanValuePropertyInfo
    With oCreateSessionDetailPage
      .Name = "CreateSessionDetailPage"
      ' CreateSessionDetailPage sets no DefaultValue, so a new item takes the info object's own
      ' default rather than an explicit True or False.
      .ColumnName = "CREATE_SESSION_DETAIL_PAGE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Create Session Detail Page"
      .Description = "Dtermines if session detail page as to displayed on the web or not"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oCreateSessionDetailPage)

    Dim oShippable As New BooleanValuePropertyInfo
    With oShippable
      .Name = "Shippable"
      ' The Shippable flag sets no default and is separate from EligibleForFreeShipping further
      ' down. Nothing here requires a product to be shippable before it can be marked eligible for
      ' free shipping.
      .ColumnName = "SHIPPABLE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Shippable"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oShippable)

    Dim oMeetingTimeZone As New StringValuePropertyInfo
    With oMeetingTimeZone
      .Name = "MeetingTimeZone"
      .ColumnName = "TIME_ZONE_CODE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting Time Zone"
      .Description = "Time Zone of the meeting being held"
      .IsValueType = True
      ' The meeting time zone code is uppercased like the other code strings.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CODE_CODE"
    End With
    __schema.Add(oMeetingTimeZone)

    Dim oAvailableAsDailyProduct As New BooleanValuePropertyInfo
    With oAvailableAsDailyProduct
      .Name = "AvailableAsDailyProduct"
      .ColumnName = "DAILY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Available As Daily Product"
      .Description = "When true this session will be Available As Daily Session which can be purchased seperately"
      .IsValueType = True
      ' AvailableAsDailyProduct defaults to False and maps to the DAILY_FLAG column.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CODE_CODE"
    End With
    __schema.Add(oAvailableAsDailyProduct)

    Dim oTimeZoneId As New StringValuePropertyInfo
    With oTimeZoneId
      .Name = "TimeZoneId"
      .ColumnName = "TIME_ZONE_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Time Zone Id"
      .Description = "Time Zone Id"
      .IsValueType = True
      ' TimeZoneId is limited to 40 characters. MeetingTimeZone, defined above, is a separate
      ' uppercased code.
      .MaxLength = 40
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oTimeZoneId)

    Dim oMeetingBadgeConfigMasterId As New LongValuePropertyInfo
    With oMeetingBadgeConfigMasterId
      .Name = "MeetingBadgeConfigMasterId"
      .ColumnName = "MTG_BADGE_CONFIG_MASTER_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting Badge Config Master Id"
      .Description = "Meeting Badge Config Master Id"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' The badge config master ID is an Int64 with no range set, unlike ProductId.
      .TypeRef = "numeric"
    End With
    __schema.Add(oMeetingBadgeConfigMasterId)

    Dim oDisplayBadgOnWebFlag As New BooleanValuePropertyInfo
    With oDisplayBadgOnWebFlag
      .Name = "DisplayBadgOnWebFlag"
      ' DISPLAY_BADGE_ON_WEB_FLAG sets no DefaultValue. The badge format and badge config master
      ' ID nearby are separate columns with no relationship declared among them.
      .ColumnName = "DISPLAY_BADGE_ON_WEB_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Display Badg On Web"
      .Description = "Display Badg On Web"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oDisplayBadgOnWebFlag)

    Dim oBadgeFormat As New StringValuePropertyInfo
    With oBadgeFormat
      .Name = "BadgeFormat"
      .ColumnName = "BADGE_FORMAT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Badge Format"
      .Description = "Badge Format"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' BadgeFormat is typed varchar(max) and sets no MaxLength, unlike the 8000-character text
      ' fields.
      .TypeRef = "varchar(max)"
    End With
    __schema.Add(oBadgeFormat)

    Dim oSessionRoom As New StringValuePropertyInfo
    With oSessionRoom
      .Name = "SessionRoom"
      .ColumnName = "SESSION_ROOM"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Session Room"
      .Description = "Session Room"
      .IsValueType = True
      ' SessionRoom is uppercased and has no length limit.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CODE_CODE"
    End With
    __schema.Add(oSessionRoom)

    Dim oTwitterHashtag As New StringValuePropertyInfo
    With oTwitterHashtag
      .Name = "TwitterHashtag"
      .ColumnName = "TWITTER_HASHTAG"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Twitter Hashtag"
      .Description = "Twitter Hashtag"
      .IsValueType = True
      ' TwitterHashtag is limited to 140 characters.
      .MaxLength = 140
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oTwitterHashtag)

    Dim oAvailableForDailyRatesFlag As New BooleanValuePropertyInfo
    With oAvailableForDailyRatesFlag
      .Name = "AvailableForDailyRatesFlag"
      .ColumnName = "AVAILABLE_FOR_ALL_DAILY_RATES_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Available to All Daily Registrants"
      .Description = "Available to All Daily Registrants"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      ' The column name says ALL_DAILY_RATES while the property name omits "All". The mapping goes
      ' by ColumnName.
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAvailableForDailyRatesFlag)

    Dim oQuestionnaireTitle As New StringValuePropertyInfo
    With oQuestionnaireTitle
      .Name = "QuestionnaireTitle"
      .ColumnName = "QUESTIONNAIRE_TITLE"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Questionnaire Title"
      .Description = "Questionnaire Title"
      .IsValueType = True
      ' QuestionnaireTitle is limited to 500 characters.
      .MaxLength = 500
      .AccessModifier = AccessModifiers.Public
      ' QuestionnaireTitle uses PRODUCT_MEDIUM_DESCRIPTION with 500 characters, while ShortName
      ' uses MEDIUM_DESCRIPTION with 50. The two labels are distinct strings and carry different
      ' limits.
      .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
    End With
    __schema.Add(oQuestionnaireTitle)

    Dim oIsSimpleMeeting As New BooleanValuePropertyInfo
    With oIsSimpleMeeting
      .Name = "IsSimpleMeeting"
      .ColumnName = "IS_SIMPLE_MEETING_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Is Simple Meeting"
      .Description = "Is Simple Meeting when true indicates that there are no sessions assciated with this meeting"
      .IsValueType = True
      ' IsSimpleMeeting defaults to False. By its description, a true value means the meeting has
      ' no sessions.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oIsSimpleMeeting)

    Dim oRepeatedEventID As New StringValuePropertyInfo
    With oRepeatedEventID
      .Name = "RepeatedEventID"
      .ColumnName = "REPEATED_EVENT_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Repeated Event ID"
      .Description = "RepeatedEventID"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' RepeatedEventID is a string that uses the PRODUCT_CODE type but sets no 24-character
      ' limit.
      .TypeRef = "PRODUCT_CODE"
    End With
    __schema.Add(oRepeatedEventID)

    Dim oProductURL As New StringValuePropertyInfo
    With oProductURL
      .Name = "ProductURL"
      .ColumnName = "PRODUCT_URL"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Product URL"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' ProductURL uses the URL type and sets no length limit here.
      .TypeRef = "URL"
    End With
    __schema.Add(oProductURL)

    Dim oFacilityAddress As New StringValuePropertyInfo
    With oFacilityAddress
      .Name = "FacilityAddress"
      ' FacilityAddress is a varchar with no MaxLength. Unlike FacilityName, it sets no
      ' DatabaseFillPriority.
      .ColumnName = "FACILITY_ADDRESS"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Facility Address"
      .Description = "Facility Address displayes the address of the facility wher the meeting is being held."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oFacilityAddress)

    Dim oWebDisplayRegistrantContactInfoFlag As New BooleanValuePropertyInfo
    With oWebDisplayRegistrantContactInfoFlag
      .Name = "WebDisplayRegistrantContactInfoFlag"
      .ColumnName = "WEB_DISPLAY_REGISTRANT_CONTACT_INFO_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Display Registrant Contact Info"
      .Description = "Web Display Registrant Contact Info"
      .IsValueType = True
      ' WebDisplayRegistrantContactInfoFlag defaults to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oWebDisplayRegistrantContactInfoFlag)

    ' HasComponents is read from its own view column. It is not derived from the Components list
    ' below, so the flag can be checked without loading that list.
    Dim oHasComponents As New BooleanValuePropertyInfo
    With oHasComponents
      .Name = "HasComponents"
      .ColumnName = "HAS_COMPONENTS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Has Components"
      .Description = "HasComponents is a flag which indicattes if a product has active components defined"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oHasComponents)

    Dim oAreIconsAvailable As New BooleanValuePropertyInfo
    With oAreIconsAvailable
      .Name = "AreIconsAvailable"
      .ColumnName = "ARE_ICONS_AVAILABLE"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Are Icons Available"
      .Description = "This is a flag which indicates whether a product is associated with any product class or category icons"
      .IsValueType = True
      ' AreIconsAvailable defaults to False. It is read from a column rather than worked out from
      ' product class or category data here.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAreIconsAvailable)

    Dim oCECredit As New StringValuePropertyInfo
    With oCECredit
      .Name = "CECredit"
      .ColumnName = "EDU_CE_CREDIT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Education CE Credit"
      ' The CE credit is stored as a string, not a number, and has no length limit.
      .Description = "Stores CE Credit associated with a product"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oCECredit)

    Dim oEligibleForFreeShipping As New BooleanValuePropertyInfo
    With oEligibleForFreeShipping
      .Name = "EligibleForFreeShipping"
      .ColumnName = "ELIGIBLE_FOR_FREE_SHIPPING_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Eligible For Free Shipping"
      .Description = "Eligible For Free Shipping"
      .IsValueType = True
      ' EligibleForFreeShipping defaults to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oEligibleForFreeShipping)

    Dim oShowEmployeesToNonManagersFlag As New BooleanValuePropertyInfo
    With oShowEmployeesToNonManagersFlag
      .Name = "ShowEmployeesToNonManagersFlag"
      ' ShowEmployeesToNonManagersFlag sets no default. Its Description repeats the property name
      ' rather than a sentence.
      .ColumnName = "SHOW_EMPLOYEES_TO_NON_MANAGERS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Show Employees to Non-Managers"
      .Description = "ShowEmployeesToNonManagersFlag"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oShowEmployeesToNonManagersFlag)

    Dim oAllowRegistrationOfOthersFlag As New BooleanValuePropertyInfo
    With oAllowRegistrationOfOthersFlag
      .Name = "AllowRegistrationOfOthersFlag"
      .ColumnName = "ALLOW_REGISTRATION_OF_OTHERS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Allow Registrant to Register Others"
      .Description = "Allow Registration Of Others Flag"
      .IsValueType = True
      ' AllowRegistrationOfOthersFlag defaults to True, while the other registration display flags
      ' nearby default to False.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    __schema.Add(oAllowRegistrationOfOthersFlag)

    Dim oSEOTitleContent As New StringValuePropertyInfo
    With oSEOTitleContent
      ' The SEO title, description, Twitter username and keywords fields each allow 8000
      ' characters under varchar. An 8001-character value exceeds the limit on any of them.
      .Name = "SEOTitleContent"
      .ColumnName = "SEO_TITLE_CONTENT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "SEO Title Content"
      .Description = "SEO Title Content"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oSEOTitleContent)

    Dim oSEODescriptionContent As New StringValuePropertyInfo
    With oSEODescriptionContent
      .Name = "SEODescriptionContent"
      .ColumnName = "SEO_DESCRIPTION_CONTENT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "SEO Description Content"
      .Description = "SEO Description Content"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oSEODescriptionContent)

    Dim oSEOTwitterUsername As New StringValuePropertyInfo
    With oSEOTwitterUsername
      .Name = "SEOTwitterUsername"
      .ColumnName = "SEO_TWITTER_USERNAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "SEO Twitter Username"
      .Description = "SEO Twitter Username"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oSEOTwitterUsername)

    Dim oSEOKeywordsContent As New StringValuePropertyInfo
    With oSEOKeywordsContent
      .Name = "SEOKeywordsContent"
      .ColumnName = "SEO_KEYWORDS_CONTENT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "SEO Keywords Content"
      .Description = "SEO Keywords Content"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oSEOKeywordsContent)

    Dim oDefaultImageAltText As New StringValuePropertyInfo
    With oDefaultImageAltText
      ' The alt text for the default, Alt1 and Alt2 images allows 8000 characters. The image file
      ' names themselves are limited to 40 characters or set no limit.
      .Name = "DefaultImageAltText"
      .ColumnName = "DEFAULT_IMAGE_ALT_TEXT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Default Image Alt Text"
      .Description = "Default Image Alt Text"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oDefaultImageAltText)

    Dim oAlt1ImageAltText As New StringValuePropertyInfo
    With oAlt1ImageAltText
      .Name = "Alt1ImageAltText"
      .ColumnName = "ALT1_IMAGE_ALT_TEXT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alt1 Image Alt Text"
      .Description = "Alt1 Image Alt Text"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oAlt1ImageAltText)

    Dim oAlt2ImageAltText As New StringValuePropertyInfo
    With oAlt2ImageAltText
      .Name = "Alt2ImageAltText"
      .ColumnName = "ALT2_IMAGE_ALT_TEXT"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Alt2 Image Alt Text"
      .Description = "Alt2 Image Alt Text"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oAlt2ImageAltText)

    Dim oPageUrlMask As New StringValuePropertyInfo
    With oPageUrlMask
      ' PageUrlMask shares the 8000-character varchar definition with the SEO fields. It is
      ' unrelated to ProductURL, which uses the URL label and no MaxLength.
      .Name = "PageUrlMask"
      .ColumnName = "PAGE_URL_MASK"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Page URL Mask"
      .Description = "Page URL Mask"
      .IsValueType = True
      .DefaultValue = "Y"
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    __schema.Add(oPageUrlMask)

    Dim oDCDPreorderAvailableDate As New DateValuePropertyInfo
    With oDCDPreorderAvailableDate
      .Name = "DCDPreorderAvailableDate"
      ' DCD in the property name matches ECD in the column name. The mapping uses ColumnName, so
      ' the view must return ECD_PREORDER_AVAILABLE_DATE.
      .ColumnName = "ECD_PREORDER_AVAILABLE_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "DCD Preorder Available Date"
      .Description = "DCD Preorder Available Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    __schema.Add(oDCDPreorderAvailableDate)

    Dim oProductTypeCode As New CodePropertyInfo
    With oProductTypeCode
      .Name = "ProductTypeCode"
      ' Code properties set PropertyType to CodeProperty and, unlike the scalar columns, set no
      ' TypeRef, MaxLength or Capitalization. Their code table is named in Parameters instead.
      .ColumnName = "PRODUCT_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      ' Coded values use CodePropertyInfo with the AppCode type rather than a plain string. The
      ' Type parameter names the code table, PRODUCT_TYPE here, that the value belongs to.
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Product Type Code"
      .Description = "Product Type Code"
      ' Product type, class and status codes are all required. Package selection type and web
      ' shipping message are optional.
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
    End With
    __schema.Add(oProductTypeCode)

    Dim oProductClassCode As New CodePropertyInfo
    With oProductClassCode
      .Name = "ProductClassCode"
      .ColumnName = "PRODUCT_CLASS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Product Class Code"
      .Description = "Product Class Code"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      ' ProductClassCode differs from ProductTypeCode only in its name, column, caption and the
      ' PRODUCT_CLASS table string. Copying the block for a new code needs all four changed.
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
    End With
    __schema.Add(oProductClassCode)

    Dim oProductStatusCode As New CodePropertyInfo
    With oProductStatusCode
      .Name = "ProductStatusCode"
      .ColumnName = "PRODUCT_STATUS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Product Status Code"
      .Description = "Product Status Code"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      ' ProductStatusCode is required, as is ProductStatusDate earlier. Nothing here ties a change
      ' in one to the other.
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
    End With
    __schema.Add(oProductStatusCode)

    Dim oPackageSelectionTypeCode As New CodePropertyInfo
    With oPackageSelectionTypeCode
      .Name = "PackageSelectionTypeCode"
      .ColumnName = "PACKAGE_SELECTION_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Package Selection Type Code"
      .Description = "Package Selection Type Code"
      .AccessModifier = AccessModifiers.Public
      ' PackageSelectionTypeCode sets no IsRequired, so the schema allows a row without a package
      ' selection type.
      .Parameters.Add(New CodeParameter("Type", "PACKAGE_SELECTION_TYPE", False))
    End With
    __schema.Add(oPackageSelectionTypeCode)

    Dim oWebShippingMessageCode As New CodePropertyInfo
    With oWebShippingMessageCode
      .Name = "WebShippingMessageCode"
      .ColumnName = "WEB_SHIPPING_MESSAGE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Web Shipping Message"
      .Description = ""
      .AccessModifier = AccessModifiers.Public
      ' WebShippingMessageCode is the only code property that also passes a Subsystem parameter,
      ' INV, alongside its Type. Its lookup is narrowed by both.
      .Parameters.Add(New CodeParameter("Subsystem", "INV", False))
      ' Both parameters go into the same Parameters collection, with Subsystem added before Type.
      .Parameters.Add(New CodeParameter("Type", "WEB_SHIPPING_MESSAGE", False))
    End With
    __schema.Add(oWebShippingMessageCode)

    ' SubProducts links this view to itself. A row's ProductCode is paired with ParentProduct on
    ' the target rows of the same list type, so the sub-products of a product are the view rows
    ' whose ParentProduct equals its ProductCode. ParentProduct and ProductCode both use the
    ' PRODUCT_CODE type with a 24-character limit, and the two definitions must stay alike for the
    ' pairing to keep matching.
    Dim oSubProducts As New ListPropertyInfo
    With oSubProducts
      .Name = "SubProducts"
      ' The target list type is this same interface. IsValueType is False for every list property,
      ' marking them as related collections rather than scalar values.
      .Type = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Sub Products"
      .Description = "Sub Products"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
      ' MinOccurs is 0 on every relationship here, so a product with no related rows is allowed
      ' and gives an empty list.
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' The first name is the property on this row and the second is the property on the target
      ' rows. A row whose ProductCode is P1 pairs with every target row whose ParentProduct is P1.
      .Relationship.Add(New RelationshipPair("ProductCode", "ParentProduct", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oSubProducts)

    Dim oProductMeetingDetails As New ListPropertyInfo
    With oProductMeetingDetails
      ' The local variable is oProductMeetingDetails but the Name is MeetingProducts. Only Name
      ' reaches the schema, so callers use MeetingProducts.
      .Name = "MeetingProducts"
      .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingProducts)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Meeting Product Details"
      .Description = "Meeting Product Details"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingProducts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' MeetingProducts pairs ProductId on both sides.
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oProductMeetingDetails)

    Dim oProductRelatedCustomers As New ListPropertyInfo
    With oProductRelatedCustomers
      .Name = "RelatedCustomers"
      ' The target interface comes from the ProductInfo namespace, while MeetingProducts and
      ' MeetingSessionProductTracks target MeetingInfo interfaces.
      .Type = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Related Customers"
      .Description = "Related Customers"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' RelatedCustomers pairs ProductId on both sides, the same way MeetingProducts does.
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oProductRelatedCustomers)

    Dim oMeetingSessionProductTracks As New ListPropertyInfo
    With oMeetingSessionProductTracks
      .Name = "MeetingSessionProductTracks"
      ' The type set in Type and the one set in TargetCollectionInterface are the same interface.
      ' This holds for every list property here, and the two must change together.
      .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Session Product Tracks"
      .Description = ""
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Session product tracks are joined by ProductId. The MeetingSessionTrackCode column on the
      ' row is a separate value.
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingSessionProductTracks)

    Dim oProductComponents As New ListPropertyInfo
    With oProductComponents
      .Name = "Components"
      ' The local variable is oProductComponents but the Name is Components, which is how the
      ' property is known in the schema.
      .Type = GetType(CALNENIX.API.ProductInfo.IProductComponents)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Product Components"
      ' The Components relationship can load with no rows, since MinOccurs is 0. HasComponents is
      ' the separate view flag for whether any exist.
      .Description = "This list property contains product components for the package products"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductComponents)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Components is the only relationship here that passes ValuePropogationFlags.Dictionary.
      ' MeetingProducts, RelatedCustomers and MeetingSessionProductTracks all pass
      ' ValuePropogationFlags.None on the same ProductId pairing. Keep the flag as it is unless
      ' the components list is meant to behave like the other relationships.
      .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Dictionary))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oProductComponents)

    ' IsFeatured has no ColumnName, unlike the view-backed fields above, so this mapping does not
    ' fill it from CALMEDOR_WEB_PRODUCT_VW. It is typed Boolean through ObjectValuePropertyInfo,
    ' while the column-backed flags use BooleanValuePropertyInfo.
    Dim oIsFeatured As New ObjectValuePropertyInfo
    With oIsFeatured
      .Name = "IsFeatured"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Is Featured Product"
      .Description = "This flag indicate if the product is featured on the website."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oIsFeatured)

    Dim oIsPromotional As New ObjectValuePropertyInfo
    With oIsPromotional
      ' IsPromotional, like IsFeatured, has no ColumnName. It is separate from SpecialPromoFlag,
      ' which maps to the SPECIAL_PROMO_FLAG column and defaults to False.
      .Name = "IsPromotional"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Is Promotional Product"
      .Description = "This flag indicate if the product is promotional on the website."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oIsPromotional)

    ' MeetingStartTime and MeetingEndTime are TimeSpan values held through
    ' ObjectValuePropertyInfo. Neither one names a column, so neither is read from the view by
    ' this mapping.
    Dim oMeetingStartTime As New ObjectValuePropertyInfo
    With oMeetingStartTime
      .Name = "MeetingStartTime"
      .Type = GetType(System.TimeSpan)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "MeetingStartTime"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingStartTime)

    ' StartDate has no ColumnName and is a separate property from MeetingStartDate, which is the
    ' one mapped to the START_DATE column. Code that needs the stored meeting start should read
    ' MeetingStartDate.
    Dim oStartDate As New DateValuePropertyInfo
    With oStartDate
      .Name = "StartDate"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Start Date"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oStartDate)

    Dim oMeetingEndTime As New ObjectValuePropertyInfo
    With oMeetingEndTime
      ' MeetingEndTime has no column and is separate from MeetingEndDate, which maps to END_DATE.
      ' A TimeSpan here holds a time length or time of day, not a full date.
      .Name = "MeetingEndTime"
      .Type = GetType(System.TimeSpan)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Meeting end Time"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingEndTime)

    ' From here to the end, the price, rate, currency, schedule and badge properties have no
    ' ColumnName. Their values are not taken from the view through this schema. The InBaseCurrency
    ' variants are declared next to the plain ListPrice, MemberPrice and YourPrice as separate
    ' properties.
    Dim oMeetingYourPrice As New DecimalValuePropertyInfo
    With oMeetingYourPrice
      ' The local variable carries a Meeting prefix but the Name is YourPrice. Only Name reaches
      ' the schema.
      .Name = "YourPrice"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPrice)

    ' The rate structure, rate code, currency code and schedule ID are declared as plain strings
    ' with no length limit and no uppercase rule. The code-typed columns above do carry an
    ' uppercase rule.
    Dim oMeetingYourPriceRateStructure As New StringValuePropertyInfo
    With oMeetingYourPriceRateStructure
      .Name = "YourPriceRateStructure"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Rate Structure"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceRateStructure)

    Dim oMeetingYourPriceRateCode As New StringValuePropertyInfo
    With oMeetingYourPriceRateCode
      .Name = "YourPriceRateCode"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Rate Code"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceRateCode)

    Dim oMeetingYourPriceCurrencyCode As New StringValuePropertyInfo
    With oMeetingYourPriceCurrencyCode
      .Name = "YourPriceCurrencyCode"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Currency Code"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceCurrencyCode)

    Dim oMeetingYourPriceScheduleId As New StringValuePropertyInfo
    With oMeetingYourPriceScheduleId
      .Name = "YourPriceScheduleId"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Schedule Id"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceScheduleId)

    ' YourPriceMaxBadges is an Int32 with no MinValue or MaxValue set, so the schema puts no range
    ' on it.
    Dim oMeetingYourPriceMaxBadges As New IntegerValuePropertyInfo
    With oMeetingYourPriceMaxBadges
      .Name = "YourPriceMaxBadges"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Max Badges"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceMaxBadges)

    Dim oMeetingListPrice As New DecimalValuePropertyInfo
    With oMeetingListPrice
      ' ListPrice and MemberPrice are decimals with no range and no column, declared alongside
      ' YourPrice.
      .Name = "ListPrice"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "List Price"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingListPrice)

    Dim oMeetingMemberPrice As New DecimalValuePropertyInfo
    With oMeetingMemberPrice
      .Name = "MemberPrice"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Member Price"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingMemberPrice)

    Dim oMeetingListPriceInBaseCurrency As New DecimalValuePropertyInfo
    With oMeetingListPriceInBaseCurrency
      ' No conversion or link is declared here between ListPriceInBaseCurrency and ListPrice. The
      ' same holds for the Member and Your pairs below.
      .Name = "ListPriceInBaseCurrency"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "List Price In Base Currency"
      .Description = "List Price In Base Currency"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingListPriceInBaseCurrency)

    Dim oMeetingMemberPriceInBaseCurrency As New DecimalValuePropertyInfo
    With oMeetingMemberPriceInBaseCurrency
      .Name = "MemberPriceInBaseCurrency"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Member Price In Base Currency"
      .Description = "Member Price In Base Currency"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingMemberPriceInBaseCurrency)

    Dim oMeetingYourPriceInBaseCurrency As New DecimalValuePropertyInfo
    With oMeetingYourPriceInBaseCurrency
      .Name = "YourPriceInBaseCurrency"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price In Base Currency"
      .Description = "Your Price In Base Currency"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceInBaseCurrency)

    Dim oMeetingYourPriceRateCodeDescription As New StringValuePropertyInfo
    With oMeetingYourPriceRateCodeDescription
      ' YourPriceRateCodeDescription is a separate string from YourPriceRateCode. No relationship
      ' is declared between the code and its description.
      .Name = "YourPriceRateCodeDescription"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.NormalProperty
      .Caption = "Your Price Rate Code Description"
      .Description = "Your Price Rate Code Description"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    __schema.Add(oMeetingYourPriceRateCodeDescription)

    ' The schema is added to Schemas only after every property has been added to it. Any new
    ' property must be added above this line to be part of the registered schema.
    Me.Schemas.Add(__schema)

  End Sub

End Class
End Namespace

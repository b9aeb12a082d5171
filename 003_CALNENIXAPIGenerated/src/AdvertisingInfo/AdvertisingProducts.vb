' Defines the collection type for advertising product records. It binds itself to the item
' interface and to the concrete types the application resolves for that interface. It describes
' the ADV_PRODUCT table and its related lookup lists as a schema, and it exposes typed wrappers
' over the base collection's add, remove, create and index operations. InitializeClass stores the
' list and item interfaces that InitializeSchema then reads, so the schema can only be built after
' the class has been initialized. Fill(ProductId) narrows the shared filter to one product before
' handing off to the parameterless Fill, and the shared PropertyDescriptors borrows the item
' type's own descriptor method through reflection.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

	''' <summary>
	''' A collection of Advertising Product objects
	''' </summary>
	<Serializable(),
	System.ComponentModel.Description("A collection of Advertising Product objects"),
	System.ComponentModel.ListBindable(True),
	System.ComponentModel.Bindable(True)>
	Public Class AdvertisingProducts
		Inherits BusinessObjectCollection
		Implements IAdvertisingProducts

		#Region "Contructors"
		''' <summary>
		''' Every constructor forwards its arguments unchanged to BusinessObjectCollection; any
		''' setup specific to advertising products happens later in InitializeClass and
		''' InitializeSchema, not in a constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Name is kept by InitializeClass when it is not empty, so a collection created through
		''' this overload keeps the caller's name instead of the default; ParentObject is handed to
		''' the base as the owning object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor; with the Serializable attribute on the class, this
		''' (SerializationInfo, StreamingContext) signature is the one the runtime serializer calls
		''' when the base implements ISerializable, so removing it would stop serialized collections
		''' from being restored.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal Context As StreamingContext)
			MyBase.New(info, Context)
		End Sub

		#End Region

		#Region "IAPIBaseLib Methods"

		''' <summary>
		''' Initialize class.
		''' </summary>
		''' <remarks>Overrides IBusinessObject.InitializeClass</remarks>
		Protected Overrides Sub InitializeClass()
			' Falls back to "AdvertisingProducts" only when Name is empty; Name must not be
			' Nothing here, since reading Length on Nothing throws NullReferenceException.
			If (Name.Length = 0) Then Name = "AdvertisingProducts"
			CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
			' Each interface is recorded first and then resolved to its concrete API type through
			' Global.App, so _ListType and _ItemType come from the application's mapping rather
			' than being fixed in this class.
			_ListInterface = GetType(IAdvertisingProducts)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IAdvertisingProduct)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Typed indexer: any index outside 0 to Count-1 yields Nothing instead of an exception;
		''' with 3 items, indexes 0, 1 and 2 return items while -1 or 3 return Nothing. And does not
		''' short-circuit, so both bounds are always evaluated, which has no effect here because
		''' neither test has side effects.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingProduct Implements IAdvertisingProducts.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.count Then
					Return CType(MyBase.Item(nIndex), IAdvertisingProduct)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Clears every criterion already on the shared filter before adding ProductId, so
		''' conditions left by an earlier Fill are not combined with this one; the parameterless
		''' Fill then runs with ProductId as the sole criterion.
		''' </summary>
		Public Overridable Overloads Sub Fill(ProductId As Long)
			filter.Reset()
			filter.Add("ProductId", ProductId)
			Fill()
		End Sub

		''' <summary>
		''' Reports Count - 1 after the add, which is the new item's index as long as the base
		''' appends to the end; adding to a collection of 4 items makes the count 5 and returns 4.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IAdvertisingProduct) As Integer Implements IAdvertisingProducts.Add
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Delegates entirely to the base AddNew and returns its result typed as the item
		''' interface.
		''' </summary>
		Public Overloads Function AddNew() As IAdvertisingProduct Implements IAdvertisingProducts.AddNew
			Return MyBase.AddNew
		End Function

		''' <summary>
		''' Creates an item through BaseCreateNew and sets IsNewObjectFlag before returning it; this
		''' method does not itself call Add, unlike AddNew. The IBusinessObject result is converted
		''' implicitly to IAdvertisingProduct on return, which raises InvalidCastException if the
		''' created object does not implement that interface.
		''' </summary>
		Public Function CreateNew() As IAdvertisingProduct Implements IAdvertisingProducts.CreateNew
			Dim BusinessObject As IBusinessObject
			BusinessObject = MyBase.BaseCreateNew()
			BusinessObject.IsNewObjectFlag = True
			Return BusinessObject
		End Function

		''' <summary>
		''' Casting to IBusinessObject makes the call bind to the base Remove overload that takes a
		''' business object rather than recursing into this typed overload.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As IAdvertisingProduct) Implements IAdvertisingProducts.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Define schema properties.
		''' </summary>
		''' <remarks>Overrides IBusinessObject.InitializeSchema()</remarks>
		Protected Overrides Sub InitializeSchema()

			' One schema describes the whole item; its Name is the full name of the list
			' interface, which InitializeClass must already have stored in _ListInterface, or
			' reading FullName fails on Nothing.
			Dim ProductSchema As ISchema = New Schema()
			ProductSchema.Name = _ListInterface.FullName
			ProductSchema.ItemCaption = "Advertising Product"
			' Stored properties below pair a Name with a ColumnName in this table; the properties
			' near the end set no ColumnName.
			ProductSchema.TableName = "ADV_PRODUCT"
			ProductSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' ProductId is the only property given a KeyPosition, which makes it the single-column
			' key. It is required and searchable, with a range of 0 to 999999999999 (twelve
			' nines).
			Dim ProductIdProperty As New LongValuePropertyInfo
			With ProductIdProperty
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				' TypeRef values are plain strings reused across properties of the same kind; for
				' example, YES_NO appears on every stored flag and QUANTITY on the three
				' restricted quantities.
				.TypeRef = "NUMERIC_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			ProductSchema.Add(ProductIdProperty)

			' This flag and the other stored flags (IncludeInPgPlanFlag, IncludeInPercentFeeFlag,
			' UseAdvertisingRateCardPricingFlag and PercentFeeFlag) default to False, are not
			' marked required and use the YES_NO type reference.
			Dim RequiresContractFlagProperty As New BooleanValuePropertyInfo
			With RequiresContractFlagProperty
				.Name = "RequiresContractFlag"
				.ColumnName = "REQUIRES_CONTRACT_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Requires Contract"
				.Description = "This value property allows for the setting of the Requires Contract flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			ProductSchema.Add(RequiresContractFlagProperty)

			Dim IncludeInPgPlanFlagProperty As New BooleanValuePropertyInfo
			With IncludeInPgPlanFlagProperty
				.Name = "IncludeInPgPlanFlag"
				.ColumnName = "INCLUDE_IN_PG_PLAN_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Include in Page Plan"
				.Description = "This value property allows for the setting of the Include in Page Plan flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			ProductSchema.Add(IncludeInPgPlanFlagProperty)

			Dim IncludeInPercentFeeFlagProperty As New BooleanValuePropertyInfo
			With IncludeInPercentFeeFlagProperty
				.Name = "IncludeInPercentFeeFlag"
				.ColumnName = "INCLUDE_IN_PCT_FEE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Include in Pct Surcharge Fee Calculation"
				.Description = "This value property allows for the setting of the Include in Percent Fee flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			ProductSchema.Add(IncludeInPercentFeeFlagProperty)

			' Audit columns: AddedBy and AddedOn are required while ChangedBy and ChangedOn are
			' not. Both user fields allow at most 20 characters, use Uppercase capitalization and
			' share the USER_ID type reference.
			Dim AddedByProperty As New StringValuePropertyInfo
			With AddedByProperty
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			ProductSchema.Add(AddedByProperty)

			Dim AddedOnProperty As New DateValuePropertyInfo
			With AddedOnProperty
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			ProductSchema.Add(AddedOnProperty)

			Dim ChangedByProperty As New StringValuePropertyInfo
			With ChangedByProperty
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			ProductSchema.Add(ChangedByProperty)

			Dim ChangedOnProperty As New DateValuePropertyInfo
			With ChangedOnProperty
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			ProductSchema.Add(ChangedOnProperty)

			' ConcurrencyId is required and defaults to 0; it is the only numeric property whose
			' range admits negatives, spanning -999999999999 to 999999999999.
			Dim ConcurrencyIdProperty As New LongValuePropertyInfo
			With ConcurrencyIdProperty
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			ProductSchema.Add(ConcurrencyIdProperty)

			' The three restricted quantity columns share the same shape: they are required,
			' default to 0 and are bounded 0 to 9999999999 (ten nines), two digits fewer than the
			' ProductId ceiling.
			Dim RestrictedSaleQuantityProperty As New LongValuePropertyInfo
			With RestrictedSaleQuantityProperty
				.Name = "RestrictedSaleQuantity"
				.ColumnName = "RESTRICTED_SALE_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Restricted Sale Qty"
				.Description = "This value property displays the Restricted Sale Quantity."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
			End With
			ProductSchema.Add(RestrictedSaleQuantityProperty)

			Dim RestrictedSoldQuantityProperty As New LongValuePropertyInfo
			With RestrictedSoldQuantityProperty
				.Name = "RestrictedSoldQuantity"
				.ColumnName = "RESTRICTED_SOLD_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Restricted Qty. Sold"
				.Description = "This value property displays the Restricted Sold Quantity."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
			End With
			ProductSchema.Add(RestrictedSoldQuantityProperty)

			Dim RestrictedRemainingForSaleQuantityProperty As New LongValuePropertyInfo
			With RestrictedRemainingForSaleQuantityProperty
				.Name = "RestrictedRemainingForSaleQuantity"
				.ColumnName = "RESTRICTED_REMAINING_FOR_SALE_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Qty. Available for Sale"
				.Description = "This value property displays the Quantity Available for Sale."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
			End With
			ProductSchema.Add(RestrictedRemainingForSaleQuantityProperty)

			Dim UseAdvertisingRateCardPricingFlagProperty As New BooleanValuePropertyInfo
			With UseAdvertisingRateCardPricingFlagProperty
				.Name = "UseAdvertisingRateCardPricingFlag"
				.ColumnName = "USE_ADV_RATE_CARD_PRICING_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Use Adv Rate Card Pricing"
				.Description = "This value property let user specify whether the Advertising Product can use Rate Card Pricing"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			ProductSchema.Add(UseAdvertisingRateCardPricingFlagProperty)

			' ReportSortOrder is required and searchable, with values limited to 0 through 999, so
			' 1000 falls outside the declared range.
			Dim ReportSortOrderProperty As New LongValuePropertyInfo
			With ReportSortOrderProperty
				.Name = "ReportSortOrder"
				.ColumnName = "REPORT_SORT_ORDER"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Report Sort Order"
				.Description = "This value property let user specify the Report Sort Order"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "SORT_ORDER"
				.IsAvailableforAdvancedSearch = True
			End With
			ProductSchema.Add(ReportSortOrderProperty)

			Dim PercentFeeFlagProperty As New BooleanValuePropertyInfo
			With PercentFeeFlagProperty
				.Name = "PercentFeeFlag"
				.ColumnName = "PCT_FEE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Percent Fee"
				.Description = "This value property let user specify defult value of Percent Fee Flag on Product Rate Code"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			ProductSchema.Add(PercentFeeFlagProperty)

			' Code properties take their values from a code type. For the AppCode ones, the
			' Subsystem and Type parameters are passed as CodeParameter entries, here ADV and
			' PRODUCT_TYPE; this property is not required.
			Dim AssociatedProductTypeCodeProperty As New CodePropertyInfo
			With AssociatedProductTypeCodeProperty
				.Name = "AssociatedProductTypeCode"
				.ColumnName = "ASSOCIATED_PRODUCT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AppCode)
				.Caption = "Associated Product Type"
				.Description = "This code property displays a list of Associated Product Type Codes."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
				.Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
			End With
			ProductSchema.Add(AssociatedProductTypeCodeProperty)

			' The ad type, size, color webmedia and premium position codes each carry one
			' parameter whose name and value are both ProductTypeCode; none of these four is
			' marked required, and only the premium position code is searchable.
			Dim AdTypeCodeProperty As New CodePropertyInfo
			With AdTypeCodeProperty
				.Name = "AdTypeCode"
				.ColumnName = "AD_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AdTypeCode)
				.Caption = "Ad Type"
				.Description = "This code property displays a list of Ad Type codes."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("ProductTypeCode", "ProductTypeCode", False))
			End With
			ProductSchema.Add(AdTypeCodeProperty)

			Dim AdSizeCodeProperty As New CodePropertyInfo
			With AdSizeCodeProperty
				.Name = "AdSizeCode"
				.ColumnName = "AD_SIZE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AdSizeCode)
				.Caption = "Ad Size"
				.Description = "This code property displays a list of Ad Size codes."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("ProductTypeCode", "ProductTypeCode", False))
			End With
			ProductSchema.Add(AdSizeCodeProperty)

			Dim AdColorWebmediaCodeProperty As New CodePropertyInfo
			With AdColorWebmediaCodeProperty
				.Name = "AdColorWebmediaCode"
				.ColumnName = "AD_COLOR_WEBMEDIA_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AdColorWebMediaCode)
				.Caption = "Ad Color Webmedia"
				.Description = "This code property displays a list of Ad Color Webmedia codes."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("ProductTypeCode", "ProductTypeCode", False))
			End With
			ProductSchema.Add(AdColorWebmediaCodeProperty)

			Dim AdPremiumPositionCodeProperty As New CodePropertyInfo
			With AdPremiumPositionCodeProperty
				.Name = "AdPremiumPositionCode"
				.ColumnName = "AD_PREMIUM_POSITION_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AdPremiumPositionCode)
				.Caption = "Ad Premium Position"
				.Description = "This code property displays a list of Ad Premium Position codes."
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("ProductTypeCode", "ProductTypeCode", False))
			End With
			ProductSchema.Add(AdPremiumPositionCodeProperty)

			' InvoiceRuleCode is the only required code property; like AssociatedProductTypeCode,
			' it is an AppCode using the ADV subsystem, here with the INVOICE_RULE type.
			Dim InvoiceRuleCodeProperty As New CodePropertyInfo
			With InvoiceRuleCodeProperty
				.Name = "InvoiceRuleCode"
				.ColumnName = "INVOICE_RULE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
				.Type = GetType(AppCode)
				.Caption = "Invoice Rule Code"
				.Description = "This code property displays a list of Invoice Rule codes."
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
				.Parameters.Add(New CodeParameter("Type", "INVOICE_RULE", False))
			End With
			ProductSchema.Add(InvoiceRuleCodeProperty)

			' List properties describe related records rather than columns. Each names its item
			' interface in Type and the matching collection interface in
			' TargetCollectionInterface, and it adds a RelationshipPair that maps a field on this
			' product to a field on the child, with values propagated parent to child. This one
			' links AdSizeCode to AdSizeCode and allows zero or one related row.
			Dim AdSizeProperty As New ListPropertyInfo
			With AdSizeProperty
				.Name = "AdSize"
				.Type = GetType(IAdvertisingAdSize)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = "Advertisement Size"
				.Description = "This list property displays the advertisement size."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IAdvertisingAdSizes)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("AdSizeCode", "AdSizeCode", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AdSizeProperty)

			' Joins on ProductId to the product collection from the ProductInfo namespace, again
			' with MinOccurs 0 and MaxOccurs 1.
			Dim AssociatedProductInfoProperty As New ListPropertyInfo
			With AssociatedProductInfoProperty
				.Name = "AssociatedProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = "AssociatedProductInfo"
				.Description = "This list property displays information about the associated product."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AssociatedProductInfoProperty)

			Dim AdTypeProperty As New ListPropertyInfo
			With AdTypeProperty
				.Name = "AdType"
				.Type = GetType(IAdvertisingAdType)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = "AdType"
				.Description = "This list property displays the advertisement type."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IAdvertisingAdTypes)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("AdTypeCode", "AdTypeCode", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AdTypeProperty)

			Dim AdColorWebMediaInfoProperty As New ListPropertyInfo
			With AdColorWebMediaInfoProperty
				.Name = "AdColorWebMediaInfo"
				.Type = GetType(IAdvertisingAdColorWebmedia)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = "AdColorWebMediaInfo"
				.Description = "This list property displays information on the advertisement color for Web media."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IAdvertisingAdColorWebmediaList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("AdColorWebmediaCode", "AdColorWebmediaCode", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AdColorWebMediaInfoProperty)

			Dim AdPremiumPositionInfoProperty As New ListPropertyInfo
			With AdPremiumPositionInfoProperty
				.Name = "AdPremiumPositionInfo"
				.Type = GetType(IAdvertisingPremiumPosition)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = "AdPremiumPositionInfo"
				.Description = "This list property displays information about the advertisement's premium position."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IAdvertisingPremiumPositions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The field names differ across this pair: the product's AdPremiumPositionCode is
				' matched to the child's PremiumPositionCode, so renaming either side means
				' updating this pair.
				.Relationship.Add(New RelationshipPair("AdPremiumPositionCode", "PremiumPositionCode", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AdPremiumPositionInfoProperty)

			' Unlike the lookup lists above, this property uses the list interface for both Type
			' and TargetCollectionInterface, sets MaxOccurs to 0 rather than 1, and maps ProductId
			' onto the child's AdvertisingProductId.
			Dim AdvertisingProductQuantityByIssueViewListProperty As New ListPropertyInfo
			With AdvertisingProductQuantityByIssueViewListProperty
				.Name = "AdvertisingProductQuantityByIssueViewList"
				.Type = GetType(IAdvertisingProductQuantityByIssueViewList)
				.PropertyType = PropertyTypeEnum.ListValue
				.Caption = ""
				.Description = "This list property displays a list of advertising product quantity by issue view."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IAdvertisingProductQuantityByIssueViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ProductId", "AdvertisingProductId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AdvertisingProductQuantityByIssueViewListProperty)

			' From here on, properties set no ColumnName, so unlike the ones above they are not
			' tied to a column of ADV_PRODUCT; their descriptions call them transient.
			Dim AssociatedParentProductProperty As New StringValuePropertyInfo
			With AssociatedParentProductProperty
				.Name = "AssociatedParentProduct"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Parent Product"
				.Description = "This transient property displays the parent product code for the associated product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AssociatedParentProductProperty)

			Dim AssociatedProductCodeProperty As New StringValuePropertyInfo
			With AssociatedProductCodeProperty
				.Name = "AssociatedProductCode"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Product Code"
				.Description = "This transient property displays the product code for the associated product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AssociatedProductCodeProperty)

			Dim AssociatedProductShortNameProperty As New StringValuePropertyInfo
			With AssociatedProductShortNameProperty
				.Name = "AssociatedProductShortName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Short Name"
				.Description = "This transient property displays the short name for the associated product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AssociatedProductShortNameProperty)

			Dim AssociatedProductStatusCodeProperty As New StringValuePropertyInfo
			With AssociatedProductStatusCodeProperty
				.Name = "AssociatedProductStatusCode"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Product Status Code"
				.Description = "This transient property displays the product status code for the associated product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(AssociatedProductStatusCodeProperty)

			' The four flags starting here set no DefaultValue, unlike the stored flags above, and
			' none is marked required.
			Dim IsARestrictedSaleQuantityProductProperty As New BooleanValuePropertyInfo
			With IsARestrictedSaleQuantityProductProperty
				.Name = "IsARestrictedSaleQuantityProduct"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Restricted Sale Quantity Product"
				.Description = "This transient property displays whether the product is Restricted Sale Quanity Product"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(IsARestrictedSaleQuantityProductProperty)

			Dim MediaIsIssueBasedProperty As New BooleanValuePropertyInfo
			With MediaIsIssueBasedProperty
				.Name = "MediaIsIssueBased"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Issue Based Media"
				.Description = "This transient property displays whether the advertising media of the product is issue based"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(MediaIsIssueBasedProperty)

			Dim MediaIsTermBasedProperty As New BooleanValuePropertyInfo
			With MediaIsTermBasedProperty
				.Name = "MediaIsTermBased"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Is Media Term Based"
				.Description = "This transient property displays whether the advertising media of the product is term based"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(MediaIsTermBasedProperty)

			Dim IsPremiumPositionProductProperty As New BooleanValuePropertyInfo
			With IsPremiumPositionProductProperty
				.Name = "IsPremiumPositionProduct"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Premium Postion Product"
				.Description = "This transient property displays whether the advretising product is premium postion product"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(IsPremiumPositionProductProperty)

			' These ObjectValuePropertyInfo entries hold whole objects as values: two code lists
			' typed as ICodeList, and then a quantity-by-issue list.
			Dim VolumeCodeListProperty As New ObjectValuePropertyInfo
			With VolumeCodeListProperty
				.Name = "VolumeCodeList"
				.Type = GetType(CALNENIX.API.Core.ICodeList)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Volume Code"
				.Description = "This transient property displays the volume code list."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(VolumeCodeListProperty)

			Dim SupplementCodeListProperty As New ObjectValuePropertyInfo
			With SupplementCodeListProperty
				.Name = "SupplementCodeList"
				.Type = GetType(CALNENIX.API.Core.ICodeList)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = "Supplement"
				.Description = "This transient property displays the supplement code list."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(SupplementCodeListProperty)

			' Shares its type with the AdvertisingProductQuantityByIssueViewList relationship, but
			' it is declared as a plain value property with no Relationship, so nothing in the
			' schema links it to ProductId.
			Dim FilteredAdvertisingProductQuantityByIssueViewListProperty As New ObjectValuePropertyInfo
			With FilteredAdvertisingProductQuantityByIssueViewListProperty
				.Name = "FilteredAdvertisingProductQuantityByIssueViewList"
				.Type = GetType(IAdvertisingProductQuantityByIssueViewList)
				.PropertyType = PropertyTypeEnum.TrueValue
				.Caption = ""
				.Description = "This transient property holds filtered AdvertisingProductQuantityByIssueViewList records"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			ProductSchema.Add(FilteredAdvertisingProductQuantityByIssueViewListProperty)

			Schemas.Add(ProductSchema)

		End Sub
		#End Region

		#Region "Shared Methods/Properties"

		''' <summary>
		''' This function returns property object descriptors.
		''' </summary>
		''' <returns>The property descriptor object for the collection items.</returns>
		''' <remarks></remarks>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' ItemType is resolved through Global.App in the same way InitializeClass resolves
			' _ItemType, so this shared method reaches the same concrete item type without needing
			' an instance of the collection.
			Dim ItemType As Type
			Dim mi As MethodInfo

			' Get the type of the business object items in this list.
			ItemType = [Global].App.GetAPITypeForInterface(GetType(IAdvertisingProduct))

			' Try and get the static PropertyDescriptors member for that underlying business object so that we don't
			' have to reinvent the wheel and handle all of the Shared logic for schemas, inheritance and the like.

			' Note that if the developer overrides PropertyDescriptors in the child object then when a collection is
			' bound to a grid control or other databound .Net control then the overriden version will get called. Hence
			' it doesn't matter too much whether we use the overriden version or not here.
			mi = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

			' GetMethod looks up by name alone, so it throws AmbiguousMatchException if more than
			' one public static overload named PropertyDescriptors is visible. When none is found,
			' even through inheritance, the standard TypeDescriptor view of the item type's
			' properties is returned instead.
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
			Else
				' Invoke receives Nothing for both target and arguments, which works only for a
				' static method with no parameters. The result is cast to
				' PropertyDescriptorCollection, so a method returning another type raises
				' InvalidCastException.
				Return CType(mi.Invoke(Nothing, Nothing),
							System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

		#End Region
	End Class
End Namespace

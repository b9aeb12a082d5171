' Holds auction-item business objects in a typed list over BusinessObjectCollection, and describes
' how each item maps onto table FND_AUCTION_ITEM. InitializeClass resolves the concrete list and
' item types from their interfaces. InitializeSchema then builds one schema from those settings:
' data columns, code lookups, related objects and extra properties that name no column. The typed
' members (Item, Fill, Add, AddNew, CreateNew, Remove) only check arguments or adjust state before
' handing work to the base collection. The shared PropertyDescriptors function describes the item
' type, not the list, for callers that need its bindable properties.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
  '''<summary>
  '''A collection of Fund Raising Auction Item objects
  '''</summary>
  <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), Description("A collection of Fund Raising Auction Item objects")>
  Public Class FundRaisingAuctionItems
    Inherits BusinessObjectCollection
    Implements API.FundRaisingInfo.IFundRaisingAuctionItems

#Region " Constructors "

    ''' <summary>
    ''' The parameterless form leaves Name empty, so InitializeClass later gives it the default
    ''' collection name.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit pair to the base unchanged; this class neither
    ''' stores nor checks them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection as a named child of ParentObject. A non-empty Name survives
    ''' InitializeClass because the default is applied only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the signature that runtime serialization calls to rebuild a Serializable object, and
    ''' passes the saved state straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialization "

    ''' <summary>
    ''' Sets the namespace, interfaces and concrete types that the rest of the class reads.
    ''' InitializeSchema takes its schema name from _ListInterface, so this setup has to be in place
    ''' first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced; for example, a collection built with Name "Items" keeps
      ' "Items".
      If Name.Length = 0 Then Name = "FundRaisingAuctionItems"
      ' Files the collection under the FundRaisingInfo namespace value of the shared enumeration.
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
      Me._ListInterface = GetType(API.FundRaisingInfo.IFundRaisingAuctionItems)
      ' The concrete list type is not written here; the application's interface-to-type lookup
      ' resolves it, so a different registered implementation changes _ListType without touching
      ' this file.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingAuctionItem)
      ' The item type is resolved the same way. Items created through the base therefore come from
      ' whatever type the application maps to IFundRaisingAuctionItem.
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " Accessors "
    ''' <summary>
    ''' Typed indexer over the base Items list. It returns Nothing for an out-of-range index instead
    ''' of raising an error, so callers must test the result.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.FundRaisingInfo.IFundRaisingAuctionItem Implements API.FundRaisingInfo.IFundRaisingAuctionItems.Item
      Get
        ' Both bounds are checked; for example, with three items, indexes 0 to 2 return an item
        ' while -1 or 3 fall through. Because And does not short-circuit, both comparisons are
        ' always evaluated, which is harmless here.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return Me.Items(nIndex)
        End If
        ' Reached for any index outside 0 to Count - 1, including any index on an empty
        ' collection.
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the items matching one auction item id by replacing the current filter and then
    ''' running the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(FundRaisingAuctionItemId As Long) Implements API.FundRaisingInfo.IFundRaisingAuctionItems.Fill
      ' Clears earlier criteria first, so a previous filter cannot narrow or widen this lookup.
      MyBase.Filter.Reset()
      ' The filter stores the id as text; for example, Fill(42) leaves a single criterion
      ' FundRaisingAuctionItemId = "42".
      MyBase.Filter.Add("FundRaisingAuctionItemId", CStr(FundRaisingAuctionItemId))
      ' Runs the inherited parameterless Fill, which reads the filter set just above.
      Me.Fill()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Adds through the base and returns a position worked out afterwards.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingAuctionItem) As Integer Implements API.FundRaisingInfo.IFundRaisingAuctionItems.Add
      MyBase.Add(Item)
      ' Count is read after the add, so with two items already present the result is 3 - 1 = 2.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew; the base does the creating and adding.
    ''' </summary>
    Public Overloads Function AddNew() As API.FundRaisingInfo.IFundRaisingAuctionItem Implements API.FundRaisingInfo.IFundRaisingAuctionItems.AddNew
      Dim obj As API.FundRaisingInfo.IFundRaisingAuctionItem
      ' The base result is converted to the item interface on assignment, so the base must produce
      ' an object implementing IFundRaisingAuctionItem.
      obj = MyBase.AddNew()
      Return obj
    End Function

    ''' <summary>
    ''' Gets an object from BaseCreateNew and marks it as new before returning it through the item
    ''' interface.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems.CreateNew
      Dim Item As IBusinessObject
      Item = MyBase.BaseCreateNew
      ' Setting IsNewObjectFlag marks the object as new, as opposed to one loaded from the table.
      Item.IsNewObjectFlag = True
      Return Item
    End Function

    ''' <summary>
    ''' Typed pass-through to the base Remove, kept so the interface contract uses the item
    ''' interface.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingAuctionItem) Implements API.FundRaisingInfo.IFundRaisingAuctionItems.Remove
      MyBase.Remove(Item)
    End Sub


#End Region

#Region " Schema "
    ''' <summary>
    ''' Builds the single schema for this collection. Each property is configured and then added to
    ''' mi in the order listed, and mi is registered only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim mi As ISchema

      ' A new Schema object is built on every call, so the property list below is the whole
      ' definition for this collection.
      mi = New API.Core.Schema
      ' Uses the full interface name resolved in InitializeClass; if _ListInterface were still
      ' Nothing, reading FullName would fail here.
      mi.Name = Me._ListInterface.FullName
      mi.ItemCaption = "Fund Raising Auction Item"
      mi.TableName = "FND_AUCTION_ITEM"
      ' CBool("True") evaluates to True, switching on the primary search group that the
      ' PrimarySearchGroup property below supplies.
      mi.UsePrimarySearchGroup = CBool("True")
      ' Marks the source as a table rather than another kind of database object.
      mi.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim FundRaisingAuctionItemIdProp As LongValuePropertyInfo
      FundRaisingAuctionItemIdProp = New LongValuePropertyInfo
      With FundRaisingAuctionItemIdProp
        .Name = "FundRaisingAuctionItemId"
        .ColumnName = "FND_AUCTION_ITEM_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Item Id"
        .Description = "Fund Raising Auction Item Id"
        .IsValueType = True
        ' The key is numbered automatically, and the flag on the next line asks for the number to
        ' be produced before the row is written.
        .IsAutoNumbered = True
        ' With the number produced up front, an item's id is set before saving, so related rows
        ' can carry FundRaisingAuctionItemId from the start.
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        ' The key cannot change once a row exists; it is writable only for new objects.
        .IsReadOnly.OnUpdate = True
        ' The only property with a key position, making this id the sole primary key column.
        .KeyPosition = 1
        .MinValue = 0
        ' The upper bound has twelve nines, so ids range from 0 to 999,999,999,999, far inside the
        ' Long range.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "BIGINT"
      End With
      mi.Add(FundRaisingAuctionItemIdProp)

      ' Links the item to its event detail. It is required, fixed after insert, and it is the
      ' value matched by the EventDetailInfo relationship below.
      Dim FundRaisingEventDetailIdProp As LongValuePropertyInfo
      FundRaisingEventDetailIdProp = New LongValuePropertyInfo
      With FundRaisingEventDetailIdProp
        .Name = "FundRaisingEventDetailId"
        .ColumnName = "FND_EVENT_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Event Id"
        .Description = "Fund Raising Event Detail Id"
        .IsValueType = True
        ' Required on insert; together with the read-only setting, an item cannot be moved to
        ' another event detail once saved.
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "BIGINT"
      End With
      mi.Add(FundRaisingEventDetailIdProp)

      ' The organization id and the unit id that follows share the same rules: required, at most 8
      ' characters, and forced to upper case.
      Dim OrganizationIdProp As StringValuePropertyInfo
      OrganizationIdProp = New StringValuePropertyInfo
      With OrganizationIdProp
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        ' Longer values break the 8-character limit, and "org1" would be stored as "ORG1" by the
        ' capitalization rule.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "ORG"
      End With
      mi.Add(OrganizationIdProp)

      Dim OrganizationUnitIdProp As StringValuePropertyInfo
      OrganizationUnitIdProp = New StringValuePropertyInfo
      With OrganizationUnitIdProp
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "ORG"
      End With
      mi.Add(OrganizationUnitIdProp)

      ' Free-text catalog name, optional, at most 80 characters.
      Dim CatalogNameProp As StringValuePropertyInfo
      CatalogNameProp = New StringValuePropertyInfo
      With CatalogNameProp
        .Name = "CatalogName"
        .ColumnName = "CATALOG_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Catalog Name"
        .Description = "Catalog Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "varchar"
        ' One of two properties in this schema marked for advanced search; AuctionTypeCode is the
        ' other.
        .IsAvailableforAdvancedSearch = True
      End With
      mi.Add(CatalogNameProp)

      Dim CatalogNumberProp As StringValuePropertyInfo
      CatalogNumberProp = New StringValuePropertyInfo
      With CatalogNumberProp
        .Name = "CatalogNumber"
        .ColumnName = "CATALOG_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Catalog Number"
        .Description = "Catalog Number"
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      mi.Add(CatalogNumberProp)

      ' The starting bid, minimum bid, minimum raise, guaranteed bid and sold price amounts share
      ' the bounds 0 to 9,999,999,999,999.99.
      Dim StartingBidAmountProp As DecimalValuePropertyInfo
      StartingBidAmountProp = New DecimalValuePropertyInfo
      With StartingBidAmountProp
        .Name = "StartingBidAmount"
        .ColumnName = "STARTING_BID_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Starting Bid Amount"
        .Description = "Starting Bid Amount"
        .IsValueType = True
        .MinValue = 0
        ' The upper bound allows 13 whole digits and two decimal places, so 10,000,000,000,000.00
        ' or any negative amount falls outside the range.
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(StartingBidAmountProp)

      Dim MinBidAmountProp As DecimalValuePropertyInfo
      MinBidAmountProp = New DecimalValuePropertyInfo
      With MinBidAmountProp
        .Name = "MinBidAmount"
        .ColumnName = "MIN_BID_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Min Bid Amount"
        .Description = "Min Bid Amount"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(MinBidAmountProp)

      Dim MinRaiseAmountProp As DecimalValuePropertyInfo
      MinRaiseAmountProp = New DecimalValuePropertyInfo
      With MinRaiseAmountProp
        .Name = "MinRaiseAmount"
        .ColumnName = "MIN_RAISE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Min Raise Amount"
        .Description = "Min Raise Amount"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(MinRaiseAmountProp)

      Dim GuaranteedBidAmountProp As DecimalValuePropertyInfo
      GuaranteedBidAmountProp = New DecimalValuePropertyInfo
      With GuaranteedBidAmountProp
        .Name = "GuaranteedBidAmount"
        .ColumnName = "GUARANTEED_BID_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Guaranteed Bid Amount"
        .Description = "Guaranteed Bid Amount"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(GuaranteedBidAmountProp)

      Dim SoldPriceAmountProp As DecimalValuePropertyInfo
      SoldPriceAmountProp = New DecimalValuePropertyInfo
      With SoldPriceAmountProp
        .Name = "SoldPriceAmount"
        .ColumnName = "SOLD_PRICE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Sold Price Amount"
        .Description = "Sold Price Amount"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(SoldPriceAmountProp)

      ' Taxable flag, defaulting to False when not set.
      Dim TaxableFlagProp As BooleanValuePropertyInfo
      TaxableFlagProp = New BooleanValuePropertyInfo
      With TaxableFlagProp
        .Name = "TaxableFlag"
        .ColumnName = "TAXABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Taxable"
        .Description = "Taxable Flag"
        .IsValueType = True
        ' An explicit default is given here and on WebEnabledFlag, but not on SpecialTaxableFlag.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      mi.Add(TaxableFlagProp)

      Dim SetupConfigurationProp As StringValuePropertyInfo
      SetupConfigurationProp = New StringValuePropertyInfo
      With SetupConfigurationProp
        .Name = "SetupConfiguration"
        .ColumnName = "SETUP_CONFIGURATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Setup Configuration"
        .Description = "Setup Configuration"
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "COMMENTS_LONG"
      End With
      mi.Add(SetupConfigurationProp)

      ' Audit fields: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are
      ' optional, so a row that was never changed can leave them empty.
      Dim AddedByProp As StringValuePropertyInfo
      AddedByProp = New StringValuePropertyInfo
      With AddedByProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' User ids here are limited to 20 characters and stored in upper case, the same as
        ' ChangedBy.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      mi.Add(AddedByProp)

      Dim AddedOnProp As DateValuePropertyInfo
      AddedOnProp = New DateValuePropertyInfo
      With AddedOnProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      mi.Add(AddedOnProp)

      ' Optional modifying user, with the same length and case rules as AddedBy.
      Dim ChangedByProp As StringValuePropertyInfo
      ChangedByProp = New StringValuePropertyInfo
      With ChangedByProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      mi.Add(ChangedByProp)

      ' Optional change timestamp, the counterpart of the required AddedOn.
      Dim ChangedOnProp As DateValuePropertyInfo
      ChangedOnProp = New DateValuePropertyInfo
      With ChangedOnProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      mi.Add(ChangedOnProp)

      ' A required concurrency value on every row, typed as CONCURRENCY_ID.
      Dim ConcurrencyIdProp As LongValuePropertyInfo
      ConcurrencyIdProp = New LongValuePropertyInfo
      With ConcurrencyIdProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' Unlike the id columns, this range includes negatives: -999,999,999,999 to
        ' 999,999,999,999.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "CONCURRENCY_ID"
      End With
      mi.Add(ConcurrencyIdProp)

      ' Image location text, at most 100 characters.
      Dim ImageUrlProp As StringValuePropertyInfo
      ImageUrlProp = New StringValuePropertyInfo
      With ImageUrlProp
        .Name = "ImageUrl"
        .ColumnName = "IMAGE_URL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "ImageUrl"
        .Description = "Image"
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "varchar"
      End With
      mi.Add(ImageUrlProp)

      ' Optional link to an event product map. It carries no required flag, and the ProductMapInfo
      ' relationship below matches on it.
      Dim FundRaisingEventProductMapIdProp As LongValuePropertyInfo
      FundRaisingEventProductMapIdProp = New LongValuePropertyInfo
      With FundRaisingEventProductMapIdProp
        .Name = "FundRaisingEventProductMapId"
        .ColumnName = "FND_EVENT_PRODUCT_MAP_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "FundRaising Event Product Map Id"
        .Description = "FundRaising Event Product Map Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "BIGINT"
      End With
      mi.Add(FundRaisingEventProductMapIdProp)

      Dim AuctionItemNameProp As StringValuePropertyInfo
      AuctionItemNameProp = New StringValuePropertyInfo
      With AuctionItemNameProp
        .Name = "AuctionItemName"
        .ColumnName = "AUCTION_ITEM_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Item Name"
        .Description = "Auction Item Name"
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "varchar"
      End With
      mi.Add(AuctionItemNameProp)

      Dim AuctionItemNameExtendedProp As StringValuePropertyInfo
      AuctionItemNameExtendedProp = New StringValuePropertyInfo
      With AuctionItemNameExtendedProp
        .Name = "AuctionItemNameExtended"
        .ColumnName = "AUCTION_ITEM_NAME_EXTENDED"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Item Name Extended"
        .Description = "Auction Item Name Extended"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "LONG_DESCRIPTION"
      End With
      mi.Add(AuctionItemNameExtendedProp)

      Dim AuctionItemDescriptionProp As StringValuePropertyInfo
      AuctionItemDescriptionProp = New StringValuePropertyInfo
      With AuctionItemDescriptionProp
        .Name = "AuctionItemDescription"
        .ColumnName = "AUCTION_ITEM_DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Item Description"
        .Description = "Auction Item Description"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "LONG_DESCRIPTION"
      End With
      mi.Add(AuctionItemDescriptionProp)

      ' Fair market value has the AMOUNT type but, unlike the other amounts, sets no minimum or
      ' maximum here.
      Dim FairMarketValueProp As DecimalValuePropertyInfo
      FairMarketValueProp = New DecimalValuePropertyInfo
      With FairMarketValueProp
        .Name = "FairMarketValue"
        .ColumnName = "FAIR_MARKET_VALUE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Fair Market Value"
        .Description = "Fair Market Value"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "AMOUNT"
      End With
      mi.Add(FairMarketValueProp)

      ' Special taxable flag; unlike TaxableFlag it sets no default value.
      Dim SpecialTaxableFlagProp As BooleanValuePropertyInfo
      SpecialTaxableFlagProp = New BooleanValuePropertyInfo
      With SpecialTaxableFlagProp
        .Name = "SpecialTaxableFlag"
        .ColumnName = "SPECIAL_TAXABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Special Taxable"
        .Description = "Special Taxable Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      mi.Add(SpecialTaxableFlagProp)

      ' Holds the group used when the schema's primary search group setting is on; at most 12
      ' characters.
      Dim PrimarySearchGroupProp As StringValuePropertyInfo
      PrimarySearchGroupProp = New StringValuePropertyInfo
      With PrimarySearchGroupProp
        .Name = "PrimarySearchGroup"
        .ColumnName = "PRIMARY_SEARCH_GROUP"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Group"
        .Description = "Primary Search Group"
        .IsValueType = True
        .MaxLength = 12
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "varchar"
      End With
      mi.Add(PrimarySearchGroupProp)

      ' Optional event master reference with the same 0 to 999,999,999,999 range as the other ids.
      Dim FundRaisingEventMasterIdProp As LongValuePropertyInfo
      FundRaisingEventMasterIdProp = New LongValuePropertyInfo
      With FundRaisingEventMasterIdProp
        .Name = "FundRaisingEventMasterId"
        .ColumnName = "FND_EVENT_MASTER_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Function Id"
        .Description = "FundRaisingEventMasterId"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "BIGINT"
      End With
      mi.Add(FundRaisingEventMasterIdProp)

      Dim LongDescriptionProp As StringValuePropertyInfo
      LongDescriptionProp = New StringValuePropertyInfo
      With LongDescriptionProp
        .Name = "LongDescription"
        .ColumnName = "LONG_DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Long Description"
        .Description = "Long Description"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "LONG_DESCRIPTION"
      End With
      mi.Add(LongDescriptionProp)

      Dim WordedValueProp As StringValuePropertyInfo
      WordedValueProp = New StringValuePropertyInfo
      With WordedValueProp
        .Name = "WordedValue"
        .ColumnName = "WORDED_VALUE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Worded Value"
        .Description = "WordedValue"
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "varchar"
      End With
      mi.Add(WordedValueProp)

      ' Optional registrant reference, bounded like the other id columns.
      Dim FundRaisingEventRegistrantIdProp As LongValuePropertyInfo
      FundRaisingEventRegistrantIdProp = New LongValuePropertyInfo
      With FundRaisingEventRegistrantIdProp
        .Name = "FundRaisingEventRegistrantId"
        .ColumnName = "FND_EVENT_REGISTRANT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Registrant Id"
        .Description = "Fund Raising Registrant Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "BIGINT"
      End With
      mi.Add(FundRaisingEventRegistrantIdProp)

      ' Optional product reference; same numeric range, but typed as NUMERIC_ID instead of BIGINT.
      Dim ProductIdProp As LongValuePropertyInfo
      ProductIdProp = New LongValuePropertyInfo
      With ProductIdProp
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Product Id"
        .Description = "Product Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "NUMERIC_ID"
      End With
      mi.Add(ProductIdProp)

      ' Web enabled flag stored in column WEB_ENABLE_FLAG, defaulting to False.
      Dim WebEnabledFlagProp As BooleanValuePropertyInfo
      WebEnabledFlagProp = New BooleanValuePropertyInfo
      With WebEnabledFlagProp
        .Name = "WebEnabledFlag"
        .ColumnName = "WEB_ENABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Web Enabled"
        .Description = "Web Enabled Flag"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      mi.Add(WebEnabledFlagProp)

      ' Code property whose values come from the MAP_CATEGORY list of the FND subsystem. It is
      ' required and cannot change after insert.
      Dim MapCategoryCodeProp As CodePropertyInfo
      MapCategoryCodeProp = New CodePropertyInfo
      With MapCategoryCodeProp
        .Name = "MapCategoryCode"
        .ColumnName = "MAP_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Category"
        .Description = "Map Category Code"
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.PublicAccess
        ' These two parameters choose the code list; the same Type and Subsystem pair appears on
        ' the subcode below.
        .Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      mi.Add(MapCategoryCodeProp)

      ' Subcode whose allowed values depend on the chosen category code.
      Dim MapCategorySubcodeProp As CodePropertyInfo
      MapCategorySubcodeProp = New CodePropertyInfo
      With MapCategorySubcodeProp
        .Name = "MapCategorySubcode"
        .ColumnName = "MAP_CATEGORY_SUBCODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppSubcode)
        .Caption = "Map Category Subcode "
        .Description = "Map Category Subcode "
        ' The only property in this schema given a database fill priority.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Six
        .AccessModifier = AccessModifiers.PublicAccess
        .Parameters.Add(New CodeParameter("SubSystem", "FND", False))
        .Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
        ' The only parameter passed True as its third argument. Its value matches the
        ' MapCategoryCode column name, so the subcode lookup takes its CODE from that column.
        .Parameters.Add(New CodeParameter("CODE", "MAP_CATEGORY_CODE", True))
      End With
      mi.Add(MapCategorySubcodeProp)

      ' Optional auction type code from the AUCTION_TYPE_CODE list; available in advanced search.
      Dim AuctionTypeCodeProp As CodePropertyInfo
      AuctionTypeCodeProp = New CodePropertyInfo
      With AuctionTypeCodeProp
        .Name = "AuctionTypeCode"
        .ColumnName = "AUCTION_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Auction Type"
        .Description = "Auction Type Code"
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.PublicAccess
        .Parameters.Add(New CodeParameter("Type", "AUCTION_TYPE_CODE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      mi.Add(AuctionTypeCodeProp)

      ' Required map type code from the MAP_TYPE list, fixed after insert. ProductMapInfo also
      ' matches on it.
      Dim MapTypeCodeProp As CodePropertyInfo
      MapTypeCodeProp = New CodePropertyInfo
      With MapTypeCodeProp
        .Name = "MapTypeCode"
        .ColumnName = "MAP_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Type"
        .Description = ""
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.PublicAccess
        .Parameters.Add(New CodeParameter("Type", "MAP_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      mi.Add(MapTypeCodeProp)

      ' Optional auction item type code from AUCTION_ITEM_TYPE, read-only once the row exists.
      Dim AuctionItemTypeCodeProp As CodePropertyInfo
      AuctionItemTypeCodeProp = New CodePropertyInfo
      With AuctionItemTypeCodeProp
        .Name = "AuctionItemTypeCode"
        .ColumnName = "AUCTION_ITEM_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Auction Item Type"
        .Description = "Auction Item Type Code"
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.PublicAccess
        .Parameters.Add(New CodeParameter("Type", "AUCTION_ITEM_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      mi.Add(AuctionItemTypeCodeProp)

      ' Related product map object, limited by the occurrence settings to zero or one, and found
      ' by matching three properties of the item.
      Dim ProductMapInfoProp As ListPropertyInfo
      ProductMapInfoProp = New ListPropertyInfo
      With ProductMapInfoProp
        .Name = "ProductMapInfo"
        .Type = GetType(API.FundRaisingInfo.IFundRaisingEventProductMap)
        .PropertyType = PropertyTypeEnum.ObjectProperty
        .Caption = ""
        .Description = ""
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventProductMaps)
          .MinOccurs = 0
          .MaxOccurs = 1
          ' The product map id pair is the one passed True; the two code pairs below are passed
          ' False. All three propagate values with the All flag.
          .Add(New RelationshipPair("FundRaisingEventProductMapId", "FundRaisingEventProductMapId", True, ValuePropogationFlags.All))
          ' Category and map type codes are matched by the same names on both sides.
          .Add(New RelationshipPair("MapCategoryCode", "MapCategoryCode", False, ValuePropogationFlags.All))
          .Add(New RelationshipPair("MapTypeCode", "MapTypeCode", False, ValuePropogationFlags.All))
          ' Marked as a composition detail, the same type used for EventDetailInfo.
          .RelationshipType = RelationshipTypeEnum.CompositionDetail
        End With
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(ProductMapInfoProp)

      ' Related event detail object, zero or one, found through FundRaisingEventDetailId.
      Dim EventDetailInfoProp As ListPropertyInfo
      EventDetailInfoProp = New ListPropertyInfo
      With EventDetailInfoProp
        .Name = "EventDetailInfo"
        .Type = GetType(API.FundRaisingInfo.IFundRaisingEventDetail)
        .PropertyType = PropertyTypeEnum.ObjectProperty
        .Caption = ""
        .Description = ""
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventDetails)
          .MinOccurs = 0
          .MaxOccurs = 1
          ' The detail is matched on the required, update-locked detail id declared earlier.
          .Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.All))
          .RelationshipType = RelationshipTypeEnum.CompositionDetail
        End With
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(EventDetailInfoProp)

      ' Child components of this auction item, joined on the item's key.
      Dim FundRaisingAuctionItemComponentsProp As ListPropertyInfo
      FundRaisingAuctionItemComponentsProp = New ListPropertyInfo
      With FundRaisingAuctionItemComponentsProp
        .Name = "FundRaisingAuctionItemComponents"
        .Type = GetType(API.FundRaisingInfo.IFundRaisingAuctionItemComponents)
        .PropertyType = PropertyTypeEnum.ObjectProperty
        .Caption = "FundRaising Auction Item Components"
        .Description = "FundRaising Auction Item Components"
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingAuctionItemComponents)
          .MinOccurs = 0
          ' Unlike the two zero-or-one relationships above, which set MaxOccurs to 1, this one
          ' sets it to 0.
          .MaxOccurs = 0
          .Add(New RelationshipPair("FundRaisingAuctionItemId", "FundRaisingAuctionItemId", True, ValuePropogationFlags.All))
          ' A plain composition, unlike the composition-detail links above, with the auto-numbered
          ' key as its join.
          .RelationshipType = RelationshipTypeEnum.Composition
        End With
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(FundRaisingAuctionItemComponentsProp)


      ' The four code-list properties that follow are object values of type ICodeList and, unlike
      ' the table-backed entries, name no ColumnName.
      Dim Tax1CategoryCodeListProp As ObjectValuePropertyInfo
      Tax1CategoryCodeListProp = New ObjectValuePropertyInfo
      With Tax1CategoryCodeListProp
        .Name = "Tax1CategoryCodeList"
        .Type = GetType(ICodeList)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Tax1 Category Code List"
        .Description = "Tax1 Category Code List"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(Tax1CategoryCodeListProp)

      Dim Tax2CategoryCodeListProp As ObjectValuePropertyInfo
      Tax2CategoryCodeListProp = New ObjectValuePropertyInfo
      With Tax2CategoryCodeListProp
        .Name = "Tax2CategoryCodeList"
        .Type = GetType(ICodeList)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Tax2 Category Code List"
        .Description = "Tax2 Category Code List"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(Tax2CategoryCodeListProp)

      Dim MapCategoryCodeListProp As ObjectValuePropertyInfo
      MapCategoryCodeListProp = New ObjectValuePropertyInfo
      With MapCategoryCodeListProp
        .Name = "MapCategoryCodeList"
        .Type = GetType(ICodeList)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Map Category Code List"
        .Description = "Map Category Code List"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(MapCategoryCodeListProp)

      ' Auction type code list object, declared like the two tax lists and the map category list.
      Dim AuctionTypeCodeListProp As ObjectValuePropertyInfo
      AuctionTypeCodeListProp = New ObjectValuePropertyInfo
      With AuctionTypeCodeListProp
        .Name = "AuctionTypeCodeList"
        .Type = GetType(ICodeList)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Type Code List"
        .Description = "AuctionTypeCodeList"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(AuctionTypeCodeListProp)

      ' String properties for the auction type's code value and icon. Like the code lists, they
      ' name no column.
      Dim AuctionTypeCodeValueProp As StringValuePropertyInfo
      AuctionTypeCodeValueProp = New StringValuePropertyInfo
      With AuctionTypeCodeValueProp
        .Name = "AuctionTypeCodeValue"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Type Code Value"
        .Description = "Auction Type Code Value"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(AuctionTypeCodeValueProp)

      ' Auction type icon text, with no column and no length limit set.
      Dim AuctionTypeIconProp As StringValuePropertyInfo
      AuctionTypeIconProp = New StringValuePropertyInfo
      With AuctionTypeIconProp
        .Name = "AuctionTypeIcon"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataStoreDataProperty
        .Caption = "Auction Type Icon"
        .Description = "Auction Type Icon"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
      End With
      mi.Add(AuctionTypeIconProp)

      ' The schema joins Schemas only after every property has been added, so the collection never
      ' sees a partly built schema.
      Me.Schemas.Add(mi)
    End Sub
#End Region

#Region " UI Design "
    ''' <summary>
    ''' Returns property descriptors for the item type, not the collection. Shadows hides any
    ''' inherited shared function with this name.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim mi As System.Reflection.MethodInfo

      ' The item interface is resolved through the same application lookup as in InitializeClass,
      ' so the descriptors match the type that items actually use.
      Dim APIType = Global.App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingAuctionItem))
      ' Looks for a public static PropertyDescriptors method on that type or its base classes;
      ' FlattenHierarchy is what makes inherited statics visible.
      mi = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)

      ' With no such method, the standard TypeDescriptor view of the item type is returned
      ' instead.
      If mi Is Nothing Then
        Return TypeDescriptor.GetProperties(APIType)
      Else
        ' Called with no instance and no arguments because the method found is static and takes no
        ' parameters; its Object result is converted to the declared return type.
        Return mi.Invoke(Nothing, Nothing)
      End If
    End Function
#End Region

  End Class
End Namespace

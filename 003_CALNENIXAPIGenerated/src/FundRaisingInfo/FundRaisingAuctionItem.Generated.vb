' Presents one fund-raising auction item as typed properties, most of which read and write named
' fields through the Getter and Setter inherited from BusinessObject. The constructors hand their
' container, data row, schema or serialization data straight to the base, which holds the item's
' state. PropertyDescriptors builds the bindable property list for data binding, in a fixed order.
' Each code-typed field has two properties: an ICode property and a String companion that reads
' the field's text form and writes by resolving text against the current code's list. The code
' lists, the auction type value and the icon are kept in plain fields rather than in base fields.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo 
	''' <summary>
	'''Auction Item.
	''' </summary>
	<Description("Fund Raising Auction Item")> _ 
	<Serializable()> _ 
	Public Class FundRaisingAuctionItem
		Inherits BusinessObject
		Implements IFundRaisingAuctionItem

'			[BEGIN CLASS POINTERS]
		Friend _Tax1CategoryCodeList As ICodeList
		''' <summary>
		''' Nothing in this class assigns these Friend code-list fields, so the matching read-only
		''' list properties return Nothing until code in the same assembly stores a list.
		''' </summary>
		Friend _Tax2CategoryCodeList As ICodeList
		Friend _MapCategoryCodeList As ICodeList
'			[END CLASS POINTERS]

		Public Sub New()
			' Creates a detached item whose state is set up entirely by the base parameterless
			' constructor.
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the item belongs to the container but has no backing
			' data row yet.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			' Binds the item to an existing data row owned by the container, so property reads and
			' writes go through that row's fields.
			MyBase.New(Container, Row)
		End Sub
		
		Public Sub New(ByVal Schema As ISchema)
			' Builds the item from a schema alone, with neither container nor row.
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor for the Serializable class; the base rebuilds the state from
		''' info.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Names the collection type that holds these items, so base code that needs the
				' container type can get it without knowing this class.
				Return GetType(FundRaisingAuctionItems)
			End Get
		End Property

		''' <summary>
		''' Returns the property descriptors used for binding and code generation, filtered by an
		''' attribute and ordered by the name list below.
		''' </summary>
		Public Shared Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection

			' Declaring the bound as 36 gives 37 slots, indexes 0 through 36, one per name
			' assigned below; adding a property to the order means raising this bound as well.
			Dim sortOrder(36) as String
			' This single-element attribute array is the filter passed to GetProperties, and it
			' holds BindableAttribute(True).
			Dim at(0) As Attribute

			'base property only
			at(0) = New BindableAttribute(True)

			'define property sort sequence for code generation
			sortOrder(0) = "FundRaisingAuctionItemId"
			' Names are interface property names; a misspelt or removed name simply matches no
			' descriptor, and properties not listed here are placed after the listed ones.
			sortOrder(1) = "FundRaisingEventDetailId"
			sortOrder(2) = "MapCategoryCode"
			sortOrder(3) = "MapCategorySubcode"
			sortOrder(4) = "OrganizationId"
			sortOrder(5) = "OrganizationUnitId"
			sortOrder(6) = "CatalogName"
			sortOrder(7) = "CatalogNumber"
			sortOrder(8) = "AuctionTypeCode"
			sortOrder(9) = "StartingBidAmount"
			sortOrder(10) = "MinBidAmount"
			sortOrder(11) = "MinRaiseAmount"
			sortOrder(12) = "GuaranteedBidAmount"
			sortOrder(13) = "SoldPriceAmount"
			sortOrder(14) = "TaxableFlag"
			sortOrder(15) = "SetupConfiguration"
			sortOrder(16) = "AddedBy"
			sortOrder(17) = "AddedOn"
			sortOrder(18) = "ChangedBy"
			sortOrder(19) = "ChangedOn"
			sortOrder(20) = "ConcurrencyId"
			sortOrder(21) = "ImageUrl"
			sortOrder(22) = "FundRaisingEventProductMapId"
			sortOrder(23) = "MapTypeCode"
			sortOrder(24) = "AuctionItemName"
			sortOrder(25) = "AuctionItemNameExtended"
			sortOrder(26) = "AuctionItemDescription"
			sortOrder(27) = "FairMarketValue"
			sortOrder(28) = "SpecialTaxableFlag"
			sortOrder(29) = "PrimarySearchGroup"
			sortOrder(30) = "FundRaisingEventMasterId"
			sortOrder(31) = "LongDescription"
			sortOrder(32) = "AuctionItemTypeCode"
			sortOrder(33) = "WordedValue"
			sortOrder(34) = "FundRaisingEventRegistrantId"
			sortOrder(35) = "ProductId"
			sortOrder(36) = "WebEnabledFlag"


			' Descriptors come from the type that App resolves for IFundRaisingAuctionItem, looked
			' up through the type cache, not from this class directly.
			' PropertyDescriptorCollection.Sort then returns a new collection in sortOrder order,
			' with unlisted properties sorted alphabetically after them.
			Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingAuctionItem)), at).Sort(sortOrder)

		End Function
		
#Region " Generated "


		Public Overridable Property FundRaisingAuctionItemId As Long Implements IFundRaisingAuctionItem.FundRaisingAuctionItemId
			Get 
				' Every property keys its field by a string that must match the base field name
				' exactly. CType returns 0 for a Long when Getter gives Nothing, and it throws
				' InvalidCastException when the stored value cannot convert.
				Return CType(Getter("FundRaisingAuctionItemId"), Long)
			End Get
			Set 
				Setter("FundRaisingAuctionItemId", Value)
			End Set		
		End Property		

		Public Overridable Property FundRaisingEventDetailId As Long Implements IFundRaisingAuctionItem.FundRaisingEventDetailId
			Get 
				Return CType(Getter("FundRaisingEventDetailId"), Long)
			End Get
			Set 
				Setter("FundRaisingEventDetailId", Value)
			End Set		
		End Property		

		''' <summary>
		''' Hidden from binding, since an ICode object does not bind as text; the String companion
		''' below exposes the same field in bindable form.
		''' </summary>
		<System.ComponentModel.Bindable(False)> _
		Public Overridable Property MapCategoryCode As ICode Implements IFundRaisingAuctionItem.MapCategoryCode
			Get 
				Return CType(Getter("MapCategoryCode"), ICode)
			End Get
			Set 
				Setter("MapCategoryCode", Value)
			End Set		
		End Property		

		Public Property MapCategoryCodeString As String
			Get 
				' The extra True argument asks Getter for the field's value in the form this code
				' casts to String, so the text comes from the same stored field as the ICode
				' property.
				Return CType(Getter("MapCategoryCode", True), String)
			End Get
			Set (value As String)
				' The text is resolved through the list of the code already held, so
				' MapCategoryCode must be set before this setter is used. For example, setting "A"
				' looks "A" up in that list and stores the matching code object.
				MapCategoryCode = MapCategoryCode.List(Value).ToCodeObject
			End Set		
		End Property		

		<System.ComponentModel.Bindable(False)> _
		Public Overridable Property MapCategorySubcode As ICode Implements IFundRaisingAuctionItem.MapCategorySubcode
			Get 
				Return CType(Getter("MapCategorySubcode"), ICode)
			End Get
			Set 
				Setter("MapCategorySubcode", Value)
			End Set		
		End Property		

		Public Property MapCategorySubcodeString As String
			Get 
				' Reads the subcode field in text form, as the category companion does.
				Return CType(Getter("MapCategorySubcode", True), String)
			End Get
			Set (value As String)
				' Needs an existing MapCategorySubcode, because that code's List resolves the new
				' text into a code object.
				MapCategorySubcode = MapCategorySubcode.List(Value).ToCodeObject
			End Set		
		End Property		

		Public Overridable ReadOnly Property Tax1CategoryCodeList As ICodeList Implements IFundRaisingAuctionItem.Tax1CategoryCodeList
			Get 
				' Plain field read; returns whatever list was last stored in the Friend field, or
				' Nothing.
				Return _Tax1CategoryCodeList
			End Get
		End Property		

		Public Overridable ReadOnly Property Tax2CategoryCodeList As ICodeList Implements IFundRaisingAuctionItem.Tax2CategoryCodeList
			Get 
				Return _Tax2CategoryCodeList
			End Get
		End Property		

		Public Overridable ReadOnly Property MapCategoryCodeList As ICodeList Implements IFundRaisingAuctionItem.MapCategoryCodeList
			Get 
				Return _MapCategoryCodeList
			End Get
		End Property		

		Public Overridable Property OrganizationId As String Implements IFundRaisingAuctionItem.OrganizationId
			Get 
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set 
				Setter("OrganizationId", Value)
			End Set		
		End Property		

		Public Overridable Property OrganizationUnitId As String Implements IFundRaisingAuctionItem.OrganizationUnitId
			Get 
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set 
				Setter("OrganizationUnitId", Value)
			End Set		
		End Property		

		Public Overridable Property CatalogName As String Implements IFundRaisingAuctionItem.CatalogName
			Get 
				Return CType(Getter("CatalogName"), String)
			End Get
			Set 
				Setter("CatalogName", Value)
			End Set		
		End Property		

		Public Overridable Property CatalogNumber As String Implements IFundRaisingAuctionItem.CatalogNumber
			Get 
				Return CType(Getter("CatalogNumber"), String)
			End Get
			Set 
				Setter("CatalogNumber", Value)
			End Set		
		End Property		

		<System.ComponentModel.Bindable(False)> _
		Public Overridable Property AuctionTypeCode As ICode Implements IFundRaisingAuctionItem.AuctionTypeCode
			Get 
				Return CType(Getter("AuctionTypeCode"), ICode)
			End Get
			Set 
				Setter("AuctionTypeCode", Value)
			End Set		
		End Property		

		Public Property AuctionTypeCodeString As String
			Get 
				' Text form of the auction type code, taken from the same stored field.
				Return CType(Getter("AuctionTypeCode", True), String)
			End Get
			Set (value As String)
				' Resolves the text through the current AuctionTypeCode's list, so a code must
				' already be present before this is set.
				AuctionTypeCode = AuctionTypeCode.List(Value).ToCodeObject
			End Set		
		End Property		

		Public Overridable Property StartingBidAmount As Decimal Implements IFundRaisingAuctionItem.StartingBidAmount
			Get 
				' Amounts are Decimal, so currency values keep exact digits; a missing value reads
				' as 0.
				Return CType(Getter("StartingBidAmount"), Decimal)
			End Get
			Set 
				Setter("StartingBidAmount", Value)
			End Set		
		End Property		

		Public Overridable Property MinBidAmount As Decimal Implements IFundRaisingAuctionItem.MinBidAmount
			Get 
				Return CType(Getter("MinBidAmount"), Decimal)
			End Get
			Set 
				Setter("MinBidAmount", Value)
			End Set		
		End Property		

		Public Overridable Property MinRaiseAmount As Decimal Implements IFundRaisingAuctionItem.MinRaiseAmount
			Get 
				Return CType(Getter("MinRaiseAmount"), Decimal)
			End Get
			Set 
				Setter("MinRaiseAmount", Value)
			End Set		
		End Property		

		Public Overridable Property GuaranteedBidAmount As Decimal Implements IFundRaisingAuctionItem.GuaranteedBidAmount
			Get 
				Return CType(Getter("GuaranteedBidAmount"), Decimal)
			End Get
			Set 
				Setter("GuaranteedBidAmount", Value)
			End Set		
		End Property		

		Public Overridable Property SoldPriceAmount As Decimal Implements IFundRaisingAuctionItem.SoldPriceAmount
			Get 
				Return CType(Getter("SoldPriceAmount"), Decimal)
			End Get
			Set 
				Setter("SoldPriceAmount", Value)
			End Set		
		End Property		

		Public Overridable Property TaxableFlag As Boolean Implements IFundRaisingAuctionItem.TaxableFlag
			Get 
				' A stored Nothing reads as False through CType.
				Return CType(Getter("TaxableFlag"), Boolean)
			End Get
			Set 
				Setter("TaxableFlag", Value)
			End Set		
		End Property		

		Public Overridable Property SetupConfiguration As String Implements IFundRaisingAuctionItem.SetupConfiguration
			Get 
				Return CType(Getter("SetupConfiguration"), String)
			End Get
			Set 
				Setter("SetupConfiguration", Value)
			End Set		
		End Property		

		''' <summary>
		''' The audit fields have no setter here, so their values can change only through the base
		''' object or its row.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingAuctionItem.AddedBy
			Get 
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property		

		Public Overridable ReadOnly Property AddedOn As DateTime Implements IFundRaisingAuctionItem.AddedOn
			Get 
				Return CType(Getter("AddedOn"), DateTime)
			End Get
		End Property		

		Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingAuctionItem.ChangedBy
			Get 
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property		

		Public Overridable ReadOnly Property ChangedOn As DateTime Implements IFundRaisingAuctionItem.ChangedOn
			Get 
				Return CType(Getter("ChangedOn"), DateTime)
			End Get
		End Property		

		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingAuctionItem.ConcurrencyId
			Get 
				' Read-only version counter kept in the base fields; this class never writes it.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property		

		Public Overridable Property ImageUrl As String Implements IFundRaisingAuctionItem.ImageUrl
			Get 
				Return CType(Getter("ImageUrl"), String)
			End Get
			Set 
				Setter("ImageUrl", Value)
			End Set		
		End Property		

		Public Overridable Property FundRaisingEventProductMapId As Long Implements IFundRaisingAuctionItem.FundRaisingEventProductMapId
			Get 
				Return CType(Getter("FundRaisingEventProductMapId"), Long)
			End Get
			Set 
				Setter("FundRaisingEventProductMapId", Value)
			End Set		
		End Property		

		Public Overridable ReadOnly Property ProductMapInfo As IFundRaisingEventProductMap Implements IFundRaisingAuctionItem.ProductMapInfo
			Get 
				' The related product map is fetched by name through Getter. The name is not in
				' sortOrder, so its descriptor sorts after the listed ones.
				Return CType(Getter("ProductMapInfo"), IFundRaisingEventProductMap)
			End Get
		End Property		

		Public Overridable ReadOnly Property EventDetailInfo As IFundRaisingEventDetail Implements IFundRaisingAuctionItem.EventDetailInfo
			Get 
				' The related event detail object is read the same way, by name, and cannot be set
				' here.
				Return CType(Getter("EventDetailInfo"), IFundRaisingEventDetail)
			End Get
		End Property		

		<System.ComponentModel.Bindable(False)> _
		Public Overridable Property MapTypeCode As ICode Implements IFundRaisingAuctionItem.MapTypeCode
			Get 
				Return CType(Getter("MapTypeCode"), ICode)
			End Get
			Set 
				Setter("MapTypeCode", Value)
			End Set		
		End Property		

		Public Property MapTypeCodeString As String
			Get 
				' Text form of the map type code, taken from the same stored field.
				Return CType(Getter("MapTypeCode", True), String)
			End Get
			Set (value As String)
				' Resolves the text through the current MapTypeCode's list, so that code must
				' already be set.
				MapTypeCode = MapTypeCode.List(Value).ToCodeObject
			End Set		
		End Property		

		Public Overridable Property AuctionItemName As String Implements IFundRaisingAuctionItem.AuctionItemName
			Get 
				Return CType(Getter("AuctionItemName"), String)
			End Get
			Set 
				Setter("AuctionItemName", Value)
			End Set		
		End Property		

		Public Overridable Property AuctionItemNameExtended As String Implements IFundRaisingAuctionItem.AuctionItemNameExtended
			Get 
				Return CType(Getter("AuctionItemNameExtended"), String)
			End Get
			Set 
				Setter("AuctionItemNameExtended", Value)
			End Set		
		End Property		

		Public Overridable Property AuctionItemDescription As String Implements IFundRaisingAuctionItem.AuctionItemDescription
			Get 
				Return CType(Getter("AuctionItemDescription"), String)
			End Get
			Set 
				Setter("AuctionItemDescription", Value)
			End Set		
		End Property		

		Public Overridable Property FairMarketValue As Decimal Implements IFundRaisingAuctionItem.FairMarketValue
			Get 
				Return CType(Getter("FairMarketValue"), Decimal)
			End Get
			Set 
				Setter("FairMarketValue", Value)
			End Set		
		End Property		

		Public Overridable Property SpecialTaxableFlag As Boolean Implements IFundRaisingAuctionItem.SpecialTaxableFlag
			Get 
				Return CType(Getter("SpecialTaxableFlag"), Boolean)
			End Get
			Set 
				Setter("SpecialTaxableFlag", Value)
			End Set		
		End Property		

		Public Overridable Property PrimarySearchGroup As String Implements IFundRaisingAuctionItem.PrimarySearchGroup
			Get 
				Return CType(Getter("PrimarySearchGroup"), String)
			End Get
			Set 
				Setter("PrimarySearchGroup", Value)
			End Set		
		End Property		

		Public Overridable Property FundRaisingEventMasterId As Long Implements IFundRaisingAuctionItem.FundRaisingEventMasterId
			Get 
				Return CType(Getter("FundRaisingEventMasterId"), Long)
			End Get
			Set 
				Setter("FundRaisingEventMasterId", Value)
			End Set		
		End Property		

		Public Overridable Property LongDescription As String Implements IFundRaisingAuctionItem.LongDescription
			Get 
				Return CType(Getter("LongDescription"), String)
			End Get
			Set 
				Setter("LongDescription", Value)
			End Set		
		End Property		

		Public Overridable Property AuctionItemTypeCode As ICode Implements IFundRaisingAuctionItem.AuctionItemTypeCode
			Get 
				Return CType(Getter("AuctionItemTypeCode"), ICode)
			End Get
			Set 
				Setter("AuctionItemTypeCode", Value)
			End Set		
		End Property		

		Public Property AuctionItemTypeCodeString As String
			Get 
				' Text form of the auction item type code.
				Return CType(Getter("AuctionItemTypeCode", True), String)
			End Get
			Set (value As String)
				' Uses the list of the AuctionItemTypeCode already held, so a code must be present
				' before assigning text.
				AuctionItemTypeCode = AuctionItemTypeCode.List(Value).ToCodeObject
			End Set		
		End Property		

		Public Overridable Property WordedValue As String Implements IFundRaisingAuctionItem.WordedValue
			Get 
				Return CType(Getter("WordedValue"), String)
			End Get
			Set 
				Setter("WordedValue", Value)
			End Set		
		End Property		

		Public Overridable Property FundRaisingEventRegistrantId As Long Implements IFundRaisingAuctionItem.FundRaisingEventRegistrantId
			Get 
				Return CType(Getter("FundRaisingEventRegistrantId"), Long)
			End Get
			Set 
				Setter("FundRaisingEventRegistrantId", Value)
			End Set		
		End Property		

		Public Overridable ReadOnly Property FundRaisingAuctionItemComponents As IFundRaisingAuctionItemComponents Implements IFundRaisingAuctionItem.FundRaisingAuctionItemComponents
			Get 
				' The component collection is read-only; callers change its members rather than
				' replacing it.
				Return CType(Getter("FundRaisingAuctionItemComponents"), IFundRaisingAuctionItemComponents)
			End Get
		End Property		

		Public Overridable Property ProductId As Long Implements IFundRaisingAuctionItem.ProductId
			Get 
				Return CType(Getter("ProductId"), Long)
			End Get
			Set 
				Setter("ProductId", Value)
			End Set		
		End Property		

		Public Overridable Property WebEnabledFlag As Boolean Implements IFundRaisingAuctionItem.WebEnabledFlag
			Get 
				Return CType(Getter("WebEnabledFlag"), Boolean)
			End Get
			Set 
				Setter("WebEnabledFlag", Value)
			End Set		
		End Property		


	''' <summary>
	''' Starting at String.Empty means these getters return an empty string rather than Nothing
	''' before anything is assigned.
	''' </summary>
	Friend _AuctionTypeCodeValue As String = String.Empty
	Friend _AuctionTypeIcon As String = String.Empty

	Public Overridable ReadOnly Property AuctionTypeCodeList As ICodeList Implements IFundRaisingAuctionItem.AuctionTypeCodeList
	Get 
			' Returns the Friend list field declared just below; this class never assigns it.
			Return _AuctionTypeCodeList
	End Get
	End Property
	Friend _AuctionTypeCodeList As ICodeList

	Public Overridable Property AuctionTypeCodeValue As String Implements IFundRaisingAuctionItem.AuctionTypeCodeValue
	Get 
		' Kept in an ordinary field rather than through Setter, so the value does not pass through
		' the base field store.
		Return _AuctionTypeCodeValue
	End Get
	Set (value As String)
		' Assignment just replaces the field, with no lookup against AuctionTypeCodeList.
		_AuctionTypeCodeValue = Value
	End Set
	End Property

	Public Overridable ReadOnly Property AuctionTypeIcon As String Implements IFundRaisingAuctionItem.AuctionTypeIcon
	Get 
			' Read-only outside the assembly; the icon stays String.Empty unless assembly code
			' sets the Friend field.
			Return _AuctionTypeIcon
	End Get
	End Property
#End Region
	End Class 
End Namespace

' Represents one advertising product as a business object whose stored fields are read and written
' through the inherited Getter and Setter, keyed by field name. Each code-valued field has two
' forms: an ICode property, and a String companion that looks the code up in the current code's
' List and assigns the result through the ICode property. Some values sit in Friend fields that
' other code in the same assembly must fill in, so they stay at their defaults until it does. Both
' filtering methods throw in this class. The shared PropertyDescriptors function gives data
' binding a fixed column order.
Option Strict On

Imports System.ComponentModel

Namespace AdvertisingInfo

	<Serializable()> _
	<Description("Advertising Product")> _
	Public Class AdvertisingProduct
		Inherits Core.BusinessObject
		Implements API.AdvertisingInfo.IAdvertisingProduct

#Region " ** Business Methods - Base Layer Overrides"

		''' <summary>
		''' Parameterless constructor; like the four below it, it only forwards to the matching base
		''' constructor and adds no state of its own.
		''' </summary>
		Public Sub New()
			MyBase.new()
		End Sub

		Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Builds the object from an existing DataRow inside a container collection, so field
		''' values come from that row rather than from defaults.
		''' </summary>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor that the Serializable attribute needs; the base class
		''' restores the stored field values from info.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
						  ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Tells the base layer that AdvertisingProducts is the collection type holding instances
		''' of this class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(AdvertisingProducts)
			End Get
		End Property

#End Region

#Region " ** Generated Properties"

		''' <summary>
		''' Typed accessor over the stored field of the same name; if Getter returns Nothing, CLng
		''' yields 0, and the Boolean properties below yield False through CBool in the same case.
		''' </summary>
		Public Overridable Property ProductId() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.ProductId
			Get
				Return CLng(Getter("ProductId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ProductId", Value)
			End Set
		End Property

		Public Overridable Property RequiresContractFlag() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.RequiresContractFlag
			Get
				Return CBool(Getter("RequiresContractFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("RequiresContractFlag", Value)
			End Set
		End Property

		Public Overridable Property IncludeInPgPlanFlag() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.IncludeInPgPlanFlag
			Get
				Return CBool(Getter("IncludeInPgPlanFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("IncludeInPgPlanFlag", Value)
			End Set
		End Property

		Public Overridable Property IncludeInPercentFeeFlag() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.IncludeInPercentFeeFlag
			Get
				Return CBool(Getter("IncludeInPercentFeeFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("IncludeInPercentFeeFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so callers
		''' can only read them and any change must come through the base layer.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements API.AdvertisingInfo.IAdvertisingProduct.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements API.AdvertisingInfo.IAdvertisingProduct.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements API.AdvertisingInfo.IAdvertisingProduct.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' Read-only, so callers cannot alter the concurrency value; it is part of the stored
		''' fields and is listed in PropertyDescriptors.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		''' <summary>
		''' Related-object properties such as this one are read-only casts of whatever Getter
		''' returns for the key; none of them appears in PropertyDescriptors.
		''' </summary>
		Public Overridable ReadOnly Property AdSize() As API.AdvertisingInfo.IAdvertisingAdSize Implements API.AdvertisingInfo.IAdvertisingProduct.AdSize
			Get
				Return CType(Getter("AdSize"), API.AdvertisingInfo.IAdvertisingAdSize)
			End Get
		End Property

		Public Overridable ReadOnly Property AssociatedProductInfo() As API.ProductInfo.IProduct Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductInfo
			Get
				Return CType(Getter("AssociatedProductInfo"), API.ProductInfo.IProduct)
			End Get
		End Property

		Public Overridable ReadOnly Property AdType() As API.AdvertisingInfo.IAdvertisingAdType Implements API.AdvertisingInfo.IAdvertisingProduct.AdType
			Get
				Return CType(Getter("AdType"), API.AdvertisingInfo.IAdvertisingAdType)
			End Get
		End Property

		Public Overridable ReadOnly Property AdColorWebMediaInfo() As API.AdvertisingInfo.IAdvertisingAdColorWebmedia Implements API.AdvertisingInfo.IAdvertisingProduct.AdColorWebMediaInfo
			Get
				Return CType(Getter("AdColorWebMediaInfo"), API.AdvertisingInfo.IAdvertisingAdColorWebmedia)
			End Get
		End Property

		Public Overridable ReadOnly Property AdPremiumPositionInfo() As API.AdvertisingInfo.IAdvertisingPremiumPosition Implements API.AdvertisingInfo.IAdvertisingProduct.AdPremiumPositionInfo
			Get
				Return CType(Getter("AdPremiumPositionInfo"), API.AdvertisingInfo.IAdvertisingPremiumPosition)
			End Get
		End Property

		''' <summary>
		''' Stored code value; AssociatedProductTypeCodeString below is its text view and writes
		''' back through this setter.
		''' </summary>
		Public Overridable Property AssociatedProductTypeCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductTypeCode
			Get
				Return CType(Getter("AssociatedProductTypeCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("AssociatedProductTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' The getter passes True as a second argument to Getter, which is the only difference from
		''' the ICode getter; the result is converted with CStr.
		''' </summary>
		Public Property AssociatedProductTypeCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductTypeCodeString
			Get
				Return CStr(Getter("AssociatedProductTypeCode", True))
			End Get
			Set(ByVal Value As String)
				' Looks Value up in the List of the code currently held, converts the match with
				' ToCodeObject and assigns it through the ICode property, so the current code must
				' be non-null before the string form is set. The other String companions set their
				' codes the same way.
				AssociatedProductTypeCode = AssociatedProductTypeCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' The three restricted quantities are stored independently; for example, setting sale to
		''' 10 and sold to 4 leaves RestrictedRemainingForSaleQuantity unchanged until it is set
		''' itself, because no property here computes it.
		''' </summary>
		Public Overridable Property RestrictedSaleQuantity() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.RestrictedSaleQuantity
			Get
				Return CLng(Getter("RestrictedSaleQuantity"))
			End Get
			Set(ByVal Value As Long)
				Setter("RestrictedSaleQuantity", Value)
			End Set
		End Property

		Public Overridable Property RestrictedSoldQuantity() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.RestrictedSoldQuantity
			Get
				Return CLng(Getter("RestrictedSoldQuantity"))
			End Get
			Set(ByVal Value As Long)
				Setter("RestrictedSoldQuantity", Value)
			End Set
		End Property

		Public Overridable Property RestrictedRemainingForSaleQuantity() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.RestrictedRemainingForSaleQuantity
			Get
				Return CLng(Getter("RestrictedRemainingForSaleQuantity"))
			End Get
			Set(ByVal Value As Long)
				Setter("RestrictedRemainingForSaleQuantity", Value)
			End Set
		End Property

		Public Overridable Property AdTypeCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.AdTypeCode
			Get
				Return CType(Getter("AdTypeCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("AdTypeCode", Value)
			End Set
		End Property

		Public Property AdTypeCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AdTypeCodeString
			Get
				Return CStr(Getter("AdTypeCode", True))
			End Get
			Set(ByVal Value As String)
				' Same lookup pattern as AssociatedProductTypeCodeString: the new code is found by
				' text in the current AdTypeCode's list, then stored through AdTypeCode.
				AdTypeCode = AdTypeCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property AdSizeCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.AdSizeCode
			Get
				Return CType(Getter("AdSizeCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("AdSizeCode", Value)
			End Set
		End Property

		Public Property AdSizeCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AdSizeCodeString
			Get
				Return CStr(Getter("AdSizeCode", True))
			End Get
			Set(ByVal Value As String)
				AdSizeCode = AdSizeCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property AdColorWebmediaCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.AdColorWebmediaCode
			Get
				Return CType(Getter("AdColorWebmediaCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("AdColorWebmediaCode", Value)
			End Set
		End Property

		Public Property AdColorWebmediaCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AdColorWebmediaCodeString
			Get
				Return CStr(Getter("AdColorWebmediaCode", True))
			End Get
			Set(ByVal Value As String)
				AdColorWebmediaCode = AdColorWebmediaCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property AdPremiumPositionCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.AdPremiumPositionCode
			Get
				Return CType(Getter("AdPremiumPositionCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("AdPremiumPositionCode", Value)
			End Set
		End Property

		Public Property AdPremiumPositionCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AdPremiumPositionCodeString
			Get
				Return CStr(Getter("AdPremiumPositionCode", True))
			End Get
			Set(ByVal Value As String)
				AdPremiumPositionCode = AdPremiumPositionCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' Returns the Friend field below rather than a stored value, so it reflects only what code
		''' in this assembly has assigned; it starts as String.Empty, not Nothing.
		''' </summary>
		Public Overridable ReadOnly Property AssociatedParentProduct() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedParentProduct
			Get
				Return _AssociatedParentProduct
			End Get
		End Property

		''' <summary>
		''' Friend backing fields like this one are not passed to Setter, so assigning them goes
		''' around whatever tracking the base layer does in Setter.
		''' </summary>
		Friend _AssociatedParentProduct As String = String.Empty

		Public Overridable ReadOnly Property AssociatedProductCode() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductCode
			Get
				Return _AssociatedProductCode
			End Get
		End Property

		Friend _AssociatedProductCode As String = String.Empty

		Public Overridable ReadOnly Property AssociatedProductShortName() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductShortName
			Get
				Return _AssociatedProductShortName
			End Get
		End Property

		Friend _AssociatedProductShortName As String = String.Empty

		Public Overridable ReadOnly Property AssociatedProductStatusCode() As String Implements API.AdvertisingInfo.IAdvertisingProduct.AssociatedProductStatusCode
			Get
				Return _AssociatedProductStatusCode
			End Get
		End Property

		Friend _AssociatedProductStatusCode As String = String.Empty

		''' <summary>
		''' Stored invoice rule code; InvoiceRuleCodeString follows the same text-lookup pattern as
		''' the other code companions.
		''' </summary>
		Public Overridable Property InvoiceRuleCode() As Core.ICode Implements API.AdvertisingInfo.IAdvertisingProduct.InvoiceRuleCode
			Get
				Return CType(Getter("InvoiceRuleCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("InvoiceRuleCode", Value)
			End Set
		End Property

		Public Property InvoiceRuleCodeString() As String Implements API.AdvertisingInfo.IAdvertisingProduct.InvoiceRuleCodeString
			Get
				Return CStr(Getter("InvoiceRuleCode", True))
			End Get
			Set(ByVal Value As String)
				InvoiceRuleCode = InvoiceRuleCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property UseAdvertisingRateCardPricingFlag() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.UseAdvertisingRateCardPricingFlag
			Get
				Return CBool(Getter("UseAdvertisingRateCardPricingFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("UseAdvertisingRateCardPricingFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Stored as Long and listed in PropertyDescriptors like the other numeric fields; this
		''' class never uses it to order anything.
		''' </summary>
		Public Overridable Property ReportSortOrder() As Long Implements API.AdvertisingInfo.IAdvertisingProduct.ReportSortOrder
			Get
				Return CLng(Getter("ReportSortOrder"))
			End Get
			Set(ByVal Value As Long)
				Setter("ReportSortOrder", Value)
			End Set
		End Property

		Public Overridable Property PercentFeeFlag() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.PercentFeeFlag
			Get
				Return CBool(Getter("PercentFeeFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("PercentFeeFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Backed by a Friend Boolean that defaults to False, so it reports False until code in
		''' this assembly sets it. The three flags below behave the same way.
		''' </summary>
		Public Overridable ReadOnly Property IsARestrictedSaleQuantityProduct() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.IsARestrictedSaleQuantityProduct
			Get
				Return _IsARestrictedSaleQuantityProduct
			End Get
		End Property

		Friend _IsARestrictedSaleQuantityProduct As Boolean

		Public Overridable ReadOnly Property MediaIsIssueBased() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.MediaIsIssueBased
			Get
				Return _MediaIsIssueBased
			End Get
		End Property

		Friend _MediaIsIssueBased As Boolean

		Public Overridable ReadOnly Property MediaIsTermBased() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.MediaIsTermBased
			Get
				Return _MediaIsTermBased
			End Get
		End Property

		Friend _MediaIsTermBased As Boolean

		Public Overridable ReadOnly Property IsPremiumPositionProduct() As Boolean Implements API.AdvertisingInfo.IAdvertisingProduct.IsPremiumPositionProduct
			Get
				Return _IsPremiumPositionProduct
			End Get
		End Property

		Friend _IsPremiumPositionProduct As Boolean

		''' <summary>
		''' The unfiltered view list comes from Getter, while
		''' FilteredAdvertisingProductQuantityByIssueViewList below is a separate Friend field, so
		''' the two are not kept in step here.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingProductQuantityByIssueViewList() As API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList Implements API.AdvertisingInfo.IAdvertisingProduct.AdvertisingProductQuantityByIssueViewList
			Get
				Return CType(Getter("AdvertisingProductQuantityByIssueViewList"), API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList)
			End Get
		End Property

		Public Overridable ReadOnly Property VolumeCodeList() As Core.ICodeList Implements API.AdvertisingInfo.IAdvertisingProduct.VolumeCodeList
			Get
				Return _VolumeCodeList
			End Get
		End Property

		''' <summary>
		''' Defaults to Nothing until assigned by code in this assembly; SupplementCodeList below
		''' behaves the same way.
		''' </summary>
		Friend _VolumeCodeList As Core.ICodeList

		Public Overridable ReadOnly Property SupplementCodeList() As Core.ICodeList Implements API.AdvertisingInfo.IAdvertisingProduct.SupplementCodeList
			Get
				Return _SupplementCodeList
			End Get
		End Property

		Friend _SupplementCodeList As Core.ICodeList

		Public Overridable ReadOnly Property FilteredAdvertisingProductQuantityByIssueViewList() As API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList Implements API.AdvertisingInfo.IAdvertisingProduct.FilteredAdvertisingProductQuantityByIssueViewList
			Get
				Return _FilteredAdvertisingProductQuantityByIssueViewList
			End Get
		End Property

		''' <summary>
		''' Remains Nothing unless assigned elsewhere in the assembly, because
		''' FilterAdvertisingProductQuantityByIssueViewList throws here and never fills it.
		''' </summary>
		Friend _FilteredAdvertisingProductQuantityByIssueViewList As API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList

#End Region

#Region " ** Generated Methods"

		''' <summary>
		''' Overridable and always throws NotImplementedException, so any call on an instance of
		''' this class fails unless a derived class overrides it.
		''' </summary>
		Public Overridable Sub SetProductTypeCodeFilter() Implements API.AdvertisingInfo.IAdvertisingProduct.SetProductTypeCodeFilter
			Throw New NotImplementedException(" SetProductTypeCodeFilter is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Takes the filter criteria but uses none of them; like SetProductTypeCodeFilter, it
		''' throws unconditionally, so this class never fills the filtered list.
		''' </summary>
		Public Overridable Sub FilterAdvertisingProductQuantityByIssueViewList(ByVal Volume As String, ByVal SupplementSeq As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal FulFilled As String, ByVal AvailableForSale As String) Implements API.AdvertisingInfo.IAdvertisingProduct.FilterAdvertisingProductQuantityByIssueViewList
			Throw New NotImplementedException(" FilterAdvertisingProductQuantityByIssueViewList is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

#End Region

		''' <summary>
		''' Builds the property descriptors used for data binding, resolving the API type for
		''' IAdvertisingProduct through the TypeCache.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' One-element attribute filter holding BindableAttribute(True), passed to
			' GetProperties below.
			Dim Attributes(0) As Attribute
			' Upper bound 20 gives 21 slots, one for each name assigned below; adding a name means
			' raising this bound, or the next assignment throws IndexOutOfRangeException.
			Dim Properties(20) As String
			' Only scalar and code fields are named; the related objects, the String companions,
			' the Friend-backed values and the lists are left out of this order.
			Properties(0) = "ProductId"
			Properties(1) = "RequiresContractFlag"
			Properties(2) = "IncludeInPgPlanFlag"
			Properties(3) = "IncludeInPercentFeeFlag"
			Properties(4) = "AddedBy"
			Properties(5) = "AddedOn"
			Properties(6) = "ChangedBy"
			Properties(7) = "ChangedOn"
			Properties(8) = "ConcurrencyId"
			Properties(9) = "AssociatedProductTypeCode"
			Properties(10) = "RestrictedSaleQuantity"
			Properties(11) = "RestrictedSoldQuantity"
			Properties(12) = "RestrictedRemainingForSaleQuantity"
			Properties(13) = "AdTypeCode"
			Properties(14) = "AdSizeCode"
			Properties(15) = "AdColorWebmediaCode"
			Properties(16) = "AdPremiumPositionCode"
			Properties(17) = "InvoiceRuleCode"
			Properties(18) = "UseAdvertisingRateCardPricingFlag"
			Properties(19) = "ReportSortOrder"
			Properties(20) = "PercentFeeFlag"

			Attributes(0) = New BindableAttribute(True)

			' PropertyDescriptorCollection.Sort with a name array puts the named descriptors first
			' in array order and the rest after them in default order, so ProductId comes first
			' and PercentFeeFlag comes 21st.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisingProduct)), Attributes).Sort(Properties)

		End Function

	End Class

End Namespace

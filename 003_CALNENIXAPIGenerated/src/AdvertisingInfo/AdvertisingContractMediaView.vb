' Exposes one advertising contract media row as a read-only business object: each property reads a
' named field through the inherited Getter and casts the result to its declared type. The
' constructors only forward to BusinessObject, so whether values come from a DataRow, a schema or
' serialized state depends on which constructor is used. Coded fields appear twice, once cast to
' ICode and once as a String from calling Getter with a True second argument on the same field
' name. The shared PropertyDescriptors function returns descriptors for the API type mapped to the
' interface, sorted into a fixed field order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

''' <summary>
''' AdvertisingContractMediaView
''' </summary>
<Serializable()> _
<Description("Advertising Contract Media View")> _
Public Class AdvertisingContractMediaView
	Inherits BusinessObject
	Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView

	''' <summary> 
	'''  Creates a new instance of a AdvertisingContractMediaView
	''' </summary>
	Public Sub New() ' MUST have for serialization!
		' Forwards to the base parameterless constructor only; no container, row or schema is
		' attached by this class.
		MyBase.New()
	End Sub


	''' <summary> 
	'''  Creates a new instance of a AdvertisingContractMediaView
	''' </summary>
	Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Supplies Nothing as the row, so the object belongs to its collection with no DataRow
		' behind it; use the two-argument overload when a row is already at hand.
		MyBase.New(Container, Nothing)

		' NOP
	End Sub


	''' <summary> 
	'''  Creates a new instance of a AdvertisingContractMediaView
	''' </summary>
	Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
		' Hands both container and row to BusinessObject; no property here touches Row directly,
		' only through the inherited Getter.
		MyBase.New(Container, Row)

		' NOP
	End Sub


	''' <summary> 
	'''  Creates a new instance of a AdvertisingContractMediaView
	''' </summary>
	Public Sub New(Schema As CALNENIX.API.Core.ISchema)
		' Builds the object from a schema instead of a row or container; this class adds no logic
		' on that path.
		MyBase.New(Schema)

		' NOP
	End Sub


	''' <summary> 
	'''  Creates a new instance of a AdvertisingContractMediaView
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		' Deserialization constructor in the ISerializable pattern; restoring state is left
		' entirely to BusinessObject, since this class declares no fields of its own to reload.
		MyBase.New(info, context)

		' NOP
	End Sub


	''' <summary> 
	'''  The parent container.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Fixed to AdvertisingContractMediaViewList whatever collection was passed to a
			' constructor, so code that reads ContainerType sees the list type even for an object
			' built with another container or none.
			Return GetType(AdvertisingContractMediaViewList)
		End Get
	End Property


	''' <summary>
	''' Contract Id
	''' </summary>
	Public Overridable ReadOnly Property ContractId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractId
		Get
			' CType converts the boxed value to Long; if Getter yields Nothing the result is 0,
			' and a value that cannot convert, such as non-numeric text, raises
			' InvalidCastException when the property is read rather than when the object is built.
			Return CType(Me.Getter("ContractId"), Long)
		End Get
	End Property


	''' <summary>
	''' Organization Id
	''' </summary>
	Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.OrganizationId
		Get
			' A Nothing from Getter passes through as Nothing rather than becoming an empty
			' string, so callers comparing text should allow for both.
			Return CType(Me.Getter("OrganizationId"), String)
		End Get
	End Property


	''' <summary>
	''' Organization Unit Id
	''' </summary>
	Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.OrganizationUnitId
		Get
			Return CType(Me.Getter("OrganizationUnitId"), String)
		End Get
	End Property


	''' <summary>
	''' Advertiser Master Customer Id
	''' </summary>
	Public Overridable ReadOnly Property AdvertiserMasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AdvertiserMasterCustomerId
		Get
			Return CType(Me.Getter("AdvertiserMasterCustomerId"), String)
		End Get
	End Property


	''' <summary>
	''' Advertiser Sub-Customer Id
	''' </summary>
	Public Overridable ReadOnly Property AdvertiserSubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AdvertiserSubCustomerId
		Get
			' Cast to Integer, not Long like ContractId, so a stored number above 2,147,483,647
			' overflows on conversion; Nothing reads as 0, indistinguishable from a real
			' sub-customer 0.
			Return CType(Me.Getter("AdvertiserSubCustomerId"), Integer)
		End Get
	End Property


	''' <summary>
	''' Advertiser Cusmastsubid
	''' </summary>
	Public Overridable ReadOnly Property AdvertiserCusmastsubid As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AdvertiserCusmastsubid
		Get
			' Read as its own field; nothing here composes it from AdvertiserMasterCustomerId and
			' AdvertiserSubCustomerId, so the three can be changed independently at the source.
			Return CType(Me.Getter("AdvertiserCusmastsubid"), String)
		End Get
	End Property


	''' <summary>
	''' Laber Name
	''' </summary>
	Public Overridable ReadOnly Property AdvertiserLabelName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AdvertiserLabelName
		Get
			Return CType(Me.Getter("AdvertiserLabelName"), String)
		End Get
	End Property


	''' <summary>
	''' Advertiser Search Name
	''' </summary>
	Public Overridable ReadOnly Property AdvertiserSearchName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AdvertiserSearchName
		Get
			Return CType(Me.Getter("AdvertiserSearchName"), String)
		End Get
	End Property


	''' <summary>
	''' Bill Master Customer Id
	''' </summary>
	Public Overridable ReadOnly Property BillMasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.BillMasterCustomerId
		Get
			Return CType(Me.Getter("BillMasterCustomerId"), String)
		End Get
	End Property


	''' <summary>
	''' Bill Sub-Customer Id
	''' </summary>
	Public Overridable ReadOnly Property BillSubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.BillSubCustomerId
		Get
			' Same Integer cast and Nothing-to-0 behaviour as AdvertiserSubCustomerId.
			Return CType(Me.Getter("BillSubCustomerId"), Integer)
		End Get
	End Property


	''' <summary>
	''' Bill Cusmastsubid
	''' </summary>
	Public Overridable ReadOnly Property BillCusmastsubid As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.BillCusmastsubid
		Get
			Return CType(Me.Getter("BillCusmastsubid"), String)
		End Get
	End Property


	''' <summary>
	''' Bill Label Name
	''' </summary>
	Public Overridable ReadOnly Property BillLabelName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.BillLabelName
		Get
			Return CType(Me.Getter("BillLabelName"), String)
		End Get
	End Property


	''' <summary>
	''' Bill Search Name
	''' </summary>
	Public Overridable ReadOnly Property BillSearchName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.BillSearchName
		Get
			Return CType(Me.Getter("BillSearchName"), String)
		End Get
	End Property


	''' <summary>
	''' Agency Master Customer Id
	''' </summary>
	Public Overridable ReadOnly Property AgencyMasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AgencyMasterCustomerId
		Get
			Return CType(Me.Getter("AgencyMasterCustomerId"), String)
		End Get
	End Property


	''' <summary>
	''' Agency Sub-Customer Id
	''' </summary>
	Public Overridable ReadOnly Property AgencySubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AgencySubCustomerId
		Get
			' Same Integer cast as the other sub-customer ids; keep all three consistent if the
			' field type widens.
			Return CType(Me.Getter("AgencySubCustomerId"), Integer)
		End Get
	End Property


	''' <summary>
	''' Agency Cusmastsubid
	''' </summary>
	Public Overridable ReadOnly Property AgencyCusmastsubid As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AgencyCusmastsubid
		Get
			Return CType(Me.Getter("AgencyCusmastsubid"), String)
		End Get
	End Property


	''' <summary>
	''' Agency Laber Name
	''' </summary>
	Public Overridable ReadOnly Property AgencyLabelName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AgencyLabelName
		Get
			Return CType(Me.Getter("AgencyLabelName"), String)
		End Get
	End Property


	''' <summary>
	''' Agency Advertiser Search Name
	''' </summary>
	Public Overridable ReadOnly Property AgencySearchName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AgencySearchName
		Get
			Return CType(Me.Getter("AgencySearchName"), String)
		End Get
	End Property


	''' <summary>
	''' PO Number
	''' </summary>
	Public Overridable ReadOnly Property PONumber As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.PONumber
		Get
			Return CType(Me.Getter("PONumber"), String)
		End Get
	End Property


	''' <summary>
	''' Contract Class Code
	''' </summary>
	Public Overridable ReadOnly Property ContractClassCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractClassCode
		Get
			' Plain CType to ICode, so the stored object must already implement ICode or an
			' InvalidCastException follows; Nothing passes through as Nothing.
			Return CType(Me.Getter("ContractClassCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Contract Class Code
	''' </summary>
	Public ReadOnly Property ContractClassCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractClassCodeString
		Get
			' Uses the same field key as ContractClassCode but passes True and casts to String,
			' giving a text form of one stored value. This property is not Overridable, so a
			' subclass that overrides ContractClassCode does not change what this returns.
			return CType(Me.Getter("ContractClassCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Contract Status Code
	''' </summary>
	Public Overridable ReadOnly Property ContractStatusCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractStatusCode
		Get
			' Cast to ICode like ContractClassCode; the String twin below must use the identical
			' key or the two views will disagree.
			Return CType(Me.Getter("ContractStatusCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Contract Status Code
	''' </summary>
	Public ReadOnly Property ContractStatusCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractStatusCodeString
		Get
			' Reads ContractStatusCode with the True flag, so it follows the same stored value as
			' the ICode property.
			return CType(Me.Getter("ContractStatusCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Contract Status Date
	''' </summary>
	Public Overridable ReadOnly Property ContractStatusDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractStatusDate
		Get
			' Date is a value type, so a Nothing from Getter becomes Date.MinValue instead of an
			' absent date; test for that value when a status date may be unset.
			Return CType(Me.Getter("ContractStatusDate"), Date)
		End Get
	End Property


	''' <summary>
	''' Effective Date
	''' </summary>
	Public Overridable ReadOnly Property EffectiveDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.EffectiveDate
		Get
			' Same Date cast as ContractStatusDate, with Date.MinValue standing for a missing
			' value.
			Return CType(Me.Getter("EffectiveDate"), Date)
		End Get
	End Property


	''' <summary>
	''' Expiration Date
	''' </summary>
	Public Overridable ReadOnly Property ExpirationDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ExpirationDate
		Get
			' Read independently of EffectiveDate; nothing here checks that the expiration falls
			' after the effective date.
			Return CType(Me.Getter("ExpirationDate"), Date)
		End Get
	End Property


	''' <summary>
	''' Rate Card year code
	''' </summary>
	Public Overridable ReadOnly Property RateCardYearCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.RateCardYearCode
		Get
			' A String, unlike the ICode-backed rate fields around it, so it has no String twin.
			Return CType(Me.Getter("RateCardYearCode"), String)
		End Get
	End Property


	''' <summary>
	''' Rate structure this order is to be based on
	''' </summary>
	Public Overridable ReadOnly Property RateStructure As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.RateStructure
		Get
			Return CType(Me.Getter("RateStructure"), ICode)
		End Get
	End Property
	''' <summary>
	''' Rate structure this order is to be based on
	''' </summary>
	Public ReadOnly Property RateStructureString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.RateStructureString
		Get
			' Same key as RateStructure with the True flag; renaming the field means changing both
			' string literals together.
			return CType(Me.Getter("RateStructure", True), String)
		End Get
	End Property


	''' <summary>
	''' Rate code
	''' </summary>
	Public Overridable ReadOnly Property RateCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.RateCode
		Get
			Return CType(Me.Getter("RateCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Rate code
	''' </summary>
	Public ReadOnly Property RateCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.RateCodeString
		Get
			' Text form of RateCode from the same field key.
			return CType(Me.Getter("RateCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Web Rate Code
	''' </summary>
	Public Overridable ReadOnly Property WebRateCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.WebRateCode
		Get
			Return CType(Me.Getter("WebRateCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Web Rate Code
	''' </summary>
	Public ReadOnly Property WebRateCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.WebRateCodeString
		Get
			' Text form of WebRateCode from the same field key.
			return CType(Me.Getter("WebRateCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Frequency Commitment
	''' </summary>
	Public Overridable ReadOnly Property FrequencyCommitment As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.FrequencyCommitment
		Get
			' Decimal keeps fractional commitments exact; Nothing reads as 0D, the same as a real
			' zero commitment.
			Return CType(Me.Getter("FrequencyCommitment"), Decimal)
		End Get
	End Property


	''' <summary>
	''' Frequency Status Code
	''' </summary>
	Public Overridable ReadOnly Property FrequencyStatusCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.FrequencyStatusCode
		Get
			Return CType(Me.Getter("FrequencyStatusCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Frequency Status Code
	''' </summary>
	Public ReadOnly Property FrequencyStatusCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.FrequencyStatusCodeString
		Get
			' Text form of FrequencyStatusCode from the same field key.
			return CType(Me.Getter("FrequencyStatusCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Frequency Rule Code
	''' </summary>
	Public Overridable ReadOnly Property FrequencyRuleCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.FrequencyRuleCode
		Get
			Return CType(Me.Getter("FrequencyRuleCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Frequency Rule
	''' </summary>
	Public ReadOnly Property FrequencyRuleCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.FrequencyRuleCodeString
		Get
			' Text form of FrequencyRuleCode from the same field key.
			return CType(Me.Getter("FrequencyRuleCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Tear Sheet Advertiser Quantity
	''' </summary>
	Public Overridable ReadOnly Property TearSheetAdvertiserQuantity As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.TearSheetAdvertiserQuantity
		Get
			' Decimal rather than Integer, so fractional quantities come back unrounded.
			Return CType(Me.Getter("TearSheetAdvertiserQuantity"), Decimal)
		End Get
	End Property


	''' <summary>
	''' Tear Sheet Agency Quantity
	''' </summary>
	Public Overridable ReadOnly Property TearSheetAgencyQuantity As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.TearSheetAgencyQuantity
		Get
			Return CType(Me.Getter("TearSheetAgencyQuantity"), Decimal)
		End Get
	End Property


	''' <summary>
	''' Override Agency Discount Percent
	''' </summary>
	Public Overridable ReadOnly Property OverrideAgencyDiscountPercent As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.OverrideAgencyDiscountPercent
		Get
			' No scaling is applied: a stored 15 comes back as 15D, not 0.15.
			Return CType(Me.Getter("OverrideAgencyDiscountPercent"), Decimal)
		End Get
	End Property


	''' <summary>
	''' ActualFrequency
	''' </summary>
	Public Overridable ReadOnly Property ActualFrequency As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ActualFrequency
		Get
			' Read as stored; nothing here compares it with FrequencyCommitment.
			Return CType(Me.Getter("ActualFrequency"), Decimal)
		End Get
	End Property


	''' <summary>
	''' Earned Pages
	''' </summary>
	Public Overridable ReadOnly Property EarnedPages As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.EarnedPages
		Get
			Return CType(Me.Getter("EarnedPages"), Decimal)
		End Get
	End Property


	''' <summary>
	''' Contract Media Id
	''' </summary>
	Public Overridable ReadOnly Property ContractMediaId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.ContractMediaId
		Get
			' Read as Long like ContractId; the two identifiers are separate fields and nothing
			' here ties one to the other.
			Return CType(Me.Getter("ContractMediaId"), Long)
		End Get
	End Property


	''' <summary>
	''' Media Code
	''' </summary>
	Public Overridable ReadOnly Property MediaCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaCode
		Get
			Return CType(Me.Getter("MediaCode"), String)
		End Get
	End Property


	''' <summary>
	''' Active Flag
	''' </summary>
	Public Overridable ReadOnly Property MediaActiveFlag As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaActiveFlag
		Get
			' Returned as raw text, not a Boolean, so callers must interpret the flag value
			' themselves.
			Return CType(Me.Getter("MediaActiveFlag"), String)
		End Get
	End Property


	''' <summary>
	''' Media Decription
	''' </summary>
	Public Overridable ReadOnly Property MediaDescription As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaDescription
		Get
			Return CType(Me.Getter("MediaDescription"), String)
		End Get
	End Property


	''' <summary>
	''' Media Linked Product Id
	''' </summary>
	Public Overridable ReadOnly Property MediaLinkedProductId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaLinkedProductId
		Get
			Return CType(Me.Getter("MediaLinkedProductId"), String)
		End Get
	End Property


	''' <summary>
	''' Media Linked Parent Product
	''' </summary>
	Public Overridable ReadOnly Property MediaLinkedParentProduct As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaLinkedParentProduct
		Get
			' Each linked-product field is read separately; none is derived from
			' MediaLinkedProductId here.
			Return CType(Me.Getter("MediaLinkedParentProduct"), String)
		End Get
	End Property


	''' <summary>
	''' Medialinked Product Code
	''' </summary>
	Public Overridable ReadOnly Property MediaLinkedProductCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaLinkedProductCode
		Get
			Return CType(Me.Getter("MediaLinkedProductCode"), String)
		End Get
	End Property


	''' <summary>
	''' MediaLinkedProduct Subsystem
	''' </summary>
	Public Overridable ReadOnly Property MediaLinkedProductSubsystem As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaLinkedProductSubsystem
		Get
			Return CType(Me.Getter("MediaLinkedProductSubsystem"), String)
		End Get
	End Property


	''' <summary>
	''' Media Type Code
	''' </summary>
	Public Overridable ReadOnly Property MediaTypeCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaTypeCode
		Get
			Return CType(Me.Getter("MediaTypeCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Media Type Code
	''' </summary>
	Public ReadOnly Property MediaTypeCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaTypeCodeString
		Get
			' Text form of MediaTypeCode from the same field key.
			return CType(Me.Getter("MediaTypeCode", True), String)
		End Get
	End Property


	''' <summary>
	''' Media Class Code
	''' </summary>
	Public Overridable ReadOnly Property MediaClassCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaClassCode
		Get
			Return CType(Me.Getter("MediaClassCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Media Class Code
	''' </summary>
	Public ReadOnly Property MediaClassCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.MediaClassCodeString
		Get
			' Text form of MediaClassCode from the same field key.
			return CType(Me.Getter("MediaClassCode", True), String)
		End Get
	End Property


	''' <summary>
	''' InvoiceRuleCode
	''' </summary>
	Public Overridable ReadOnly Property InvoiceRuleCode As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.InvoiceRuleCode
		Get
			Return CType(Me.Getter("InvoiceRuleCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Invoice Rule
	''' </summary>
	Public ReadOnly Property InvoiceRuleCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.InvoiceRuleCodeString
		Get
			' Text form of InvoiceRuleCode from the same field key.
			return CType(Me.Getter("InvoiceRuleCode", True), String)
		End Get
	End Property


	''' <summary>
	''' AvailableToInvoiceDate
	''' </summary>
	Public Overridable ReadOnly Property AvailableToInvoiceDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView.AvailableToInvoiceDate
		Get
			' Same Date cast as the other dates, so an unset value reads as Date.MinValue.
			Return CType(Me.Getter("AvailableToInvoiceDate"), Date)
		End Get
	End Property

	''' <summary>
	''' Get the <see cref="PropertyDescriptorCollection"/> for this type.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		' Because the function is Shared and Shadows the base member, a call through this class
		' name gets this sorted list, while a call resolved against BusinessObject reaches the
		' base version. The 48 names here fix the order applied by Sort below; the String twins
		' such as ContractClassCodeString are not listed, so if present they follow
		' AvailableToInvoiceDate in the collection's default alphabetical order.
		Dim order As String() = { _
		 "ContractId" _
		, "OrganizationId" _
		, "OrganizationUnitId" _
		, "AdvertiserMasterCustomerId" _
		, "AdvertiserSubCustomerId" _
		, "AdvertiserCusmastsubid" _
		, "AdvertiserLabelName" _
		, "AdvertiserSearchName" _
		, "BillMasterCustomerId" _
		, "BillSubCustomerId" _
		, "BillCusmastsubid" _
		, "BillLabelName" _
		, "BillSearchName" _
		, "AgencyMasterCustomerId" _
		, "AgencySubCustomerId" _
		, "AgencyCusmastsubid" _
		, "AgencyLabelName" _
		, "AgencySearchName" _
		, "PONumber" _
		, "ContractClassCode" _
		, "ContractStatusCode" _
		, "ContractStatusDate" _
		, "EffectiveDate" _
		, "ExpirationDate" _
		, "RateCardYearCode" _
		, "RateStructure" _
		, "RateCode" _
		, "WebRateCode" _
		, "FrequencyCommitment" _
		, "FrequencyStatusCode" _
		, "FrequencyRuleCode" _
		, "TearSheetAdvertiserQuantity" _
		, "TearSheetAgencyQuantity" _
		, "OverrideAgencyDiscountPercent" _
		, "ActualFrequency" _
		, "EarnedPages" _
		, "ContractMediaId" _
		, "MediaCode" _
		, "MediaActiveFlag" _
		, "MediaDescription" _
		, "MediaLinkedProductId" _
		, "MediaLinkedParentProduct" _
		, "MediaLinkedProductCode" _
		, "MediaLinkedProductSubsystem" _
		, "MediaTypeCode" _
		, "MediaClassCode" _
		, "InvoiceRuleCode" _
		, "AvailableToInvoiceDate" _
		}
		' A one-element array holding a BindableAttribute set to True, handed to GetProperties
		' together with the type.
		Dim attributes(0) As Attribute
		attributes(0) = New BindableAttribute(True)

		Dim result As PropertyDescriptorCollection
		' The type comes from GetAPITypeForInterface on IAdvertisingContractMediaView, not from
		' this class directly, so the descriptors describe whatever API type is mapped to that
		' interface.
		result = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView)), attributes)
		' PropertyDescriptorCollection.Sort returns a new collection and leaves result unchanged,
		' so its return value is what must be returned; for example ContractId ends up first and
		' AvailableToInvoiceDate forty-eighth.
		Return result.Sort(order)
	End Function

End Class

End Namespace

' Holds one fund-raising appeal record as a business object that keeps no fields of its own: every
' value is read and written through the inherited Getter and Setter helpers, keyed by a field
' name. Plain properties pass their value straight through. Code properties hold ICode objects,
' and each matching String property reads the same key as text and, when set, turns the text into
' a code object. Read-only properties expose audit fields, the concurrency id, child collections
' and parent records by key. The shared PropertyDescriptors function gives data binding a fixed
' ordering of the bindable fields.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Security
Imports System.Collections.Generic 

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MarketingInfo

Namespace FundRaisingInfo
''' <summary>
''' The Serializable attribute goes with the SerializationInfo constructor below, which passes the
''' stored state to the base class when the object is rebuilt.
''' </summary>
<Serializable, Description("FundRaising Appeal")> _
Public Class FundRaisingAppeal
Inherits BusinessObject
Implements IFundRaisingAppeal

	#Region "Constructors"

	''' <summary>
	''' Each constructor only forwards its arguments to BusinessObject, so any setup, loading or
	''' defaulting is done there and not in this class.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Ties the new appeal to the collection that will hold it; the collection type expected here
	''' is given by ContainerType.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	''' <summary>
	''' Passes both the owning collection and a DataRow to the base class; this class adds no row
	''' handling of its own.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object from a schema alone, with no container.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Called with this exact signature when the object is deserialized; all restoring is left to
	''' the base constructor.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	#End Region

	#Region "Standard Business Properties"


	''' <summary>
	''' Reports FundRaisingAppeals as the collection type for this object, for any base code that
	''' needs to know which container class holds an appeal.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(FundRaisingAppeals)
		End Get
	End Property

	''' <summary>
	''' Each key string passed to Getter and Setter must match the stored field name and the name
	''' listed in PropertyDescriptors. With Option Strict Off and string keys, the compiler does not
	''' catch a misspelled key.
	''' </summary>
	Public Overridable Property OrganizationId As String Implements IFundRaisingAppeal.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId As String Implements IFundRaisingAppeal.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property Appeal As String Implements IFundRaisingAppeal.Appeal
		Get
			Return Getter(Of String)("Appeal")
		End Get
		Set(ByVal Value As String)
			Setter("Appeal", Value)
		End Set
	End Property

	Public Overridable Property Description As String Implements IFundRaisingAppeal.Description
		Get
			Return Getter(Of String)("Description")
		End Get
		Set(ByVal Value As String)
			Setter("Description", Value)
		End Set
	End Property

	''' <summary>
	''' The generic type argument sets what Getter returns, so ActiveFlag comes back as a Boolean.
	''' Changing it means changing the interface too.
	''' </summary>
	Public Overridable Property ActiveFlag As Boolean Implements IFundRaisingAppeal.ActiveFlag
		Get
			Return Getter(Of Boolean)("ActiveFlag")
		End Get
		Set(ByVal Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Stores the code object itself; AppealClassCodeString reads the same key as text.
	''' </summary>
	Public Overridable Property AppealClassCode As ICode Implements IFundRaisingAppeal.AppealClassCode
		Get
			Return Getter(Of ICode)("AppealClassCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("AppealClassCode", Value)
		End Set
	End Property

	''' <summary>
	''' Not Overridable, unlike the ICode property, so subclasses change the code through
	''' AppealClassCode and this wrapper follows.
	''' </summary>
	Public Property AppealClassCodeString As String Implements IFundRaisingAppeal.AppealClassCodeString
		Get
			' The second argument True makes Getter return the text form stored under the
			' AppealClassCode key rather than the code object.
			Return Getter(Of String)("AppealClassCode", True)
		End Get
		Set(ByVal Value As String)
 			' Looks up the text in the list reached from the current AppealClassCode object,
 			' converts the match with ToCodeObject, and assigns it through the ICode property. The
 			' current code object must therefore exist before the string is set, and any override
 			' of AppealClassCode sees the change.
 			Me.AppealClassCode = Me.AppealClassCode.List(Value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' BeginDate and EndDate are stored under separate keys; nothing in this class checks how they
	''' relate to each other.
	''' </summary>
	Public Overridable Property BeginDate As DateTime Implements IFundRaisingAppeal.BeginDate
		Get
			Return Getter(Of DateTime)("BeginDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("BeginDate", Value)
		End Set
	End Property

	Public Overridable Property EndDate As DateTime Implements IFundRaisingAppeal.EndDate
		Get
			Return Getter(Of DateTime)("EndDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("EndDate", Value)
		End Set
	End Property

	''' <summary>
	''' GoalAmount and SuggestedAmount are Decimal values passed straight through with no range
	''' check here.
	''' </summary>
	Public Overridable Property GoalAmount As Decimal Implements IFundRaisingAppeal.GoalAmount
		Get
			Return Getter(Of Decimal)("GoalAmount")
		End Get
		Set(ByVal Value As Decimal)
			Setter("GoalAmount", Value)
		End Set
	End Property

	Public Overridable Property SuggestedAmount As Decimal Implements IFundRaisingAppeal.SuggestedAmount
		Get
			Return Getter(Of Decimal)("SuggestedAmount")
		End Get
		Set(ByVal Value As Decimal)
			Setter("SuggestedAmount", Value)
		End Set
	End Property

	Public Overridable Property Notes As String Implements IFundRaisingAppeal.Notes
		Get
			Return Getter(Of String)("Notes")
		End Get
		Set(ByVal Value As String)
			Setter("Notes", Value)
		End Set
	End Property

	''' <summary>
	''' The audit fields have no setter in this class, so callers can only read them. Their values
	''' come from whatever fills the base object's store.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingAppeal.AddedBy
		Get
			Return Getter(Of String)("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As DateTime Implements IFundRaisingAppeal.AddedOn
		Get
			Return Getter(Of DateTime)("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingAppeal.ChangedBy
		Get
			Return Getter(Of String)("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As DateTime Implements IFundRaisingAppeal.ChangedOn
		Get
			Return Getter(Of DateTime)("ChangedOn")
		End Get
	End Property

	''' <summary>
	''' Read-only Long kept under the ConcurrencyId key, which PropertyDescriptors also lists so it
	''' can be bound.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingAppeal.ConcurrencyId
		Get
			Return Getter(Of Long)("ConcurrencyId")
		End Get
	End Property

	#End Region

	#Region "ContainedBusinessObjects"

	''' <summary>
	''' The child collections are read-only references fetched by key. Callers change their contents
	''' through the returned collection rather than by replacing it, and none of them appears in
	''' PropertyDescriptors.
	''' </summary>
	Public Overridable ReadOnly Property Activities As IFundRaisingAppealActivities Implements IFundRaisingAppeal.Activities
		Get
			Return Getter(Of IFundRaisingAppealActivities)("Activities")
		End Get
	End Property

	Public Overridable ReadOnly Property Premiums As IFundRaisingAppealPremiums Implements IFundRaisingAppeal.Premiums
		Get
			Return Getter(Of IFundRaisingAppealPremiums)("Premiums")
		End Get
	End Property

	Public Overridable ReadOnly Property PlannedGivings As IFundRaisingPlannedGivings Implements IFundRaisingAppeal.PlannedGivings
		Get
			Return Getter(Of IFundRaisingPlannedGivings)("PlannedGivings")
		End Get
	End Property

	Public Overridable ReadOnly Property Proposals As IFundRaisingProposals Implements IFundRaisingAppeal.Proposals
		Get
			Return Getter(Of IFundRaisingProposals)("Proposals")
		End Get
	End Property

	Public Overridable ReadOnly Property MarketingMailMasters As IMarketingMailMasters Implements IFundRaisingAppeal.MarketingMailMasters
		Get
			Return Getter(Of IMarketingMailMasters)("MarketingMailMasters")
		End Get
	End Property

	Public Overridable ReadOnly Property Products As IProducts Implements IFundRaisingAppeal.Products
		Get
			Return Getter(Of IProducts)("Products")
		End Get
	End Property

	#End Region

	#Region "NullableBusinessObjectProperties"

	''' <summary>
	''' This property and the others in this region use the same Getter and Setter pattern as the
	''' standard properties. The region name is the only thing that marks them apart, since their
	''' code is handled no differently.
	''' </summary>
	Public Overridable Property TributeTypeCode As ICode Implements IFundRaisingAppeal.TributeTypeCode
		Get
			Return Getter(Of ICode)("TributeTypeCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("TributeTypeCode", Value)
		End Set
	End Property

	Public Property TributeTypeCodeString As String Implements IFundRaisingAppeal.TributeTypeCodeString
		Get
			Return Getter(Of String)("TributeTypeCode", True)
		End Get
		Set(ByVal Value As String)
 			' Same text-to-code conversion as AppealClassCodeString. The list comes from the
 			' current TributeTypeCode, so that value is needed first.
 			Me.TributeTypeCode = Me.TributeTypeCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property InTributeToDescription As String Implements IFundRaisingAppeal.InTributeToDescription
		Get
			Return Getter(Of String)("InTributeToDescription")
		End Get
		Set(ByVal Value As String)
			Setter("InTributeToDescription", Value)
		End Set
	End Property

	Public Overridable Property InTributeToMasterCustomer As String Implements IFundRaisingAppeal.InTributeToMasterCustomer
		Get
			Return Getter(Of String)("InTributeToMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("InTributeToMasterCustomer", Value)
		End Set
	End Property

	''' <summary>
	''' The sub-customer number is stored apart from InTributeToMasterCustomer.
	''' InTributeToCustomerInfo is read under its own key, so setting these two values does not
	''' change that property within this class.
	''' </summary>
	Public Overridable Property InTributeToSubCustomer As Integer Implements IFundRaisingAppeal.InTributeToSubCustomer
		Get
			Return Getter(Of Integer)("InTributeToSubCustomer")
		End Get
		Set(ByVal Value As Integer)
			Setter("InTributeToSubCustomer", Value)
		End Set
	End Property

	Public Overridable Property TributePrimaryContactMasterCustomer As String Implements IFundRaisingAppeal.TributePrimaryContactMasterCustomer
		Get
			Return Getter(Of String)("TributePrimaryContactMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("TributePrimaryContactMasterCustomer", Value)
		End Set
	End Property

	Public Overridable Property TributePrimaryContactSubCustomer As Integer Implements IFundRaisingAppeal.TributePrimaryContactSubCustomer
		Get
			Return Getter(Of Integer)("TributePrimaryContactSubCustomer")
		End Get
		Set(ByVal Value As Integer)
			Setter("TributePrimaryContactSubCustomer", Value)
		End Set
	End Property

	''' <summary>
	''' Long address id kept apart from TributePrimaryContactAddressInfo, which is read under a
	''' different key.
	''' </summary>
	Public Overridable Property TributePrimaryContactAddressId As Long Implements IFundRaisingAppeal.TributePrimaryContactAddressId
		Get
			Return Getter(Of Long)("TributePrimaryContactAddressId")
		End Get
		Set(ByVal Value As Long)
			Setter("TributePrimaryContactAddressId", Value)
		End Set
	End Property

	Public Overridable Property TributePrimaryContactAddressTypeCode As ICode Implements IFundRaisingAppeal.TributePrimaryContactAddressTypeCode
		Get
			Return Getter(Of ICode)("TributePrimaryContactAddressTypeCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("TributePrimaryContactAddressTypeCode", Value)
		End Set
	End Property

	Public Property TributePrimaryContactAddressTypeCodeString As String Implements IFundRaisingAppeal.TributePrimaryContactAddressTypeCodeString
		Get
			Return Getter(Of String)("TributePrimaryContactAddressTypeCode", True)
		End Get
		Set(ByVal Value As String)
 			' Converts the text through the list reached from the current
 			' TributePrimaryContactAddressTypeCode and then assigns the result through the ICode
 			' property.
 			Me.TributePrimaryContactAddressTypeCode = Me.TributePrimaryContactAddressTypeCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property Campaign As String Implements IFundRaisingAppeal.Campaign
		Get
			Return Getter(Of String)("Campaign")
		End Get
		Set(ByVal Value As String)
			Setter("Campaign", Value)
		End Set
	End Property

	#End Region

	#Region "ParentBusinessObjects"

	''' <summary>
	''' The parent records are read-only and fetched by their own keys. They are left out of
	''' PropertyDescriptors, so binding lists built from it do not show them.
	''' </summary>
	Public Overridable ReadOnly Property InTributeToCustomerInfo As ICustomer Implements IFundRaisingAppeal.InTributeToCustomerInfo
		Get
			Return Getter(Of ICustomer)("InTributeToCustomerInfo")
		End Get
	End Property

	Public Overridable ReadOnly Property TributePrimaryContactCustomerInfo As ICustomer Implements IFundRaisingAppeal.TributePrimaryContactCustomerInfo
		Get
			Return Getter(Of ICustomer)("TributePrimaryContactCustomerInfo")
		End Get
	End Property

	Public Overridable ReadOnly Property TributePrimaryContactAddressInfo As ICustomerAddressDetail Implements IFundRaisingAppeal.TributePrimaryContactAddressInfo
		Get
			Return Getter(Of ICustomerAddressDetail)("TributePrimaryContactAddressInfo")
		End Get
	End Property

	Public Overridable ReadOnly Property CampaignInfo As IFundRaisingCampaign Implements IFundRaisingAppeal.CampaignInfo
		Get
			Return Getter(Of IFundRaisingCampaign)("CampaignInfo")
		End Get
	End Property

	''' <summary>
	''' Though its name ends in Id, this value is held as an ICode, and its String partner converts
	''' text to a code object in the same way as the other codes.
	''' </summary>
	Public Overridable Property DefaultSoftCreditAckStandardLetterId As ICode Implements IFundRaisingAppeal.DefaultSoftCreditAckStandardLetterId
		Get
			Return Getter(Of ICode)("DefaultSoftCreditAckStandardLetterId")
		End Get
		Set(ByVal Value As ICode)
			Setter("DefaultSoftCreditAckStandardLetterId", Value)
		End Set
	End Property

	Public Property DefaultSoftCreditAckStandardLetterIdString As String Implements IFundRaisingAppeal.DefaultSoftCreditAckStandardLetterIdString
		Get
			Return Getter(Of String)("DefaultSoftCreditAckStandardLetterId", True)
		End Get
		Set(ByVal Value As String)
 			' Uses the list from the current soft-credit letter code to resolve the text, then
 			' assigns the match through the ICode property.
 			Me.DefaultSoftCreditAckStandardLetterId = Me.DefaultSoftCreditAckStandardLetterId.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property DefaultHardCreditAckStandardLetterId As ICode Implements IFundRaisingAppeal.DefaultHardCreditAckStandardLetterId
		Get
			Return Getter(Of ICode)("DefaultHardCreditAckStandardLetterId")
		End Get
		Set(ByVal Value As ICode)
			Setter("DefaultHardCreditAckStandardLetterId", Value)
		End Set
	End Property

	Public Property DefaultHardCreditAckStandardLetterIdString As String Implements IFundRaisingAppeal.DefaultHardCreditAckStandardLetterIdString
		Get
			Return Getter(Of String)("DefaultHardCreditAckStandardLetterId", True)
		End Get
		Set(ByVal Value As String)
 			' Same lookup for the hard-credit letter: the current code object supplies the list
 			' that the text is matched against.
 			Me.DefaultHardCreditAckStandardLetterId = Me.DefaultHardCreditAckStandardLetterId.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property DefaultSalutationCode As ICode Implements IFundRaisingAppeal.DefaultSalutationCode
		Get
			Return Getter(Of ICode)("DefaultSalutationCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("DefaultSalutationCode", Value)
		End Set
	End Property

	Public Property DefaultSalutationCodeString As String Implements IFundRaisingAppeal.DefaultSalutationCodeString
		Get
			Return Getter(Of String)("DefaultSalutationCode", True)
		End Get
		Set(ByVal Value As String)
 			' Resolves the salutation text against the list from the current DefaultSalutationCode
 			' before assigning it.
 			Me.DefaultSalutationCode = Me.DefaultSalutationCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property DefaultAckLetterSignorCode As ICode Implements IFundRaisingAppeal.DefaultAckLetterSignorCode
		Get
			Return Getter(Of ICode)("DefaultAckLetterSignorCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("DefaultAckLetterSignorCode", Value)
		End Set
	End Property

	Public Property DefaultAckLetterSignorCodeString As String Implements IFundRaisingAppeal.DefaultAckLetterSignorCodeString
		Get
			Return Getter(Of String)("DefaultAckLetterSignorCode", True)
		End Get
		Set(ByVal Value As String)
 			' Resolves the signor text against the list from the current
 			' DefaultAckLetterSignorCode, as for the other codes.
 			Me.DefaultAckLetterSignorCode = Me.DefaultAckLetterSignorCode.List(Value).ToCodeObject
		End Set
	End Property

	#End Region

	#Region "Metadata"

	''' <summary>
	''' Shared, so it can be called without an instance. It returns the descriptors of the type
	''' resolved for IFundRaisingAppeal, filtered by the Bindable attribute and ordered by the names
	''' below.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Gives the display order for the 29 stored fields. The String forms, child collections
		' and parent records are not named here.
		Dim Props() As String = {"OrganizationId", "OrganizationUnitId", "Appeal", "Description", "ActiveFlag", "AppealClassCode", "BeginDate", "EndDate", "GoalAmount", "SuggestedAmount", "Notes", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "TributeTypeCode", "InTributeToDescription", "InTributeToMasterCustomer", "InTributeToSubCustomer", "TributePrimaryContactMasterCustomer", "TributePrimaryContactSubCustomer", "TributePrimaryContactAddressId", "TributePrimaryContactAddressTypeCode", "Campaign", "DefaultSoftCreditAckStandardLetterId", "DefaultHardCreditAckStandardLetterId", "DefaultSalutationCode", "DefaultAckLetterSignorCode"}
		' Passed as the attribute filter, so only properties marked Bindable(True) are meant to be
		' returned.
		Dim Attrs() As System.Attribute = { New BindableAttribute(True) }
		' Looks up the type through the interface rather than GetType(FundRaisingAppeal), so the
		' descriptors describe whatever type the application maps IFundRaisingAppeal to.
		Dim Props_NP As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingAppeal)), Attrs)
		' PropertyDescriptorCollection.Sort returns a new collection with the named descriptors
		' first, in array order, and the rest after them in default order. For example,
		' OrganizationId comes first and Campaign comes twenty-fifth, while any other bindable
		' descriptor follows DefaultAckLetterSignorCode.
		Return Props_NP.Sort(Props)
	End Function

	#End Region


End Class
End Namespace

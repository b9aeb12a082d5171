' Wraps one customer matching gift plan record as a business object. Each row-backed property
' reads and writes its value through the base class's Getter and Setter, keyed by a column name.
' The two CodeString properties convert between a code object and its string form, and the setters
' route the result back through the typed code property. PropertyDescriptors gives data binding a
' fixed column order. The summary figures near the end (Available, pledges, payments, matched
' counts, descriptions) are held in Friend fields instead of the row, so they keep their zero or
' empty defaults until code in the same assembly assigns them.
Imports System.ComponentModel
Imports [Global]
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Namespace CustomerInfo
''' <summary>
''' Storage, change tracking and serialization come from BusinessObject; this class adds typed,
''' interface-mapped accessors over column names.
''' </summary>
<Serializable> <Description("Customer Fundraising Matching Gift Plan")> Public Class CustomerFundRaisingMatchingGiftPlan
Inherits BusinessObject
Implements ICustomerFundRaisingMatchingGiftPlan
#Region "Constructors"
	Public Sub New()
		MyBase.New
	End Sub
	''' <summary>
	''' Passes Nothing as the row, so the object belongs to the container but starts without a
	''' backing DataRow.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	''' <summary>
	''' Wraps an existing DataRow, so the getters read that row's current values.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Has the constructor signature that .NET serialization calls for ISerializable types, and
	''' forwards info and context so the base class restores the stored state.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region
	''' <summary>
	''' Names the collection type that holds objects of this class.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(CustomerFundRaisingMatchingGiftPlans)
		End Get
	End Property
#Region "Shared Property Descriptors"
	''' <summary>
	''' Builds the descriptor list that binding uses: only properties marked Bindable(True), ordered
	''' by the name list below.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim Attributes() As Attribute = { New BindableAttribute(True) }
		' Descriptors are taken from the type that App maps to the interface, which may be a type
		' other than this class, not from GetType(Me).
		Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerFundRaisingMatchingGiftPlan)), Attributes)
		' PropertyDescriptorCollection.Sort(String()) puts the named properties first, in this
		' order, and sorts any other bindable property alphabetically after them. For example, a
		' bindable MatchingGiftPlanTypeCodeString would appear after ConcurrencyId. A name here
		' with no matching property is ignored.
		Dim Sorted As String() = {"CustomerFundRaisingMatchingGiftPlanId", "OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "BeginDate", "EndDate", "MatchingGiftPlanTypeCode", "PerGiftMatchUpToAmount", "PerGiftMatchingPct", "PlanLimitAmount", "Fund", "Appeal", "Campaign", "AcknowledgementName", "TributeTypeCode", "InTributeToDescription", "InTributeToMasterCustomer", "InTributeToSubCustomer", "Comments", "TotalMatchedDonationsQuantity", "TotalGiftMatchedAmount", "TotalDonationAmount", "FND720LastUpdateDate", "PlanLimitReachedDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
		Return Props.Sort(Sorted)
	End Function
#End Region
#Region "Generated Code"
#Region "Properties"
	Public Overridable Property CustomerFundRaisingMatchingGiftPlanId As Long Implements ICustomerFundRaisingMatchingGiftPlan.CustomerFundRaisingMatchingGiftPlanId
		Get
			' CLng turns a Nothing from Getter into 0, but a DBNull or non-numeric value throws
			' InvalidCastException; the same holds for the other CInt, CDec and CDate getters
			' below.
			Return CLng(Getter("CustomerFundRaisingMatchingGiftPlanId"))
		End Get
		Set(ByVal Value As Long)
			Setter("CustomerFundRaisingMatchingGiftPlanId", Value)
		End Set
	End Property
	Public Overridable Property OrganizationId As String Implements ICustomerFundRaisingMatchingGiftPlan.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property
	Public Overridable Property OrganizationUnitId As String Implements ICustomerFundRaisingMatchingGiftPlan.OrganizationUnitId
		Get
			Return CStr(Getter("OrganizationUnitId"))
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property
	Public Overridable Property MasterCustomerId As String Implements ICustomerFundRaisingMatchingGiftPlan.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property
	''' <summary>
	''' Together with MasterCustomerId, this identifies the customer the plan belongs to.
	''' </summary>
	Public Overridable Property SubCustomerId As Integer Implements ICustomerFundRaisingMatchingGiftPlan.SubCustomerId
		Get
			Return CInt(Getter("SubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property
	Public Overridable Property BeginDate As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.BeginDate
		Get
			Return CDate(Getter("BeginDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("BeginDate", Value)
		End Set
	End Property
	Public Overridable Property EndDate As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.EndDate
		Get
			Return CDate(Getter("EndDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("EndDate", Value)
		End Set
	End Property
	''' <summary>
	''' Holds the code object itself; MatchingGiftPlanTypeCodeString is a string view of the same
	''' column.
	''' </summary>
	Public Overridable Property MatchingGiftPlanTypeCode As ICode Implements ICustomerFundRaisingMatchingGiftPlan.MatchingGiftPlanTypeCode
		Get
			Return CType(Getter("MatchingGiftPlanTypeCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("MatchingGiftPlanTypeCode", Value)
		End Set
	End Property
	''' <summary>
	''' Reads the same column as MatchingGiftPlanTypeCode, but calls Getter with the extra True
	''' argument and returns the result as a string.
	''' </summary>
	Public Property MatchingGiftPlanTypeCodeString As String Implements ICustomerFundRaisingMatchingGiftPlan.MatchingGiftPlanTypeCodeString
		Get
			Return CStr(Getter("MatchingGiftPlanTypeCode", True))
		End Get
		Set(ByVal Value As String)
			' The setter first reads the current MatchingGiftPlanTypeCode to reach its List, so
			' that property must not be Nothing. The looked-up entry is then stored through the
			' ICode setter, not written as a raw string.
			MatchingGiftPlanTypeCode = MatchingGiftPlanTypeCode.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Works alongside PerGiftMatchingPct and PlanLimitAmount as a stored value only; this class
	''' computes nothing from the three.
	''' </summary>
	Public Overridable Property PerGiftMatchUpToAmount As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.PerGiftMatchUpToAmount
		Get
			Return CDec(Getter("PerGiftMatchUpToAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PerGiftMatchUpToAmount", Value)
		End Set
	End Property
	Public Overridable Property PerGiftMatchingPct As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.PerGiftMatchingPct
		Get
			Return CDec(Getter("PerGiftMatchingPct"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PerGiftMatchingPct", Value)
		End Set
	End Property
	Public Overridable Property PlanLimitAmount As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.PlanLimitAmount
		Get
			Return CDec(Getter("PlanLimitAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PlanLimitAmount", Value)
		End Set
	End Property
	Public Overridable Property Fund As String Implements ICustomerFundRaisingMatchingGiftPlan.Fund
		Get
			Return CStr(Getter("Fund"))
		End Get
		Set(ByVal Value As String)
			Setter("Fund", Value)
		End Set
	End Property
	Public Overridable Property Appeal As String Implements ICustomerFundRaisingMatchingGiftPlan.Appeal
		Get
			Return CStr(Getter("Appeal"))
		End Get
		Set(ByVal Value As String)
			Setter("Appeal", Value)
		End Set
	End Property
	Public Overridable Property Campaign As String Implements ICustomerFundRaisingMatchingGiftPlan.Campaign
		Get
			Return CStr(Getter("Campaign"))
		End Get
		Set(ByVal Value As String)
			Setter("Campaign", Value)
		End Set
	End Property
	Public Overridable Property AcknowledgementName As String Implements ICustomerFundRaisingMatchingGiftPlan.AcknowledgementName
		Get
			Return CStr(Getter("AcknowledgementName"))
		End Get
		Set(ByVal Value As String)
			Setter("AcknowledgementName", Value)
		End Set
	End Property
	''' <summary>
	''' Same pairing as the plan type code: TributeTypeCodeString reads and writes this column in
	''' string form.
	''' </summary>
	Public Overridable Property TributeTypeCode As ICode Implements ICustomerFundRaisingMatchingGiftPlan.TributeTypeCode
		Get
			Return CType(Getter("TributeTypeCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("TributeTypeCode", Value)
		End Set
	End Property
	Public Property TributeTypeCodeString As String Implements ICustomerFundRaisingMatchingGiftPlan.TributeTypeCodeString
		Get
			Return CStr(Getter("TributeTypeCode", True))
		End Get
		Set(ByVal Value As String)
			' Reads the current TributeTypeCode to reach its List, so a Nothing code makes this
			' assignment fail; the result is stored through the ICode setter.
			TributeTypeCode = TributeTypeCode.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property InTributeToDescription As String Implements ICustomerFundRaisingMatchingGiftPlan.InTributeToDescription
		Get
			Return CStr(Getter("InTributeToDescription"))
		End Get
		Set(ByVal Value As String)
			Setter("InTributeToDescription", Value)
		End Set
	End Property
	Public Overridable Property InTributeToMasterCustomer As String Implements ICustomerFundRaisingMatchingGiftPlan.InTributeToMasterCustomer
		Get
			Return CStr(Getter("InTributeToMasterCustomer"))
		End Get
		Set(ByVal Value As String)
			Setter("InTributeToMasterCustomer", Value)
		End Set
	End Property
	''' <summary>
	''' Together with InTributeToMasterCustomer, this names the customer the tribute refers to.
	''' </summary>
	Public Overridable Property InTributeToSubCustomer As Integer Implements ICustomerFundRaisingMatchingGiftPlan.InTributeToSubCustomer
		Get
			Return CInt(Getter("InTributeToSubCustomer"))
		End Get
		Set(ByVal Value As Integer)
			Setter("InTributeToSubCustomer", Value)
		End Set
	End Property
	Public Overridable Property Comments As String Implements ICustomerFundRaisingMatchingGiftPlan.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property
	''' <summary>
	''' The three totals are stored and settable like any other column; nothing in this class keeps
	''' them in step with each other.
	''' </summary>
	Public Overridable Property TotalMatchedDonationsQuantity As Long Implements ICustomerFundRaisingMatchingGiftPlan.TotalMatchedDonationsQuantity
		Get
			Return CLng(Getter("TotalMatchedDonationsQuantity"))
		End Get
		Set(ByVal Value As Long)
			Setter("TotalMatchedDonationsQuantity", Value)
		End Set
	End Property
	Public Overridable Property TotalGiftMatchedAmount As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.TotalGiftMatchedAmount
		Get
			Return CDec(Getter("TotalGiftMatchedAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("TotalGiftMatchedAmount", Value)
		End Set
	End Property
	Public Overridable Property TotalDonationAmount As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.TotalDonationAmount
		Get
			Return CDec(Getter("TotalDonationAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("TotalDonationAmount", Value)
		End Set
	End Property
	Public Overridable Property FND720LastUpdateDate As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.FND720LastUpdateDate
		Get
			Return CDate(Getter("FND720LastUpdateDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("FND720LastUpdateDate", Value)
		End Set
	End Property
	''' <summary>
	''' Has no setter, so callers cannot change this value through this class; it reflects only what
	''' the backing store holds.
	''' </summary>
	Public ReadOnly Overridable Property PlanLimitReachedDate As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.PlanLimitReachedDate
		Get
			Return CDate(Getter("PlanLimitReachedDate"))
		End Get
	End Property
	''' <summary>
	''' The Added and Changed audit fields and ConcurrencyId are exposed read-only for the same
	''' reason.
	''' </summary>
	Public ReadOnly Overridable Property AddedBy As String Implements ICustomerFundRaisingMatchingGiftPlan.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property
	Public ReadOnly Overridable Property AddedOn As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property
	Public ReadOnly Overridable Property ChangedBy As String Implements ICustomerFundRaisingMatchingGiftPlan.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property
	Public ReadOnly Overridable Property ChangedOn As DateTime Implements ICustomerFundRaisingMatchingGiftPlan.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property
	Public ReadOnly Overridable Property ConcurrencyId As Long Implements ICustomerFundRaisingMatchingGiftPlan.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property
	''' <summary>
	''' Comes from the Friend field, not the row, so it is empty until something in the assembly
	''' assigns _PerGiftLimitDescription.
	''' </summary>
	Public ReadOnly Overridable Property PerGiftLimitDescription As String Implements ICustomerFundRaisingMatchingGiftPlan.PerGiftLimitDescription
		Get
			Return _PerGiftLimitDescription
		End Get
	End Property

	''' <summary>
	''' These related-record properties use Getter with keys that are not in the PropertyDescriptors
	''' name list, so, if bindable, they sort alphabetically after it.
	''' </summary>
	Public ReadOnly Overridable Property FundInfo As IFundRaisingFund Implements ICustomerFundRaisingMatchingGiftPlan.FundInfo
		Get
			Return CType(Getter("FundInfo"), IFundRaisingFund)
		End Get
	End Property
	Public ReadOnly Overridable Property CampaignInfo As IFundRaisingCampaign Implements ICustomerFundRaisingMatchingGiftPlan.CampaignInfo
		Get
			Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
		End Get
	End Property
	Public ReadOnly Overridable Property AppealInfo As IFundRaisingAppeal Implements ICustomerFundRaisingMatchingGiftPlan.AppealInfo
		Get
			Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
		End Get
	End Property
	Public ReadOnly Overridable Property CustomerFundRaisingMatchingGiftPlanCustomerInfo As ICustomer Implements ICustomerFundRaisingMatchingGiftPlan.CustomerFundRaisingMatchingGiftPlanCustomerInfo
		Get
			Return CType(Getter("CustomerFundRaisingMatchingGiftPlanCustomerInfo"), ICustomer)
		End Get
	End Property
	Public ReadOnly Overridable Property InTributeToCustomerInfo As ICustomer Implements ICustomerFundRaisingMatchingGiftPlan.InTributeToCustomerInfo
		Get
			Return CType(Getter("InTributeToCustomerInfo"), ICustomer)
		End Get
	End Property

	''' <summary>
	''' Available and the four figures after it return Friend fields directly. They are not saved
	''' with the row, and they read 0 until assigned.
	''' </summary>
	Public ReadOnly Overridable Property Available As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.Available
		Get
			Return _Available
		End Get
	End Property
	Public ReadOnly Overridable Property MatchingGiftPledges As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.MatchingGiftPledges
		Get
			Return _MatchingGiftPledges
		End Get
	End Property
	Public ReadOnly Overridable Property MatchingGiftPayments As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.MatchingGiftPayments
		Get
			Return _MatchingGiftPayments
		End Get
	End Property
	Public ReadOnly Overridable Property DonationsMatched As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.DonationsMatched
		Get
			Return _DonationsMatched
		End Get
	End Property
	Public ReadOnly Overridable Property DonorsMatched As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.DonorsMatched
		Get
			Return _DonorsMatched
		End Get
	End Property
	''' <summary>
	''' The only field-backed property with a public setter. It writes the field directly and skips
	''' Setter, so the base class's column storage does not hold this value.
	''' </summary>
	Public Overridable Property MaximumEmployeeMatchedGiftAmount As Decimal Implements ICustomerFundRaisingMatchingGiftPlan.MaximumEmployeeMatchedGiftAmount
		Get
			Return _MaximumEmployeeMatchedGiftAmount
		End Get
		Set(Value As Decimal)
			_MaximumEmployeeMatchedGiftAmount = Value
		End Set
	End Property

	Public ReadOnly Overridable Property PlanDescriptionMessage As String Implements ICustomerFundRaisingMatchingGiftPlan.PlanDescriptionMessage
		Get
			Return _PlanDescriptionMessage
		End Get
	End Property
#End Region
#Region "Declarations"
	''' <summary>
	''' Starts as String.Empty, so an unassigned description returns an empty string rather than
	''' Nothing.
	''' </summary>
	Friend _PerGiftLimitDescription As String = String.Empty

	''' <summary>
	''' Decimal fields default to 0, which is what the matching read-only properties return before
	''' any assignment.
	''' </summary>
	Friend _Available	As Decimal
	Friend _MatchingGiftPledges	As Decimal
	Friend _MatchingGiftPayments	As Decimal
	Friend _DonationsMatched	As Decimal
	Friend _DonorsMatched	As Decimal
	Friend _MaximumEmployeeMatchedGiftAmount As Decimal
	''' <summary>
	''' Like _PerGiftLimitDescription, this starts empty, so PlanDescriptionMessage never returns
	''' Nothing unless it is set to Nothing.
	''' </summary>
	Friend _PlanDescriptionMessage As String = String.Empty

#End Region
#End Region
End Class
End Namespace

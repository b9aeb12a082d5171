' Represents one fundraising solicitor goal record as a business object, with each property
' reading and writing its value through the base class Getter and Setter under a key equal to the
' property name. The constructors only forward to BusinessObject, which builds the object from a
' container, a data row, a schema or serialized state. ContainerType ties these objects to the
' FundRaisingSolicitorGoals collection. ExpectedDonationTypeCodeString converts between a plain
' string and the code object. PropertyDescriptors gives data-binding code the bindable properties
' in a fixed column order.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo
	''' <summary>
	''' Serializable goes together with the SerializationInfo constructor below, which the formatter
	''' calls to rebuild the object from its serialized state.
	''' </summary>
	<Serializable> _
	<System.ComponentModel.Description("Fundraising Solicitor Goal")> _
	Public Class FundRaisingSolicitorGoal
		Inherits BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passing Nothing for the row gives an object that belongs to the container but has no
		''' existing data row behind it yet.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Wraps a row that was already loaded, so the getters below read the values that row
		''' holds.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization entry point; the base constructor restores the state that was saved when
		''' the object was serialized.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Tells the base class which collection type holds these goals, so anything
				' building the owning collection from this object gets FundRaisingSolicitorGoals.
				Return GetType(FundRaisingSolicitorGoals)
			End Get
		End Property


		''' <summary>
		''' Every getter returns an Object and converts it with CType, so a Nothing from Getter
		''' comes back as the type's default (0, False, Date.MinValue or Nothing for strings), while
		''' a stored value of an incompatible type throws InvalidCastException.
		''' </summary>
		Public Overridable Property FundRaisingSolicitorGoalId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.FundRaisingSolicitorGoalId
			Get
				Return CType(Getter("FundRaisingSolicitorGoalId"),Long)
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingSolicitorGoalId",Value)
			End Set
		End Property


		Public Overridable Property SolicitorMasterCustomer() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.SolicitorMasterCustomer
			Get
				Return CType(Getter("SolicitorMasterCustomer"),String)
			End Get
			Set(ByVal Value As String)
				Setter("SolicitorMasterCustomer",Value)
			End Set
		End Property


		Public Overridable Property SolicitorSubCustomer() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.SolicitorSubCustomer
			Get
				Return CType(Getter("SolicitorSubCustomer"),Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SolicitorSubCustomer",Value)
			End Set
		End Property


		Public Overridable Property BeginDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.BeginDate
			Get
				Return CType(Getter("BeginDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("BeginDate",Value)
			End Set
		End Property


		Public Overridable Property GoalBeginDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.GoalBeginDate
			Get
				Return CType(Getter("GoalBeginDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("GoalBeginDate",Value)
			End Set
		End Property


		Public Overridable Property GoalEndDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.GoalEndDate
			Get
				Return CType(Getter("GoalEndDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("GoalEndDate",Value)
			End Set
		End Property


		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"),Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag",Value)
			End Set
		End Property


		Public Overridable Property FiscalYear() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.FiscalYear
			Get
				Return CType(Getter("FiscalYear"),String)
			End Get
			Set(ByVal Value As String)
				Setter("FiscalYear",Value)
			End Set
		End Property


		Public Overridable Property Fund() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.Fund
			Get
				Return CType(Getter("Fund"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Fund",Value)
			End Set
		End Property


		Public Overridable Property Appeal() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.Appeal
			Get
				Return CType(Getter("Appeal"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Appeal",Value)
			End Set
		End Property


		Public Overridable Property Campaign() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.Campaign
			Get
				Return CType(Getter("Campaign"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Campaign",Value)
			End Set
		End Property


		Public Overridable Property GoalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.GoalAmount
			Get
				Return CType(Getter("GoalAmount"),Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("GoalAmount",Value)
			End Set
		End Property


		Public Overridable Property Comments() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.Comments
			Get
				Return CType(Getter("Comments"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments",Value)
			End Set
		End Property


		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so callers
		''' only ever see values the base class holds and cannot change them through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.AddedBy
			Get
				Return CType(Getter("AddedBy"),String)
			End Get
		End Property


		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.AddedOn
			Get
				Return CType(Getter("AddedOn"),Date)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ChangedBy
			Get
				Return CType(Getter("ChangedBy"),String)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ChangedOn
			Get
				Return CType(Getter("ChangedOn"),Date)
			End Get
		End Property


		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"),Long)
			End Get
		End Property


		''' <summary>
		''' FundInfo, AppealInfo and CampaignInfo are read-only and are fetched under their own
		''' keys, not under Fund, Appeal or Campaign; the cast to the interface fails if Getter
		''' returns any other type.
		''' </summary>
		Public Overridable ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.FundInfo
			Get
				Return CType(Getter("FundInfo"),CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
			End Get
		End Property


		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.OrganizationId
			Get
				Return CType(Getter("OrganizationId"),String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId",Value)
			End Set
		End Property


		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"),String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId",Value)
			End Set
		End Property


		Public Overridable ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.AppealInfo
			Get
				Return CType(Getter("AppealInfo"),CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
			End Get
		End Property


		Public Overridable ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.CampaignInfo
			Get
				Return CType(Getter("CampaignInfo"),CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
			End Get
		End Property


		''' <summary>
		''' Unlike the audit fields, ActualDonationAmount can be set directly, independent of
		''' RecalculateActualGivingAmount.
		''' </summary>
		Public Overridable Property ActualDonationAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ActualDonationAmount
			Get
				Return CType(Getter("ActualDonationAmount"),Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("ActualDonationAmount",Value)
			End Set
		End Property


		Public Overridable Property ExpectedDonationTypeCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal.ExpectedDonationTypeCode
			Get
				Return CType(Getter("ExpectedDonationTypeCode"),ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ExpectedDonationTypeCode",Value)
			End Set
		End Property


		''' <summary>
		''' Not Overridable and not part of the interface, so it is reached only through this class
		''' or reflection; the getter uses the two-argument Getter overload on the same key as
		''' ExpectedDonationTypeCode.
		''' </summary>
		Public Property ExpectedDonationTypeCodeString() As String
			Get
				Return CType(Getter("ExpectedDonationTypeCode",True),String)
			End Get
			Set(ByVal Value As String)
				' The lookup calls List on the current code object, so ExpectedDonationTypeCode
				' must already hold a value before a string can be assigned; the matching entry is
				' then turned back into a code object and stored through the typed property.
				Me.ExpectedDonationTypeCode = Me.ExpectedDonationTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Sub RecalculateActualGivingAmount()
			' Always throws at this level; it only works when a subclass overrides it, as the
			' message says.
			Throw New NotImplementedException(" RecalculateActualGivingAmount is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Shared and Shadows, so the call resolves by the declared type and hides any
		''' PropertyDescriptors of the base class rather than overriding it.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Finds the API type registered for the goal interface, takes only the properties
			' marked Bindable(True), and sorts them by the listed names. Any bindable property
			' missing from the list, such as FundInfo if it is bindable, comes after the listed
			' ones in the collection's default order.
			Dim Properties As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties( _
             Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal)), New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}). _
             Sort(New String() {"FundRaisingSolicitorGoalId", "SolicitorMasterCustomer", "SolicitorSubCustomer", "BeginDate", "GoalBeginDate", "GoalEndDate", "ActiveFlag", "FiscalYear", "Fund", "Appeal", "Campaign", "GoalAmount", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "OrganizationId", "OrganizationUnitId", "ActualDonationAmount", "ExpectedDonationTypeCode"})
			Return Properties
		End Function

	End Class
End Namespace

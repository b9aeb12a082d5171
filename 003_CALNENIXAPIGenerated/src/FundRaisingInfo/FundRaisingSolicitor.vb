' Defines a serializable business object for one fundraising solicitor, derived from the API's
' BusinessObject base and implementing IFundRaisingSolicitor. Persisted columns, such as
' organization, solicitor customer ids, dates, active flag and audit values, are read and written
' through the base class's Getter and Setter by property name. The child collections and related
' customers are fetched through Getter in the same way. Metrics, prospect identity and
' reassignment data are kept instead in Friend fields on the instance. The shared
' PropertyDescriptors function gives the bindable properties in a fixed order for display, and
' every operation method declared by the interface throws NotImplementedException here.
Imports CALNENIX.API.OptionInfo
Imports CALNENIX.API.ActivityInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports System.Reflection
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.MerchandiseInfo
Imports System.Collections.ObjectModel


Namespace FundRaisingInfo
	''' <summary>
	''' Serializable together with the SerializationInfo constructor below lets instances be rebuilt
	''' by runtime serialization. The Description attribute gives the display text that
	''' component-model tools show for the type.
	''' </summary>
	<Serializable()> _
	<Description("Fundraising Solicitor")> _
	Public Class FundRaisingSolicitor
		Inherits _
			CALNENIX.API.Core.BusinessObject
		Implements IFundRaisingSolicitor

		'member variables for properties
		Friend _SolicitorSoftCredits As Decimal
		''' <summary>
		''' These counters and the decimal totals beside them are Friend, so any code in the same
		''' assembly can fill them in. The matching ReadOnly properties only return them. Nothing in
		''' this class assigns them, so they read 0 until some other code writes them.
		''' </summary>
		Friend _NumberOfAssignedProspects As Long
		Friend _NumberOfActiveSolicitationPlans As Long
		Friend _NumberOfPlanActivitiesThisMonth As Long
		Friend _RawPipelineValue As Decimal
		Friend _WeightedPipelineValue As Decimal
		Friend _TotalDonationsLinkedToSolicitor As Decimal
		Friend _TotalDonationsYTDLinkedToSolicitor As Decimal
		Friend _SolicitorTotalDonations As Decimal
		Friend _SolicitorTotalDonationsYTD As Decimal
		Friend _NumberOfTasks As Integer
		''' <summary>
		''' ProspectMasterID and ProspectSubId are held here, outside the base class's named-value
		''' storage. They start as an empty string and 0 rather than Nothing.
		''' </summary>
		Friend _ProspectMasterID As String = string.Empty
		Friend _ProspectSubId As Integer
		''' <summary>
		''' This field is set only through the FundRaisingCustomer property setter and holds
		''' whatever reference the caller passes in, including Nothing.
		''' </summary>
		Friend _FundRaisingCustomer As IFundRaisingCustomer
		''' <summary>
		''' The class only reads this field, through ReassignedToSolicitor. Setting the two
		''' reassignment id fields below does not fill it, so it stays Nothing until other code in
		''' the assembly sets it.
		''' </summary>
		Friend _ReassignedToSolicitor As IFundRaisingSolicitor
		Friend _ReassignedToSolicitorMasterCustomer As String = string.Empty
		Friend _ReassignedToSolicitorSubCustomer As Integer

		''' <summary>
		''' These per-type totals (in-kind, memo, asset, stock, planned giving) follow the same rule
		''' as the other Friend totals: they are returned as they are and read 0 unless assembly
		''' code assigns them.
		''' </summary>
		Friend _TotalInkindDonationsLinkedToSolicitor As Decimal
		Friend _TotalMemoDonationsLinkedToSolicitor As Decimal
		Friend _TotalAssetDonationsLinkedToSolicitor As Decimal
		Friend _TotalStockDonationsLinkedToSolicitor As Decimal
		Friend _TotalPlannedGivingDonationsLinkedToSolicitor As Decimal



#Region "Constructors/Destructor"
		''' <summary>
		''' The parameterless constructor leaves all setup to the base class's default constructor,
		''' so the object starts with no container and no data row.
		''' </summary>
		Public Sub New()
		End Sub
		''' <summary>
		''' This constructor passes Nothing as the row, so the object is attached to the collection
		''' but has no existing data row behind it.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		''' <summary>
		''' Hands both the owning collection and an existing DataRow to the base class. This is the
		''' form to use when wrapping a row that has already been loaded.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)

		End Sub
		''' <summary>
		''' Builds the object from a schema description alone, with no container or row. How the
		''' schema is used is decided entirely by the base constructor.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)

			MyBase.New(Schema)

		End Sub
		''' <summary>
		''' This is the constructor signature that runtime serialization calls when it rebuilds an
		''' instance. It passes the stored info and context straight to the base class. The Friend
		''' fields here are not handled in this class, so they come back only if the base restores
		''' them.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Base Interface Implementation"
		''' <summary>
		''' Reports FundRaisingSolicitors as the collection type that holds this object. Overriding
		''' this in a derived class changes the container type the base class is told about.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(FundRaisingSolicitors)
			End Get
		End Property
#End Region

#Region "Properties"

		'Property: OrganizationId
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property OrganizationId() As String Implements IFundRaisingSolicitor.OrganizationId
			Get
				' Reads the value stored under the key "OrganizationId". The string key must match
				' the name the base storage uses; a misspelt key is not caught at compile time.
				Return Getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		'Property: OrganizationUnitId
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingSolicitor.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		'Property: SolicitorMasterCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property SolicitorMasterCustomer() As String Implements IFundRaisingSolicitor.SolicitorMasterCustomer
			Get
				Return Getter("SolicitorMasterCustomer")
			End Get
			Set(ByVal Value As String)
				Setter("SolicitorMasterCustomer", Value)
			End Set
		End Property

		'Property: SolicitorSubCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property SolicitorSubCustomer() As Integer Implements IFundRaisingSolicitor.SolicitorSubCustomer
			Get
				' The getter's result is returned as Integer, so the value stored under this key
				' must convert to Integer. The Date and Boolean properties below rely on the same
				' conversion for their own types.
				Return Getter("SolicitorSubCustomer")
			End Get
			Set(ByVal Value As Integer)
				Setter("SolicitorSubCustomer", Value)
			End Set
		End Property

		'Property: BeginDate
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property BeginDate() As Date Implements IFundRaisingSolicitor.BeginDate
			Get
				Return Getter("BeginDate")
			End Get
			Set(ByVal Value As Date)
				Setter("BeginDate", Value)
			End Set
		End Property

		'Property: EndDate
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property EndDate() As Date Implements IFundRaisingSolicitor.EndDate
			Get
				Return Getter("EndDate")
			End Get
			Set(ByVal Value As Date)
				Setter("EndDate", Value)
			End Set
		End Property

		'Property: ActiveFlag
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			Property ActiveFlag() As Boolean Implements IFundRaisingSolicitor.ActiveFlag
			Get
				Return Getter("ActiveFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		'Property: Comments
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			Property Comments() As String Implements IFundRaisingSolicitor.Comments
			Get
				Return Getter("Comments")
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		'Property: AddedBy
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingSolicitor.AddedBy
			Get
				' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn, and
				' ConcurrencyId, have only getters. Their values can be changed only through the
				' base storage, never through this class's public API.
				Return Getter("AddedBy")
			End Get
		End Property

		'Property: AddedOn
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingSolicitor.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		'Property: ChangedBy
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingSolicitor.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		'Property: ChangedOn
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingSolicitor.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		'Property: ConcurrencyId
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingSolicitor.ConcurrencyId
			Get
				' ConcurrencyId is exposed as Long and is read from the same named storage as the
				' other columns.
				Return Getter("ConcurrencyId")
			End Get
		End Property

		'Property: Goals
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property Goals() As IFundRaisingSolicitorGoals Implements IFundRaisingSolicitor.Goals
			Get
				' The stored object is cast to the interface type. If the base returns an object
				' of another type under this key, the cast throws an InvalidCastException when the
				' property is read.
				Return _
					CType(Getter("Goals"),  _
						IFundRaisingSolicitorGoals)
			End Get
		End Property

		'Property: FundRaisingCustomerSolicitorTeams
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property FundRaisingCustomerSolicitorTeams() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingSolicitor.FundRaisingCustomerSolicitorTeams
			Get
				Return _
					CType(Getter("FundRaisingCustomerSolicitorTeams"),  _
						IFundRaisingCustomerSolicitorTeams)
			End Get
		End Property

		'Property: SolicitorSoftCredits
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property SolicitorSoftCredits() As Decimal Implements IFundRaisingSolicitor.SolicitorSoftCredits
			Get
				' Returns the Friend field directly rather than calling Getter. Its value
				' therefore comes from whatever code set _SolicitorSoftCredits, not from the
				' named-value storage.
				Return _SolicitorSoftCredits
			End Get
		End Property

		'Property: SolicitorCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property SolicitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IFundRaisingSolicitor.SolicitorCustomer
			Get
				Return _
					CType(Getter("SolicitorCustomer"),  _
						CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		'Property: FundRaisingCredits
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property FundRaisingCredits() As IFundRaisingCredits Implements IFundRaisingSolicitor.FundRaisingCredits
			Get
				Return _
					CType(Getter("FundRaisingCredits"),  _
						IFundRaisingCredits)
			End Get
		End Property

		'Property: Teams
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property Teams() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingSolicitor.Teams
			Get
				' Teams, Prospects and FundRaisingCustomerSolicitorTeams all return
				' IFundRaisingCustomerSolicitorTeams, but each reads its own storage key. They can
				' hold different collections even though their types match.
				Return _
					CType(Getter("Teams"),  _
						IFundRaisingCustomerSolicitorTeams)
			End Get
		End Property

		'Property: Prospects
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property Prospects() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingSolicitor.Prospects
			Get
				Return _
					CType(Getter("Prospects"),  _
						IFundRaisingCustomerSolicitorTeams)
			End Get
		End Property

		'Property: NumberOfAssignedProspects
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property NumberOfAssignedProspects() As Long Implements IFundRaisingSolicitor.NumberOfAssignedProspects
			Get
				' This count and the other metric properties return their Friend fields as they
				' are. They do no recalculation or caching of their own.
				Return _NumberOfAssignedProspects
			End Get
		End Property

		'Property: NumberOfActiveSolicitationPlans
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property NumberOfActiveSolicitationPlans() As Long Implements IFundRaisingSolicitor.NumberOfActiveSolicitationPlans
			Get
				Return _NumberOfActiveSolicitationPlans
			End Get
		End Property

		'Property: NumberOfPlanActivitiesThisMonth
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property NumberOfPlanActivitiesThisMonth() As Long Implements IFundRaisingSolicitor.NumberOfPlanActivitiesThisMonth
			Get
				Return _NumberOfPlanActivitiesThisMonth
			End Get
		End Property

		'Property: RawPipelineValue
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property RawPipelineValue() As Decimal Implements IFundRaisingSolicitor.RawPipelineValue
			Get
				Return _RawPipelineValue
			End Get
		End Property

		'Property: WeightedPipelineValue
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property WeightedPipelineValue() As Decimal Implements IFundRaisingSolicitor.WeightedPipelineValue
			Get
				Return _WeightedPipelineValue
			End Get
		End Property

		'Property: ProspectPlans
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property ProspectPlans() As IFundRaisingProspectMovesPlans Implements IFundRaisingSolicitor.ProspectPlans
			Get
				Return _
					CType(Getter("ProspectPlans"),  _
						IFundRaisingProspectMovesPlans)
			End Get
		End Property

		'Property: TotalDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property TotalDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalDonationsLinkedToSolicitor
			Get
				Return _TotalDonationsLinkedToSolicitor
			End Get
		End Property

		'Property: TotalDonationsYTDLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property TotalDonationsYTDLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalDonationsYTDLinkedToSolicitor
			Get
				Return _TotalDonationsYTDLinkedToSolicitor
			End Get
		End Property

		'Property: SolicitorTotalDonations
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property SolicitorTotalDonations() As Decimal Implements IFundRaisingSolicitor.SolicitorTotalDonations
			Get
				Return _SolicitorTotalDonations
			End Get
		End Property

		'Property: SolicitorTotalDonationsYTD
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property SolicitorTotalDonationsYTD() As Decimal Implements IFundRaisingSolicitor.SolicitorTotalDonationsYTD
			Get
				Return _SolicitorTotalDonationsYTD
			End Get
		End Property

		'Property: NumberOfTasks
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property NumberOfTasks() As Integer Implements IFundRaisingSolicitor.NumberOfTasks
			Get
				Return _NumberOfTasks
			End Get
		End Property

		'Property: ProspectInfo
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property ProspectInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IFundRaisingSolicitor.ProspectInfo
			Get
				Return _
					CType(Getter("ProspectInfo"),  _
						CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		'Property: ProspectMasterID
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			Property ProspectMasterID() As String Implements IFundRaisingSolicitor.ProspectMasterID
			Get
				' ProspectMasterID and ProspectSubId are read and written on the fields only,
				' never through Setter. Changing them does not pass through the base storage path
				' used by properties such as OrganizationId.
				Return _ProspectMasterID
			End Get
			Set(ByVal Value As String)
				_ProspectMasterID = Value
			End Set
		End Property

		'Property: ProspectSubId
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property ProspectSubId() As Integer Implements IFundRaisingSolicitor.ProspectSubId
			Get
				Return _ProspectSubId
			End Get
			Set(ByVal Value As Integer)
				_ProspectSubId = Value
			End Set
		End Property

		'Property: MovePlans
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property MovePlans() As IFundRaisingProspectMovesPlans Implements IFundRaisingSolicitor.MovePlans
			Get
				Return _
					CType(Getter("MovePlans"),  _
						IFundRaisingProspectMovesPlans)
			End Get
		End Property

		'Property: FundRaisingCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			Property FundRaisingCustomer() As IFundRaisingCustomer Implements IFundRaisingSolicitor.FundRaisingCustomer
			Get
				' This setter stores the reference without any check, so assigning Nothing clears
				' it.
				Return _FundRaisingCustomer
			End Get
			Set(ByVal Value As IFundRaisingCustomer)
				_FundRaisingCustomer = Value
			End Set
		End Property

		'Property: ReassignedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property ReassignedToSolicitor() As IFundRaisingSolicitor Implements IFundRaisingSolicitor.ReassignedToSolicitor
			Get
				' This property is read-only, while the two reassignment id properties below can
				' be written. Setting those ids changes only the id fields, never this reference.
				Return _ReassignedToSolicitor
			End Get
		End Property

		'Property: ReassignedToSolicitorMasterCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			Property ReassignedToSolicitorMasterCustomer() As String Implements IFundRaisingSolicitor.ReassignedToSolicitorMasterCustomer
			Get
				' The master id and sub id of the reassigned solicitor are plain fields. Like the
				' prospect ids, they stay on this instance and are kept apart from the base
				' storage.
				Return _ReassignedToSolicitorMasterCustomer
			End Get
			Set(ByVal Value As String)
				_ReassignedToSolicitorMasterCustomer = Value
			End Set
		End Property

		'Property: ReassignedToSolicitorSubCustomer
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable Property ReassignedToSolicitorSubCustomer() As Integer Implements IFundRaisingSolicitor.ReassignedToSolicitorSubCustomer
			Get
				Return _ReassignedToSolicitorSubCustomer
			End Get
			Set(ByVal Value As Integer)
				_ReassignedToSolicitorSubCustomer = Value
			End Set
		End Property

		'Property: TotalInkindDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property TotalInkindDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalInkindDonationsLinkedToSolicitor
			Get
				Return _TotalInkindDonationsLinkedToSolicitor
			End Get
		End Property

		'Property: TotalMemoDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property TotalMemoDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalMemoDonationsLinkedToSolicitor
			Get
				Return _TotalMemoDonationsLinkedToSolicitor
			End Get
		End Property

		'Property: TotalAssetDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property TotalAssetDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalAssetDonationsLinkedToSolicitor
			Get
				Return _TotalAssetDonationsLinkedToSolicitor
			End Get
		End Property

		'Property: TotalStockDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public Overridable ReadOnly Property TotalStockDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalStockDonationsLinkedToSolicitor
			Get
				Return _TotalStockDonationsLinkedToSolicitor
			End Get
		End Property

		'Property: TotalPlannedGivingDonationsLinkedToSolicitor
		<BindableAttribute(True, BindingDirection.TwoWay)> _
		Public _
		Overridable _
			ReadOnly _
			Property TotalPlannedGivingDonationsLinkedToSolicitor() As Decimal Implements IFundRaisingSolicitor.TotalPlannedGivingDonationsLinkedToSolicitor
			Get
				Return _TotalPlannedGivingDonationsLinkedToSolicitor
			End Get
		End Property


#End Region

#Region "Methods"

		''' <summary>
		''' Declared Overridable, so a derived class can supply this method. Any call that reaches
		''' this implementation throws NotImplementedException, whatever the arguments are.
		''' </summary>
		Public Overridable Function TasksForSolicitor(ByVal TaskStatus As String, ByVal ProjectedCompletionDate As System.DateTime) As IFundRaisingProspectMovesPlanTasks Implements IFundRaisingSolicitor.TasksForSolicitor
			Throw New NotImplementedException(" TasksForSolicitor is not implemeted in the generated layer.  Please use the base layer method.")

		End Function


		Public Overridable Function CreateMovesPlanForProspect(ByVal PlanTemplateId As Long, ByVal ProspectMasteId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean Implements IFundRaisingSolicitor.CreateMovesPlanForProspect
			Throw New NotImplementedException(" CreateMovesPlanForProspect is not implemeted in the generated layer.  Please use the base layer method.")

		End Function


		Public Overridable Function CreateAdHocPlanForProspect(ByVal MovesPlanType As String, ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean Implements IFundRaisingSolicitor.CreateAdHocPlanForProspect
			Throw New NotImplementedException(" CreateAdHocPlanForProspect is not implemeted in the generated layer.  Please use the base layer method.")

		End Function


		Public Overridable Sub CreateSolicitorCustomerTeamRecord() Implements IFundRaisingSolicitor.CreateSolicitorCustomerTeamRecord
			Throw New NotImplementedException(" CreateSolicitorCustomerTeamRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub


		Public Overridable Function ProspectExists(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal BeginDate As Date) As Boolean Implements IFundRaisingSolicitor.ProspectExists
			Throw New NotImplementedException(" ProspectExists is not implemeted in the generated layer.  Please use the base layer method.")

		End Function


		''' <summary>
		''' Calling this implementation does not zero the metric fields; it throws
		''' NotImplementedException before touching any state.
		''' </summary>
		Public Overridable Sub ResetSolicitorMetrics() Implements IFundRaisingSolicitor.ResetSolicitorMetrics
			Throw New NotImplementedException(" ResetSolicitorMetrics is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub


		''' <summary>
		''' This implementation throws NotImplementedException, so the ProspectInfo property, which
		''' reads its value through Getter, is the only way this class itself exposes prospect
		''' customer data.
		''' </summary>
		Public Overridable Function GetProspectInfo(ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer) As CALNENIX.API.CustomerInfo.ICustomer Implements IFundRaisingSolicitor.GetProspectInfo
			Throw New NotImplementedException(" GetProspectInfo is not implemeted in the generated layer.  Please use the base layer method.")

		End Function


#End Region
		'  Property Descriptors can be used to extend attribute information above and beyond those declared in the interface.

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			'  IMPORTANT:  Make sure to return a COPY of the collection -- if you return the actual TypeCache property collection, your modifications will be persistent to the cache.

			'  This function has three purposes:
			'	-to allow for "context-based" display names.
			'	-to control sort order of the properties
			'	-to send more metadata to the property grid control than is permitted in the interface.

			Dim c(12) As String, d(0) As Attribute

			' The array is declared as c(12), and VB array bounds include the upper index, so it
			' holds 13 names, indexes 0 to 12. Adding a name means raising that bound as well, or
			' the new assignment goes out of range.
			c(0) = "OrganizationId"
			c(1) = "OrganizationUnitId"
			c(2) = "SolicitorMasterCustomer"
			c(3) = "SolicitorSubCustomer"
			c(4) = "BeginDate"
			c(5) = "EndDate"
			c(6) = "ActiveFlag"
			c(7) = "Comments"
			c(8) = "AddedBy"
			c(9) = "AddedOn"
			c(10) = "ChangedBy"
			c(11) = "ChangedOn"
			c(12) = "ConcurrencyId"
			' The single-element attribute array asks GetProperties only for properties marked
			' Bindable(True).
			d(0) = New BindableAttribute(True)
			' Properties are looked up on the API type that the application maps to
			' IFundRaisingSolicitor, not directly on FundRaisingSolicitor. An override in another
			' mapped type therefore decides what descriptors come back.
			Dim p = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingSolicitor)), d)

			' Sort receives the 13 names in c to fix the order in which they appear. Bindable
			' properties whose names are not in c are still returned, but c does not set their
			' position.
			Return p.Sort(c)


			' This gets the default collection and then sorts them - no changes, so cached collection is ok here.

		End Function


	End Class
End Namespace

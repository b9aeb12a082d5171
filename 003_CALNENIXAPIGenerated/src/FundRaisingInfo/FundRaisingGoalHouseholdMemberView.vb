' Wraps one data row that pairs a household member with a fund-raising goal, exposing its fields
' as typed properties for the interface it implements. Each property reads its value by key
' through the inherited Getter, and only ActualDonationAmount writes back through Setter. The
' constructors hand the container, row, schema or serialized state straight to BusinessObject, and
' ContainerType tells the base which list type holds these objects. PropertyDescriptors returns
' the bindable properties in a fixed display order for data binding.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

#End Region

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable works together with the constructor that takes SerializationInfo, which
    ''' rebuilds an instance from serialized state.
    ''' </summary>
    <Serializable(), Description("Fund Raising Goal Household Member View")>
    Public Class FundRaisingGoalHouseholdMemberView
        Inherits BusinessObject
        Implements IFundRaisingGoalHouseholdMemberView

#Region " Constructors "

		''' <summary>
		''' Leaves the object to whatever the parameterless base constructor sets up, with no
		''' container, row or schema given.
		''' </summary>
		Public Sub New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Nothing is passed as the row, so the new object belongs to the container but has no
			' DataRow behind it yet.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Binds the object to an existing DataRow so that the Getter calls below read that
			' row's values.
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization path; all state restoration is left to the base constructor.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Imposed Implementation "

		''' <summary>
		''' Returns the collection type the base class associates with this item type; it must match
		''' the list class that holds these views.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(FundRaisingGoalHouseholdMemberViewList)
			End Get
		End Property

#End Region

#Region " Properties "

		<Description("Customer Household Member Identifier")>
		Public Overridable ReadOnly Property CustomerHouseholdMemberId As Long Implements IFundRaisingGoalHouseholdMemberView.CustomerHouseholdMemberId
			Get
				' A Nothing result from Getter converts to 0 under CType, while a value that
				' cannot convert to Long throws InvalidCastException; the other value-type
				' properties behave the same way.
				Return CType(Getter("CustomerHouseholdMemberId"), Long)
			End Get
		End Property

		<Description("Customer Household Identifier")>
		Public Overridable ReadOnly Property CustomerHouseholdId As String Implements IFundRaisingGoalHouseholdMemberView.CustomerHouseholdId
			Get
				Return CType(Getter("CustomerHouseholdId"), String)
			End Get
		End Property

		<Description("Last First Name")>
		Public Overridable ReadOnly Property LastFirstName As String Implements IFundRaisingGoalHouseholdMemberView.LastFirstName
			Get
				Return CType(Getter("LastFirstName"), String)
			End Get
		End Property

		<Description("Fund Raising Customer Goal Identifier")>
		Public Overridable ReadOnly Property FundRaisingCustomerGoalId As Long Implements IFundRaisingGoalHouseholdMemberView.FundRaisingCustomerGoalId
			Get
				Return CType(Getter("FundRaisingCustomerGoalId"), Long)
			End Get
		End Property

		<Description("Organization Identifier")>
		Public Overridable ReadOnly Property OrganizationId As String Implements IFundRaisingGoalHouseholdMemberView.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
		End Property

		<Description("Organization Unit Identifier")>
		Public Overridable ReadOnly Property OrganizationUnitId As String Implements IFundRaisingGoalHouseholdMemberView.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
		End Property

		<Description("Master Customer Identifier")>
		Public Overridable ReadOnly Property MasterCustomerId As String Implements IFundRaisingGoalHouseholdMemberView.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
		End Property

		<Description("Sub Customer Identifier")>
		Public Overridable ReadOnly Property SubCustomerId As Integer Implements IFundRaisingGoalHouseholdMemberView.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
		End Property

		<Description("goal begin date")>
		Public Overridable ReadOnly Property BeginDate As Date Implements IFundRaisingGoalHouseholdMemberView.BeginDate
			Get
				' Reads key "BeginDate", which is separate from "GoalBeginDate" below even though
				' both carry the same description.
				Return CType(Getter("BeginDate"), Date)
			End Get
		End Property

		<Description("goal begin date")>
		Public Overridable ReadOnly Property GoalBeginDate As Date Implements IFundRaisingGoalHouseholdMemberView.GoalBeginDate
			Get
				Return CType(Getter("GoalBeginDate"), Date)
			End Get
		End Property

		<Description("goal end date")>
		Public Overridable ReadOnly Property GoalEndDate As Date Implements IFundRaisingGoalHouseholdMemberView.GoalEndDate
			Get
				Return CType(Getter("GoalEndDate"), Date)
			End Get
		End Property

		<Description("active flag")>
		Public Overridable ReadOnly Property ActiveFlag As Boolean Implements IFundRaisingGoalHouseholdMemberView.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
		End Property

		<Description("Fiscal Year")>
		Public Overridable ReadOnly Property FiscalYear As String Implements IFundRaisingGoalHouseholdMemberView.FiscalYear
			Get
				Return CType(Getter("FiscalYear"), String)
			End Get
		End Property

		<Description("fund")>
		Public Overridable ReadOnly Property Fund As String Implements IFundRaisingGoalHouseholdMemberView.Fund
			Get
				Return CType(Getter("Fund"), String)
			End Get
		End Property

		<Description("appeal")>
		Public Overridable ReadOnly Property Appeal As String Implements IFundRaisingGoalHouseholdMemberView.Appeal
			Get
				Return CType(Getter("Appeal"), String)
			End Get
		End Property

		<Description("campaign")>
		Public Overridable ReadOnly Property Campaign As String Implements IFundRaisingGoalHouseholdMemberView.Campaign
			Get
				Return CType(Getter("Campaign"), String)
			End Get
		End Property

		<Description("goal amount")>
		Public Overridable ReadOnly Property GoalAmount As Decimal Implements IFundRaisingGoalHouseholdMemberView.GoalAmount
			Get
				Return CType(Getter("GoalAmount"), Decimal)
			End Get
		End Property

		<Description("comments")>
		Public Overridable ReadOnly Property Comments As String Implements IFundRaisingGoalHouseholdMemberView.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
		End Property

		<Description("Expected Donation Type Code")>
		Public Overridable ReadOnly Property ExpectedDonationTypeCode As ICode Implements IFundRaisingGoalHouseholdMemberView.ExpectedDonationTypeCode
			Get
				' Returns the code as an ICode object; use ExpectedDonationTypeCodeString for its
				' text form.
				Return CType(Getter("ExpectedDonationTypeCode"), ICode)
			End Get
		End Property

		<Description("Expected Donation Type Code")>
		Public ReadOnly Property ExpectedDonationTypeCodeString As String Implements IFundRaisingGoalHouseholdMemberView.ExpectedDonationTypeCodeString
			Get
				' Reads the same key as ExpectedDonationTypeCode but passes True as the second
				' argument and casts to String, not ICode; unlike its neighbours this property is
				' not Overridable.
				Return CType(Getter("ExpectedDonationTypeCode", True), String)
			End Get
		End Property

		<Description("Actual Donation Amount")>
		Public Overridable Property ActualDonationAmount As Decimal Implements IFundRaisingGoalHouseholdMemberView.ActualDonationAmount
			Get
				' This is the only property with a setter, and Getter and Setter use the same key,
				' so a value set here is what later reads return.
				Return CType(Getter("ActualDonationAmount"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("ActualDonationAmount", Value)
			End Set
		End Property

		<Description("Fund Raising Appeal information.")>
		Public Overridable ReadOnly Property AppealInfo As IFundRaisingAppeal Implements IFundRaisingGoalHouseholdMemberView.AppealInfo
			Get
				' AppealInfo, CampaignInfo and FundInfo return related objects by key, and none of
				' the three is named in the PropertyDescriptors ordering list.
				Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
			End Get
		End Property

		<Description("Fund Raising Campaign information.")>
		Public Overridable ReadOnly Property CampaignInfo As IFundRaisingCampaign Implements IFundRaisingGoalHouseholdMemberView.CampaignInfo
			Get
				Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
			End Get
		End Property

		<Description("Fund Raising Fund information.")>
		Public Overridable ReadOnly Property FundInfo As IFundRaisingFund Implements IFundRaisingGoalHouseholdMemberView.FundInfo
			Get
				Return CType(Getter("FundInfo"), IFundRaisingFund)
			End Get
		End Property

#End Region

#Region " Methods "

        Public Overridable Sub RecalculateActualGivingAmount() Implements IFundRaisingGoalHouseholdMemberView.RecalculateActualGivingAmount
            ' Calling this at this level always throws NotImplementedException, so callers get an
            ' exception unless an overriding class replaces the method.
            Throw New System.NotImplementedException(" RecalculateActualGivingAmount is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub


#End Region

#Region " Shared "

        ''' <summary>
        ''' Shadows the base overload by signature and builds the descriptor set that binding code
        ''' uses for this view.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB array bounds are inclusive, so tmp(19) has 20 slots, one for each name filled in
            ' below.
            Dim tmp(19) As String
            Dim atr(0) As Attribute
            Dim pdc As PropertyDescriptorCollection

            tmp(0) = "CustomerHouseholdMemberId"
            tmp(1) = "CustomerHouseholdId"
            tmp(2) = "LastFirstName"
            tmp(3) = "FundRaisingCustomerGoalId"
            tmp(4) = "OrganizationId"
            tmp(5) = "OrganizationUnitId"
            tmp(6) = "MasterCustomerId"
            tmp(7) = "SubCustomerId"
            tmp(8) = "BeginDate"
            tmp(9) = "GoalBeginDate"
            tmp(10) = "GoalEndDate"
            tmp(11) = "ActiveFlag"
            tmp(12) = "FiscalYear"
            tmp(13) = "Fund"
            tmp(14) = "Appeal"
            tmp(15) = "Campaign"
            tmp(16) = "GoalAmount"
            tmp(17) = "Comments"
            tmp(18) = "ExpectedDonationTypeCode"
            tmp(19) = "ActualDonationAmount"
            ' The attribute filter keeps only properties marked Bindable(True).
            atr(0) = New BindableAttribute(True)
            ' Resolves the concrete type registered for the interface, then asks the type cache
            ' for that type's properties that match the filter.
            pdc = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)), atr)

            ' Sort places the descriptors named in tmp first, in array order, and then sorts any
            ' remaining ones, such as ExpectedDonationTypeCodeString if it is bindable,
            ' alphabetically after them.
            Return pdc.Sort(tmp)
        End Function

#End Region

    End Class

End Namespace

' Represents one fund-raising event forecast record as a business object whose properties pair
' actual amounts with forecast amounts, along with attendance counts, flags and links to related
' customers, event details, team links and registrants. Most properties read and write a named
' value through Getter and Setter, which are not declared in this class, and convert the result
' with CLng, CDec, CInt, CStr, CDate, CBool or CType. The captions, the linked customer label name
' and the three company team counts are kept in Friend fields instead, so only code in the same
' assembly can assign the read-only ones. ContainerType ties each item to the
' FundRaisingEventForecasts collection, and the shared PropertyDescriptors method fixes the order
' of the bindable properties.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Shared

Namespace FundRaisingInfo

''' <summary>
''' The Description attribute supplies the text that component-model tools show for the type. Each
''' public member carries an Implements clause, so renaming a member or changing its type here
''' requires the matching change in IFundRaisingEventForecast.
''' </summary>
<Global.System.Serializable(), Description("Fund Raising Event Forecast")>
 Public Class FundRaisingEventForecast
Inherits CALNENIX.API.Core.BusinessObject
Implements IFundRaisingEventForecast

#Region " Constructors "

	''' <summary>
	''' Nothing is assigned here: the caption strings and the label name start out empty from their
	''' initializers, and the three team counts start at zero.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Hands the owning collection to the base unchanged; this class keeps no reference to it.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	''' <summary>
	''' Passes the owning collection and a DataRow to the base constructor; this class never reads
	''' the row itself, so any value seen through Getter comes from whatever the base holds.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Schema-only construction, forwarded unchanged to the base.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

#Region " Private Member Variables "

	''' <summary>
	''' These Friend fields bypass Getter and Setter, so writes to them skip whatever the base does
	''' on Setter. They are also absent from the PropertyDescriptors name list.
	''' </summary>
	Friend _LinkedCustomerLabelName As String = String.Empty
	Friend _PreviousWalkActualsCaption As String = String.Empty
	Friend _CurrentWalkActualsCaption As String = String.Empty
	Friend _CurrentWalkForecastCaption As String = String.Empty
	Friend _PreviousYearActualsCaption As String = String.Empty
	Friend _CurrentYearActualsCaption As String = String.Empty
	Friend _CurrentYearForecastCaption As String = String.Empty
	''' <summary>
	''' The counts are Long and default to zero. Their properties are read-only, so they change only
	''' when Friend code in the same assembly writes these fields.
	''' </summary>
	Friend _CompanyTeamCaptainCount As Long
	Friend _CompanyTeamWalkerCount As Long
	Friend _CompanyTeamLeadCount As Long

#End Region

#Region " Serialization "

	''' <summary>
	''' Matches the deserialization constructor signature used with SerializationInfo and
	''' StreamingContext, and forwards both arguments to the base. Nothing in this class restores
	''' its own Friend fields here.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Names FundRaisingEventForecasts as the collection type for this item, so renaming or
	''' replacing that collection means changing this return value.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(FundRaisingEventForecasts)
		End Get
	End Property

#End Region

#Region " Interface "

	''' <summary>
	''' Each Getter-backed property uses its own name as the key string. That key must match the
	''' entry in PropertyDescriptors exactly, or ordering and lookup drift apart. CLng turns Nothing
	''' into 0 but raises InvalidCastException on DBNull, so the result depends on what Getter hands
	''' back.
	''' </summary>
	Public Overridable Property FundRaisingEventForecastingId() As Long Implements IFundRaisingEventForecast.FundRaisingEventForecastingId
		Get
			Return CLng(Getter("FundRaisingEventForecastingId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventForecastingId", Value)
		End Set
	End Property

	Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventForecast.FundRaisingEventDetailId
		Get
			Return CLng(Getter("FundRaisingEventDetailId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventDetailId", Value)
		End Set
	End Property

	Public Overridable Property FundRaisingEventTeamId() As Long Implements IFundRaisingEventForecast.FundRaisingEventTeamId
		Get
			Return CLng(Getter("FundRaisingEventTeamId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventTeamId", Value)
		End Set
	End Property

	''' <summary>
	''' CStr of Nothing returns Nothing, not an empty string, so callers that concatenate or compare
	''' this value should allow for Nothing.
	''' </summary>
	Public Overridable Property MasterCustomerId() As String Implements IFundRaisingEventForecast.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' If Getter returns a Decimal or Double, CInt rounds half to even: 2.5 gives 2 and 3.5 gives
	''' 4.
	''' </summary>
	Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingEventForecast.SubCustomerId
		Get
			Return CInt(Getter("SubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Read-only, with no Setter. Nothing in this class derives the average from
	''' ActualTotalRevenueAmount and ActualNoOfRegistrant, so the value is only what the underlying
	''' store holds.
	''' </summary>
	Public Overridable ReadOnly Property ActualRegistrantAverageAmount() As Decimal Implements IFundRaisingEventForecast.ActualRegistrantAverageAmount
		Get
			Return CDec(Getter("ActualRegistrantAverageAmount"))
		End Get
	End Property

	Public Overridable Property ActualNoOfRegistrant() As Integer Implements IFundRaisingEventForecast.ActualNoOfRegistrant
		Get
			Return CInt(Getter("ActualNoOfRegistrant"))
		End Get
		Set(ByVal Value As Integer)
			Setter("ActualNoOfRegistrant", Value)
		End Set
	End Property

	Public Overridable Property ActualCorporateOtherAmount() As Decimal Implements IFundRaisingEventForecast.ActualCorporateOtherAmount
		Get
			Return CDec(Getter("ActualCorporateOtherAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualCorporateOtherAmount", Value)
		End Set
	End Property

	Public Overridable Property ActualMatchingGiftAmount() As Decimal Implements IFundRaisingEventForecast.ActualMatchingGiftAmount
		Get
			Return CDec(Getter("ActualMatchingGiftAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualMatchingGiftAmount", Value)
		End Set
	End Property

	Public Overridable Property ActualSponsorshipAmount() As Decimal Implements IFundRaisingEventForecast.ActualSponsorshipAmount
		Get
			Return CDec(Getter("ActualSponsorshipAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualSponsorshipAmount", Value)
		End Set
	End Property

	Public Overridable Property ActualSneakerSalesAmount() As Decimal Implements IFundRaisingEventForecast.ActualSneakerSalesAmount
		Get
			Return CDec(Getter("ActualSneakerSalesAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualSneakerSalesAmount", Value)
		End Set
	End Property

	''' <summary>
	''' The total is set on its own. No code here adds the corporate, matching gift, sponsorship or
	''' sneaker amounts into it, so changing a component leaves the total unchanged.
	''' </summary>
	Public Overridable Property ActualTotalRevenueAmount() As Decimal Implements IFundRaisingEventForecast.ActualTotalRevenueAmount
		Get
			Return CDec(Getter("ActualTotalRevenueAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualTotalRevenueAmount", Value)
		End Set
	End Property

	''' <summary>
	''' Read-only like the actual average and, likewise, never computed here from the forecast total
	''' and registrant count.
	''' </summary>
	Public Overridable ReadOnly Property ForecastRegistrantAverageAmount() As Decimal Implements IFundRaisingEventForecast.ForecastRegistrantAverageAmount
		Get
			Return CDec(Getter("ForecastRegistrantAverageAmount"))
		End Get
	End Property

	Public Overridable Property ForecastNoOfRegistrant() As Integer Implements IFundRaisingEventForecast.ForecastNoOfRegistrant
		Get
			Return CInt(Getter("ForecastNoOfRegistrant"))
		End Get
		Set(ByVal Value As Integer)
			Setter("ForecastNoOfRegistrant", Value)
		End Set
	End Property

	Public Overridable Property ForecastCorporateOtherAmount() As Decimal Implements IFundRaisingEventForecast.ForecastCorporateOtherAmount
		Get
			Return CDec(Getter("ForecastCorporateOtherAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastCorporateOtherAmount", Value)
		End Set
	End Property

	Public Overridable Property ForecastMatchingGiftAmount() As Decimal Implements IFundRaisingEventForecast.ForecastMatchingGiftAmount
		Get
			Return CDec(Getter("ForecastMatchingGiftAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastMatchingGiftAmount", Value)
		End Set
	End Property

	Public Overridable Property ForecastSponsorshipAmount() As Decimal Implements IFundRaisingEventForecast.ForecastSponsorshipAmount
		Get
			Return CDec(Getter("ForecastSponsorshipAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastSponsorshipAmount", Value)
		End Set
	End Property

	Public Overridable Property ForecastSneakerSalesAmount() As Decimal Implements IFundRaisingEventForecast.ForecastSneakerSalesAmount
		Get
			Return CDec(Getter("ForecastSneakerSalesAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastSneakerSalesAmount", Value)
		End Set
	End Property

	Public Overridable Property ForecastTotalRevenueAmount() As Decimal Implements IFundRaisingEventForecast.ForecastTotalRevenueAmount
		Get
			Return CDec(Getter("ForecastTotalRevenueAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastTotalRevenueAmount", Value)
		End Set
	End Property

	Public Overridable Property Comments() As String Implements IFundRaisingEventForecast.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' The four audit members and ConcurrencyId expose no Setter, so this class never writes them.
	''' CDate of Nothing yields the default Date value rather than an error.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventForecast.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventForecast.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventForecast.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventForecast.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	''' <summary>
	''' Read-only, so callers cannot overwrite the concurrency value through this class.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventForecast.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' Walker money is a separate actual/forecast pair. It is not among the amounts listed with the
	''' registrant figures, and nothing here combines it with them.
	''' </summary>
	Public Overridable Property ActualWalkerMoney() As Decimal Implements IFundRaisingEventForecast.ActualWalkerMoney
		Get
			Return CDec(Getter("ActualWalkerMoney"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualWalkerMoney", Value)
		End Set
	End Property

	Public Overridable Property ForecastWalkerMoney() As Decimal Implements IFundRaisingEventForecast.ForecastWalkerMoney
		Get
			Return CDec(Getter("ForecastWalkerMoney"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastWalkerMoney", Value)
		End Set
	End Property

	''' <summary>
	''' The two national revenue amounts have no Actual or Forecast prefix. They are stored and read
	''' exactly like the other Decimal properties.
	''' </summary>
	Public Overridable Property NationalSneakerRevenueAmount() As Decimal Implements IFundRaisingEventForecast.NationalSneakerRevenueAmount
		Get
			Return CDec(Getter("NationalSneakerRevenueAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("NationalSneakerRevenueAmount", Value)
		End Set
	End Property

	Public Overridable Property NationalSponsorRevenueAmount() As Decimal Implements IFundRaisingEventForecast.NationalSponsorRevenueAmount
		Get
			Return CDec(Getter("NationalSponsorRevenueAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("NationalSponsorRevenueAmount", Value)
		End Set
	End Property

	''' <summary>
	''' CType passes Nothing through as Nothing. It raises InvalidCastException if Getter returns an
	''' object that does not implement ICustomer.
	''' </summary>
	Public Overridable ReadOnly Property ForecastCompanyCustomerInfo() As ICustomer Implements IFundRaisingEventForecast.ForecastCompanyCustomerInfo
		Get
			Return CType(Getter("ForecastCompanyCustomerInfo"), ICustomer)
		End Get
	End Property

	''' <summary>
	''' Read-write but backed by a plain field, so it never passes through Setter and is not among
	''' the names that PropertyDescriptors orders.
	''' </summary>
	Public Overridable Property LinkedCustomerLabelName() As String Implements IFundRaisingEventForecast.LinkedCustomerLabelName
		Get
			Return _LinkedCustomerLabelName
		End Get
		Set(ByVal Value As String)
			_LinkedCustomerLabelName = Value
		End Set
	End Property

	''' <summary>
	''' Stores the code object itself under the ForecastTypeCode key. ForecastTypeCodeString reads
	''' and writes the same key in string form.
	''' </summary>
	Public Overridable Property ForecastTypeCode() As ICode Implements IFundRaisingEventForecast.ForecastTypeCode
		Get
			Return CType(Getter("ForecastTypeCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ForecastTypeCode", Value)
		End Set
	End Property

	''' <summary>
	''' Unlike its neighbours this property is not Overridable. The getter reads the same
	''' ForecastTypeCode key with an extra True argument to Getter, and CStr converts whatever comes
	''' back.
	''' </summary>
	Public Property ForecastTypeCodeString() As String Implements IFundRaisingEventForecast.ForecastTypeCodeString
		Get
			Return CStr(Getter("ForecastTypeCode", True))
		End Get
		Set(ByVal Value As String)
			' The setter reaches the code list through the current ForecastTypeCode value, so that
			' property must already hold a code object. If it is Nothing, this line raises
			' NullReferenceException. The string is used as the key into List.Item, and
			' ToCodeObject converts the found entry before it is stored through the
			' ForecastTypeCode setter.
			ForecastTypeCode = ForecastTypeCode.List.Item(Value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Returns a whole forecast object. ImportedWalkEventDetailId below is a separate Long value,
	''' and no code here keeps the two in step.
	''' </summary>
	Public Overridable ReadOnly Property WalkImportedFromEvent() As IFundRaisingEventForecast Implements IFundRaisingEventForecast.WalkImportedFromEvent
		Get
			Return CType(Getter("WalkImportedFromEvent"), IFundRaisingEventForecast)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingPreviousEventDetail() As IFundRaisingEventDetail Implements IFundRaisingEventForecast.FundRaisingPreviousEventDetail
		Get
			Return CType(Getter("FundRaisingPreviousEventDetail"), IFundRaisingEventDetail)
		End Get
	End Property

	''' <summary>
	''' The six caption properties return Friend fields and stay empty until code in the assembly
	''' assigns them. They have no Setter and are not Getter-backed.
	''' </summary>
	Public Overridable ReadOnly Property PreviousWalkActualsCaption() As String Implements IFundRaisingEventForecast.PreviousWalkActualsCaption
		Get
			Return _PreviousWalkActualsCaption
		End Get
	End Property

	Public Overridable ReadOnly Property CurrentWalkActualsCaption() As String Implements IFundRaisingEventForecast.CurrentWalkActualsCaption
		Get
			Return _CurrentWalkActualsCaption
		End Get
	End Property

	Public Overridable ReadOnly Property CurrentWalkForecastCaption() As String Implements IFundRaisingEventForecast.CurrentWalkForecastCaption
		Get
			Return _CurrentWalkForecastCaption
		End Get
	End Property

	Public Overridable ReadOnly Property PreviousYearActualsCaption() As String Implements IFundRaisingEventForecast.PreviousYearActualsCaption
		Get
			Return _PreviousYearActualsCaption
		End Get
	End Property

	Public Overridable ReadOnly Property CurrentYearActualsCaption() As String Implements IFundRaisingEventForecast.CurrentYearActualsCaption
		Get
			Return _CurrentYearActualsCaption
		End Get
	End Property

	Public Overridable ReadOnly Property CurrentYearForecastCaption() As String Implements IFundRaisingEventForecast.CurrentYearForecastCaption
		Get
			Return _CurrentYearForecastCaption
		End Get
	End Property

	''' <summary>
	''' Wrap-around amounts follow the same actual/forecast pairing and are stored under their own
	''' keys.
	''' </summary>
	Public Overridable Property ActualWrapAroundAmount() As Decimal Implements IFundRaisingEventForecast.ActualWrapAroundAmount
		Get
			Return CDec(Getter("ActualWrapAroundAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualWrapAroundAmount", Value)
		End Set
	End Property

	Public Overridable Property ForecastWrapAroundAmount() As Decimal Implements IFundRaisingEventForecast.ForecastWrapAroundAmount
		Get
			Return CDec(Getter("ForecastWrapAroundAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ForecastWrapAroundAmount", Value)
		End Set
	End Property

	''' <summary>
	''' Exposes the collection of company team links, while FundEventTeamLink below exposes a single
	''' link. Both are read-only and cast with CType, so an object of the wrong type raises
	''' InvalidCastException.
	''' </summary>
	Public Overridable ReadOnly Property FundEventCompanyTeams() As IFundRaisingEventTeamLinks Implements IFundRaisingEventForecast.FundEventCompanyTeams
		Get
			Return CType(Getter("FundEventCompanyTeams"), IFundRaisingEventTeamLinks)
		End Get
	End Property

	Public Overridable ReadOnly Property FundEventTeamLink() As IFundRaisingEventTeamLink Implements IFundRaisingEventForecast.FundEventTeamLink
		Get
			Return CType(Getter("FundEventTeamLink"), IFundRaisingEventTeamLink)
		End Get
	End Property

	''' <summary>
	''' The team counts come from the Friend fields rather than from FundEventCompanyTeams. Reading
	''' them does not count anything, so they stay zero unless assigned.
	''' </summary>
	Public Overridable ReadOnly Property CompanyTeamCaptainCount() As Long Implements IFundRaisingEventForecast.CompanyTeamCaptainCount
		Get
			Return _CompanyTeamCaptainCount
		End Get
	End Property

	Public Overridable ReadOnly Property CompanyTeamWalkerCount() As Long Implements IFundRaisingEventForecast.CompanyTeamWalkerCount
		Get
			Return _CompanyTeamWalkerCount
		End Get
	End Property

	Public Overridable ReadOnly Property CompanyTeamLeadCount() As Long Implements IFundRaisingEventForecast.CompanyTeamLeadCount
		Get
			Return _CompanyTeamLeadCount
		End Get
	End Property

	''' <summary>
	''' FundEventDetail and FundRaisingPreviousEventDetail both return IFundRaisingEventDetail but
	''' use different keys, so they can refer to different detail records.
	''' </summary>
	Public Overridable ReadOnly Property FundEventDetail() As IFundRaisingEventDetail Implements IFundRaisingEventForecast.FundEventDetail
		Get
			Return CType(Getter("FundEventDetail"), IFundRaisingEventDetail)
		End Get
	End Property

	''' <summary>
	''' A single team link view and, below, a list of company team link views, each read-only under
	''' its own key.
	''' </summary>
	Public Overridable ReadOnly Property EventTeamLinkView() As IFundRaisingEventTeamLinkView Implements IFundRaisingEventForecast.EventTeamLinkView
		Get
			Return CType(Getter("EventTeamLinkView"), IFundRaisingEventTeamLinkView)
		End Get
	End Property

	Public Overridable ReadOnly Property EventCompanyTeamLinkView() As IFundRaisingEventTeamLinkViewList Implements IFundRaisingEventForecast.EventCompanyTeamLinkView
		Get
			Return CType(Getter("EventCompanyTeamLinkView"), IFundRaisingEventTeamLinkViewList)
		End Get
	End Property

	''' <summary>
	''' CBool turns Nothing into False, so an unset flag reads as False.
	''' </summary>
	Public Overridable Property ManualFlag() As Boolean Implements IFundRaisingEventForecast.ManualFlag
		Get
			Return CBool(Getter("ManualFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("ManualFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Unlike the audit dates this date has a Setter, so callers record it themselves.
	''' </summary>
	Public Overridable Property LastActualCalcDate() As Date Implements IFundRaisingEventForecast.LastActualCalcDate
		Get
			Return CDate(Getter("LastActualCalcDate"))
		End Get
		Set(ByVal Value As Date)
			Setter("LastActualCalcDate", Value)
		End Set
	End Property

	''' <summary>
	''' A plain stored flag. Nothing in this class acts on it when it is read or set.
	''' </summary>
	Public Overridable Property CompanyForecastTeamRollupFlag() As Boolean Implements IFundRaisingEventForecast.CompanyForecastTeamRollupFlag
		Get
			Return CBool(Getter("CompanyForecastTeamRollupFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("CompanyForecastTeamRollupFlag", Value)
		End Set
	End Property

	Public Overridable Property FundRaisingEventMasterId() As Long Implements IFundRaisingEventForecast.FundRaisingEventMasterId
		Get
			Return CLng(Getter("FundRaisingEventMasterId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventMasterId", Value)
		End Set
	End Property

	''' <summary>
	''' Returns IFundRaisingEventMasters under its own key. It is not looked up from
	''' FundRaisingEventMasterId by any code here.
	''' </summary>
	Public Overridable ReadOnly Property FundRaisingFunctionInfo() As IFundRaisingEventMasters Implements IFundRaisingEventForecast.FundRaisingFunctionInfo
		Get
			Return CType(Getter("FundRaisingFunctionInfo"), IFundRaisingEventMasters)
		End Get
	End Property

	Public Overridable Property NumofInternalKickoffs() As Long Implements IFundRaisingEventForecast.NumofInternalKickoffs
		Get
			Return CLng(Getter("NumofInternalKickoffs"))
		End Get
		Set(ByVal Value As Long)
			Setter("NumofInternalKickoffs", Value)
		End Set
	End Property

	Public Overridable Property TeamGoal() As Decimal Implements IFundRaisingEventForecast.TeamGoal
		Get
			Return CDec(Getter("TeamGoal"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("TeamGoal", Value)
		End Set
	End Property

	''' <summary>
	''' Held as Decimal, so fractional values pass through unrounded, unlike the Long counts around
	''' it where CLng rounds to a whole number.
	''' </summary>
	Public Overridable Property NumofWalkerGoals() As Decimal Implements IFundRaisingEventForecast.NumofWalkerGoals
		Get
			Return CDec(Getter("NumofWalkerGoals"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("NumofWalkerGoals", Value)
		End Set
	End Property

	''' <summary>
	''' The four attendance figures are Long and stored independently. Nothing here totals them or
	''' checks them against NumofInternalKickoffs.
	''' </summary>
	Public Overridable Property CorporateRecruitmentEventAttendance() As Long Implements IFundRaisingEventForecast.CorporateRecruitmentEventAttendance
		Get
			Return CLng(Getter("CorporateRecruitmentEventAttendance"))
		End Get
		Set(ByVal Value As Long)
			Setter("CorporateRecruitmentEventAttendance", Value)
		End Set
	End Property

	Public Overridable Property FamilyTeamEventAttendance() As Long Implements IFundRaisingEventForecast.FamilyTeamEventAttendance
		Get
			Return CLng(Getter("FamilyTeamEventAttendance"))
		End Get
		Set(ByVal Value As Long)
			Setter("FamilyTeamEventAttendance", Value)
		End Set
	End Property

	Public Overridable Property TeamCaptKickoffAttendance() As Long Implements IFundRaisingEventForecast.TeamCaptKickoffAttendance
		Get
			Return CLng(Getter("TeamCaptKickoffAttendance"))
		End Get
		Set(ByVal Value As Long)
			Setter("TeamCaptKickoffAttendance", Value)
		End Set
	End Property

	Public Overridable Property AwardsCeremonyAttendance() As Long Implements IFundRaisingEventForecast.AwardsCeremonyAttendance
		Get
			Return CLng(Getter("AwardsCeremonyAttendance"))
		End Get
		Set(ByVal Value As Long)
			Setter("AwardsCeremonyAttendance", Value)
		End Set
	End Property

	Public Overridable Property ImportedWalkEventDetailId() As Long Implements IFundRaisingEventForecast.ImportedWalkEventDetailId
		Get
			Return CLng(Getter("ImportedWalkEventDetailId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ImportedWalkEventDetailId", Value)
		End Set
	End Property

	''' <summary>
	''' Read-only access to the registrant collection. Nothing here compares its size with
	''' ActualNoOfRegistrant.
	''' </summary>
	Public Overridable ReadOnly Property Registrants() As IFundRaisingEventRegistrants Implements IFundRaisingEventForecast.Registrants
		Get
			Return CType(Getter("Registrants"), IFundRaisingEventRegistrants)
		End Get
	End Property

	Public Overridable Function SetForecastToCurrentActuals() As Boolean Implements IFundRaisingEventForecast.SetForecastToCurrentActuals
		Throw New System.NotImplementedException(" SetForecastToCurrentActuals is not implemeted in the generated layer.  Please use the base layer method.")

	End Function

	Public Overridable Sub DistributeForecastAmongTeams() Implements IFundRaisingEventForecast.DistributeForecastAmongTeams
		Throw New System.NotImplementedException(" DistributeForecastAmongTeams is not implemeted in the generated layer.  Please use the base layer method.")

	End Sub

	Public Overridable Function GetForecastByCompanyFlag() As Boolean Implements IFundRaisingEventForecast.GetForecastByCompanyFlag
		Throw New System.NotImplementedException(" GetForecastByCompanyFlag is not implemeted in the generated layer.  Please use the base layer method.")

	End Function

	''' <summary>
	''' Shared, so callers can get the bindable property order without an instance. The type comes
	''' from GetAPITypeForInterface for the interface rather than from this class, so the resolved
	''' type decides which descriptors exist.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' The upper bound 43 gives 44 slots, numbered 0 to 43, and every slot is filled below.
		' Adding a property to the ordered list means raising this bound, because writing
		' names(44) raises IndexOutOfRangeException.
		Dim names(43) As String
		' One slot, holding the single filter attribute passed to GetProperties.
		Dim attributes(0) As Attribute
		names(0) = "FundRaisingEventForecastingId"
		names(1) = "FundRaisingEventDetailId"
		names(2) = "FundRaisingEventTeamId"
		names(3) = "MasterCustomerId"
		names(4) = "SubCustomerId"
		names(5) = "ActualRegistrantAverageAmount"
		names(6) = "ActualNoOfRegistrant"
		names(7) = "ActualCorporateOtherAmount"
		names(8) = "ActualMatchingGiftAmount"
		names(9) = "ActualSponsorshipAmount"
		names(10) = "ActualSneakerSalesAmount"
		names(11) = "ActualTotalRevenueAmount"
		names(12) = "ForecastRegistrantAverageAmount"
		names(13) = "ForecastNoOfRegistrant"
		names(14) = "ForecastCorporateOtherAmount"
		names(15) = "ForecastMatchingGiftAmount"
		names(16) = "ForecastSponsorshipAmount"
		names(17) = "ForecastSneakerSalesAmount"
		names(18) = "ForecastTotalRevenueAmount"
		names(19) = "Comments"
		names(20) = "AddedBy"
		names(21) = "AddedOn"
		names(22) = "ChangedBy"
		names(23) = "ChangedOn"
		names(24) = "ConcurrencyId"
		names(25) = "ActualWalkerMoney"
		names(26) = "ForecastWalkerMoney"
		names(27) = "NationalSneakerRevenueAmount"
		names(28) = "NationalSponsorRevenueAmount"
		' Only the ForecastTypeCode key is listed; ForecastTypeCodeString, which reads the same
		' key, has no entry of its own.
		names(29) = "ForecastTypeCode"
		names(30) = "ActualWrapAroundAmount"
		names(31) = "ForecastWrapAroundAmount"
		names(32) = "ManualFlag"
		names(33) = "LastActualCalcDate"
		names(34) = "CompanyForecastTeamRollupFlag"
		names(35) = "FundRaisingEventMasterId"
		names(36) = "NumofInternalKickoffs"
		names(37) = "TeamGoal"
		names(38) = "NumofWalkerGoals"
		names(39) = "CorporateRecruitmentEventAttendance"
		names(40) = "FamilyTeamEventAttendance"
		names(41) = "TeamCaptKickoffAttendance"
		names(42) = "AwardsCeremonyAttendance"
		names(43) = "ImportedWalkEventDetailId"
		' Only descriptors carrying BindableAttribute(True) pass this filter, so a property that
		' is not bindable is left out even if its name is listed.
		attributes(0) = New BindableAttribute(True)
		' Sort with a names array puts the listed descriptors first, in array order
		' (FundRaisingEventForecastingId first and ImportedWalkEventDetailId forty-fourth),
		' followed by any descriptors not named in the array.
		Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventForecast)), attributes).Sort(names)
	End Function

#End Region

End Class
End Namespace

' Exposes one fund raising event progress report record as a typed business object whose
' properties all read and write through the base class's Getter and Setter by string key. Those
' keys are the property names registered in the schema that
' FundRaisingEventProgressReports.InitializeSchema builds, and that schema also holds the column
' mapping, limits and the two related objects. ContainerType ties each item back to that
' collection type. The shared PropertyDescriptors gives data-binding code the bindable properties
' in a fixed order.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace FundRaisingInfo

	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, and the
	''' implemented interface is the type the collection casts items to.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Fund Raising Event Progress Report")> _
	Public Class FundRaisingEventProgressReport
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport

#Region " Methods "

#Region " Constructors "

		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Gives the item a container but no backing DataRow, because Nothing is passed in the
		''' row's place.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

			MyBase.New(Container, Nothing)

		End Sub

		''' <summary>
		''' Wraps an existing DataRow, with Container being the collection that the item belongs to.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' Deserialization constructor; it forwards info and context unchanged so the base class
		''' restores the state.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

		''' <summary>
		''' Reports FundRaisingEventProgressReports as the collection type for this item; that class
		''' builds the schema these properties are keyed against.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventProgressReports)
			End Get
		End Property


#Region " Properties and Methods "


		Public Overridable Property FundRaisingEventProgressReportId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.FundRaisingEventProgressReportId
			Get
				' Getter is keyed by the schema property name, so keep the strings in step with
				' InitializeSchema; if Getter yields Nothing, CLng turns it into 0.
				Return CLng(Me.Getter("FundRaisingEventProgressReportId"))
			End Get
			Set(ByVal Value As Long)
				Me.Setter("FundRaisingEventProgressReportId", Value)
			End Set
		End Property

		Public Overridable Property FundRaisingEventProgressReportTemplateId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.FundRaisingEventProgressReportTemplateId
			Get
				Return CLng(Me.Getter("FundRaisingEventProgressReportTemplateId"))
			End Get
			Set(ByVal Value As Long)
				Me.Setter("FundRaisingEventProgressReportTemplateId", Value)
			End Set
		End Property

		Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.FundRaisingEventDetailId
			Get
				Return CLng(Me.Getter("FundRaisingEventDetailId"))
			End Get
			Set(ByVal Value As Long)
				Me.Setter("FundRaisingEventDetailId", Value)
			End Set
		End Property

		Public Overridable Property ReportName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.ReportName
			Get
				' CStr passes Nothing through unchanged, so an unset name reads as Nothing, not as
				' an empty string.
				Return CStr(Me.Getter("ReportName"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("ReportName", Value)
			End Set
		End Property

		Public Overridable Property MergeText1() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.MergeText1
			Get
				Return CStr(Me.Getter("MergeText1"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("MergeText1", Value)
			End Set
		End Property

		Public Overridable Property MergeText2() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.MergeText2
			Get
				Return CStr(Me.Getter("MergeText2"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("MergeText2", Value)
			End Set
		End Property

		Public Overridable Property RegistrationUrl() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.RegistrationUrl
			Get
				Return CStr(Me.Getter("RegistrationUrl"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("RegistrationUrl", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property ProgressReportTemplates() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.ProgressReportTemplates
			Get
				' The schema joins this collection on FundRaisingEventProgressReportTemplateId;
				' DirectCast throws if Getter returns an object that does not implement the
				' collection interface.
				Return DirectCast(Me.Getter("ProgressReportTemplates"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates)
			End Get
		End Property

		''' <summary>
		''' The audit fields AddedBy through ConcurrencyId have getters only, so callers cannot set
		''' them through this interface.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.AddedBy
			Get
				Return CStr(Me.Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.AddedOn
			Get
				' CDate of Nothing yields the default Date value, so an unset AddedOn reads as
				' that value rather than Nothing.
				Return CDate(Me.Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.ChangedBy
			Get
				Return CStr(Me.Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.ChangedOn
			Get
				Return CDate(Me.Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.ConcurrencyId
			Get
				Return CLng(Me.Getter("ConcurrencyId"))
			End Get
		End Property

		Public Overridable ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport.FundRaisingEventInfo
			Get
				' The single related event detail is joined on FundRaisingEventDetailId, and the
				' schema's relationship type for it is ContainerIsChild.
				Return DirectCast(Me.Getter("FundRaisingEventInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
			End Get
		End Property


#End Region

		''' <summary>
		''' Builds the descriptor list that data binding uses for this item: only properties
		''' carrying BindableAttribute(True) are fetched, and these are then reordered by the sort
		''' array.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' sort(11) declares indices 0 to 11, which holds twelve names; adding a scalar
			' property to the order means raising this bound and adding its name.
			Dim sort(11) As String
			Dim attr(0) As System.Attribute

			sort(0) = "FundRaisingEventProgressReportId"
			sort(1) = "FundRaisingEventProgressReportTemplateId"
			sort(2) = "FundRaisingEventDetailId"
			sort(3) = "ReportName"
			sort(4) = "MergeText1"
			sort(5) = "MergeText2"
			sort(6) = "RegistrationUrl"
			sort(7) = "AddedBy"
			sort(8) = "AddedOn"
			sort(9) = "ChangedBy"
			sort(10) = "ChangedOn"
			sort(11) = "ConcurrencyId"

			attr(0) = New ComponentModel.BindableAttribute(True)

			' The concrete type is resolved from the interface rather than taken as this class, so
			' the descriptors describe whatever type is registered for
			' IFundRaisingEventProgressReport.
			PropertyDescriptors = App.TypeCache.GetProperties(CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)), attr)

			' Sort puts the twelve named properties first in array order; any others, such as
			' ProgressReportTemplates or FundRaisingEventInfo if they are bindable, follow in the
			' collection's default sort.
			Return PropertyDescriptors.Sort(sort)

		End Function

#End Region

	End Class

End Namespace

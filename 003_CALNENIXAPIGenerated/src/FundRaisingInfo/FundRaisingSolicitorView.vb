' A read-only business object for one fundraising solicitor row, whose properties each read a
' named column through the base Getter. The constructors hand off to BusinessObject to build an
' instance that is empty, owned by a collection, backed by a DataRow, schema-driven or
' deserialized. ContainerType ties instances to FundRaisingSolicitorViewList. PropertyDescriptors
' gives data-binding code the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo
	<Serializable()> _
	<ComponentModel.Description("Fundraising Solicitor View")> _
	Public Class FundRaisingSolicitorView
		Inherits BusinessObject
		Implements IFundRaisingSolicitorView

		#Region " Properties / Business Object "
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Joins a collection with no backing row, passing Nothing for the row to the base
		''' constructor.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Row-backed form: the property getters read their values by column name from the row held
		''' by the base class.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor that goes with the Serializable attribute; all state is
		''' restored by the base class.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Tells the base class which collection type holds instances of this class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(FundRaisingSolicitorViewList)
			End Get
		End Property

		Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingSolicitorView.MasterCustomerId
			Get
				Return Getter(Of String)("MasterCustomerId")
			End Get
		End Property

		Public Overridable ReadOnly Property SubCustomerId() As String Implements IFundRaisingSolicitorView.SubCustomerId
			Get
				Return Getter(Of String)("SubCustomerId")
			End Get
		End Property

		Public Overridable ReadOnly Property CustomerLabelName() As String Implements IFundRaisingSolicitorView.CustomerLabelName
			Get
				Return Getter(Of String)("CustomerLabelName")
			End Get
		End Property

		Public Overridable ReadOnly Property SearchName() As String Implements IFundRaisingSolicitorView.SearchName
			Get
				Return Getter(Of String)("SearchName")
			End Get
		End Property

		Public Overridable ReadOnly Property City() As String Implements IFundRaisingSolicitorView.City
			Get
				Return Getter(Of String)("City")
			End Get
		End Property

		Public Overridable ReadOnly Property State() As String Implements IFundRaisingSolicitorView.State
			Get
				Return Getter(Of String)("State")
			End Get
		End Property

		Public Overridable ReadOnly Property PostalCode() As String Implements IFundRaisingSolicitorView.PostalCode
			Get
				Return Getter(Of String)("PostalCode")
			End Get
		End Property

		Public Overridable ReadOnly Property Team() As String Implements IFundRaisingSolicitorView.Team
			Get
				Return Getter(Of String)("Team")
			End Get
		End Property

		Public Overridable ReadOnly Property TeamDescription() As String Implements IFundRaisingSolicitorView.TeamDescription
			Get
				Return Getter(Of String)("TeamDescription")
			End Get
		End Property

		''' <summary>
		''' Reads the TeamRoleCode column as a typed ICode value.
		''' </summary>
		Public Overridable ReadOnly Property TeamRoleCode() As ICode Implements IFundRaisingSolicitorView.TeamRoleCode
			Get
				Return Getter(Of ICode)("TeamRoleCode")
			End Get
		End Property

		''' <summary>
		''' Reads the same TeamRoleCode column as a String with an extra True argument. Unlike most
		''' properties here it is not Overridable.
		''' </summary>
		Public ReadOnly Property TeamRoleCodeString() As System.String Implements IFundRaisingSolicitorView.TeamRoleCodeString
			Get
				Return Getter(Of String)("TeamRoleCode", True)
			End Get
		End Property

		Public Overridable ReadOnly Property TeamRoleDescription() As String Implements IFundRaisingSolicitorView.TeamRoleDescription
			Get
				Return Getter(Of String)("TeamRoleDescription")
			End Get
		End Property

		''' <summary>
		''' Typed as Date, a value type, so the getter yields a Date and never Nothing.
		''' </summary>
		Public Overridable ReadOnly Property BeginDate() As Date Implements IFundRaisingSolicitorView.BeginDate
			Get
				Return Getter(Of Date)("BeginDate")
			End Get
		End Property

		Public Overridable ReadOnly Property EndDate() As Date Implements IFundRaisingSolicitorView.EndDate
			Get
				Return Getter(Of Date)("EndDate")
			End Get
		End Property

		Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
			' These 13 names set the order passed to Sort. TeamRoleCodeString is not among them.
			Dim Properties = {"MasterCustomerId", "SubCustomerId", "CustomerLabelName", "SearchName", "City", "State", "PostalCode", "Team", "TeamDescription", "TeamRoleCode", "TeamRoleDescription", "BeginDate", "EndDate"}
		' VB sizes the array by its upper bound, so (0) makes a one-element array.
		Dim Attributes(0) As Global.System.Attribute
		Attributes(0) = New ComponentModel.BindableAttribute(True)
		' Looks up the concrete API type for the interface, gets its properties filtered by
		' BindableAttribute(True), and sorts them by the names above.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingSolicitorView)), Attributes).Sort(Properties)
		End Function

		#End Region

End Class

End Namespace

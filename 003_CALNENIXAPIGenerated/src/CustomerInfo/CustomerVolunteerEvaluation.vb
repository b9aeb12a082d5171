Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.PersonaSecurityInfo

Namespace CustomerInfo
	''' <summary>
	''' Represents a(n) Customer Volunteer Evaluation object.
	''' </summary>
	<Description("Customer Volunteer Evaluation")>
	<Serializable>
	Public Class CustomerVolunteerEvaluation
		Inherits BusinessObject
		Implements ICustomerVolunteerEvaluation

	#Region "Initialization"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

	    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
	        MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
	#End Region

	#Region "Public Properties"
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Reports the collection class that holds evaluation objects.
				Return GetType(CustomerVolunteerEvaluations)
			End Get
		End Property

		''' <summary>
		''' This value property displays the Volunteer Evaluation ID.
		''' </summary>
		Public Overridable Property CustomerVolunteerEvaluationId As Long Implements ICustomerVolunteerEvaluation.CustomerVolunteerEvaluationId
			Get
				' If Getter returns Nothing, CLng yields 0, so an unset id reads as 0. A DBNull
				' value would make the conversion throw instead.
				Return CLng(Me.Getter("CustomerVolunteerEvaluationId"))
			End Get
			Set(ByVal Value As Long)
				Me.Setter("CustomerVolunteerEvaluationId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Organization Identifier (Id).
		''' </summary>
		Public Overridable Property OrganizationId As String Implements ICustomerVolunteerEvaluation.OrganizationId
			Get
				Return CStr(Me.Getter("OrganizationId"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Organization Unit Id.
		''' </summary>
		Public Overridable Property OrganizationUnitId As String Implements ICustomerVolunteerEvaluation.OrganizationUnitId
			Get
				Return CStr(Me.Getter("OrganizationUnitId"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Master Customer Id.
		''' </summary>
		Public Overridable Property MasterCustomerId As String Implements ICustomerVolunteerEvaluation.MasterCustomerId
			Get
				Return CStr(Me.Getter("MasterCustomerId"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Sub Customer Id.
		''' </summary>
		Public Overridable Property SubCustomerId As Integer Implements ICustomerVolunteerEvaluation.SubCustomerId
			Get
				Return CInt(Me.Getter("SubCustomerId"))
			End Get
			Set(ByVal Value As Integer)
				Me.Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the date of the volunteer's evaluation.
		''' </summary>
		Public Overridable Property EvaluationDate As Date Implements ICustomerVolunteerEvaluation.EvaluationDate
			Get
				' If Getter returns Nothing, CDate yields Date.MinValue rather than an empty
				' value.
				Return CDate(Me.Getter("EvaluationDate"))
			End Get
			Set(ByVal Value As Date)
				Me.Setter("EvaluationDate", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the master customer ID of the user who evaluated the volunteer.
		''' </summary>
		Public Overridable Property EvaluatedByUserId As String Implements ICustomerVolunteerEvaluation.EvaluatedByUserId
			Get
				Return CStr(Me.Getter("EvaluatedByUserId"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("EvaluatedByUserId", Value)
			End Set
		End Property

		''' <summary>
		''' This code property displays the overall score given on this evaluation.
		''' </summary>
		Public Overridable Property OverallEvaluationScoreCode As ICode Implements ICustomerVolunteerEvaluation.OverallEvaluationScoreCode
			Get
				Return Me.Getter("OverallEvaluationScoreCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("OverallEvaluationScoreCode", Value)
			End Set
		End Property

		''' <summary>
		''' This code property displays the overall score given on this evaluation.
		''' </summary>
		Public Property OverallEvaluationScoreCodeString As String Implements ICustomerVolunteerEvaluation.OverallEvaluationScoreCodeString
			Get
				' This reads the same stored field as OverallEvaluationScoreCode, so the two
				' properties always reflect one value.
				Return CStr(Me.Getter("OverallEvaluationScoreCode", True))
			End Get
			Set(ByVal Value As String)
				' The current OverallEvaluationScoreCode object supplies the code list used to
				' resolve the string, so it must not be Nothing when this setter runs. The
				' resolved code object then replaces it.
				Me.OverallEvaluationScoreCode = Me.OverallEvaluationScoreCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' This value property displays the beginning of the period of time covered by this evaluation.
		''' </summary>
		Public Overridable Property EvaluationPeriodBeginDate As Date Implements ICustomerVolunteerEvaluation.EvaluationPeriodBeginDate
			Get
				Return CDate(Me.Getter("EvaluationPeriodBeginDate"))
			End Get
			Set(ByVal Value As Date)
				Me.Setter("EvaluationPeriodBeginDate", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the end of the period of time covered by this evaluation.
		''' </summary>
		Public Overridable Property EvaluationPeriodEndDate As Date Implements ICustomerVolunteerEvaluation.EvaluationPeriodEndDate
			Get
				Return CDate(Me.Getter("EvaluationPeriodEndDate"))
			End Get
			Set(ByVal Value As Date)
				Me.Setter("EvaluationPeriodEndDate", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays any comments on the volunteer's evaluation.
		''' </summary>
		Public Overridable Property EvaluationComments As String Implements ICustomerVolunteerEvaluation.EvaluationComments
			Get
				Return CStr(Me.Getter("EvaluationComments"))
			End Get
			Set(ByVal Value As String)
				Me.Setter("EvaluationComments", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the logon ID of the person that added the record.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements ICustomerVolunteerEvaluation.AddedBy
			Get
				Return CStr(Me.Getter("AddedBy"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the date the record was added.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerVolunteerEvaluation.AddedOn
			Get
				Return CDate(Me.Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the logon ID of the person who last modified the record.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerVolunteerEvaluation.ChangedBy
			Get
				Return CStr(Me.Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the date the record was last modified.
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerVolunteerEvaluation.ChangedOn
			Get
				Return CDate(Me.Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the concurrency ID.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerVolunteerEvaluation.ConcurrencyId
			Get
				Return CLng(Me.Getter("ConcurrencyId"))
			End Get
		End Property


		''' <summary>
		''' This Business Object Reference property returns the Evaluator Information object.
		''' </summary>
		Public Overridable ReadOnly Property EvaluatorInfo As IPersonaSecurityUser Implements ICustomerVolunteerEvaluation.EvaluatorInfo
			Get
				' This property is not in the PropertyDescriptors name list, so it has no fixed
				' place in that ordering.
				Return Me.Getter("EvaluatorInfo")
			End Get
		End Property
	#End Region

	#Region "Public Shared Methods"
		Public Shared Function PropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection
			Dim proplist As System.ComponentModel.PropertyDescriptorCollection 
			' VB arrays are declared by upper bound, so propnames(15) holds 16 names, indexes 0
			' through 15. The bound and the assignments below must change together.
			Dim propnames(15) as string
			propnames(0) = "CustomerVolunteerEvaluationId"
			propnames(1) = "OrganizationId"
			propnames(2) = "OrganizationUnitId"
			propnames(3) = "MasterCustomerId"
			propnames(4) = "SubCustomerId"
			propnames(5) = "EvaluationDate"
			propnames(6) = "EvaluatedByUserId"
			propnames(7) = "OverallEvaluationScoreCode"
			propnames(8) = "EvaluationPeriodBeginDate"
			propnames(9) = "EvaluationPeriodEndDate"
			propnames(10) = "EvaluationComments"
			propnames(11) = "AddedBy"
			propnames(12) = "AddedOn"
			propnames(13) = "ChangedBy"
			propnames(14) = "ChangedOn"
			propnames(15) = "ConcurrencyId"

			Dim a(0) As Attribute
			' Only properties marked Bindable(True) are meant to be returned, because this array
			' is passed as the attribute filter.
			a(0) = New BindableAttribute(True)
			
			' Descriptors come from the type the application maps to ICustomerVolunteerEvaluation,
			' which need not be this class.
			proplist = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICustomerVolunteerEvaluation)), a)
			
			' Sort applies the names in this order first, then sorts the rest alphabetically.
			' EvaluatorInfo is not listed, so it would follow the sixteen named properties if it
			' is returned.
			Return proplist.Sort(propnames)
		End Function

	#End Region

	End Class

End Namespace

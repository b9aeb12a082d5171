' Represents one record of reviewer evaluation criterion settings as a serializable business
' object. It exposes the organization and organization-unit ids, call and submission-type codes, a
' criterion sequence, description and code, comments and audit columns as typed properties. Each
' property reads or writes through the base class's Getter and Setter, keyed by a column name
' equal to the property name. ContainerType ties instances to their collection type, and
' PropertyDescriptors supplies a fixed column order for data binding.
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.SqlDbType
Imports CALNENIX.API.Core
Imports CALNENIX.API.Shared
Imports CALNENIX.API.Enumerations
Namespace AbstractInfo
	<System.Serializable()>
	<DescriptionAttribute("Abstract Call Submission Type Reviewer Evaluation Control")>
	Public Class AbstractCallSubmissionTypeReviewerEvaluationControl
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl
		''' <summary>
		''' Every constructor forwards straight to BusinessObject and adds no state of its own, so
		''' which one to call depends only on the data source: nothing, a collection, a collection
		''' with a row, a schema, or serialized data.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Nothing is passed as the row, so the object joins the collection with no existing
			' row behind it.
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' The Serializable attribute needs this constructor, and it lets the base class restore
		''' the object's state from the serialized info.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' The base class reads this to learn which collection type holds this kind of object.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As System.Type
			Get
				Return GetType(AbstractCallSubmissionTypeReviewerEvaluationControls)
			End Get
		End Property
#Region " Generated code, do not modify "
		''' <summary>
		''' The getter casts whatever Getter returns for this column to Long, so the stored value
		''' must convert to Long or CType throws.
		''' </summary>
		Public Overridable Property AbstractCallSubmissionTypeReviewerEvaluationControlId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.AbstractCallSubmissionTypeReviewerEvaluationControlId
			Get
				Return CType(Getter("AbstractCallSubmissionTypeReviewerEvaluationControlId"), Long)
			End Get
			Set
				Setter("AbstractCallSubmissionTypeReviewerEvaluationControlId", Value)
			End Set
		End Property
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set
				Setter("OrganizationId", Value)
			End Set
		End Property
		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set
				Setter("OrganizationUnitId", Value)
			End Set
		End Property
		Public Overridable Property AbstractCallCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.AbstractCallCode
			Get
				Return CType(Getter("AbstractCallCode"), String)
			End Get
			Set
				Setter("AbstractCallCode", Value)
			End Set
		End Property
		Public Overridable Property SubmissionTypeCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.SubmissionTypeCode
			Get
				Return CType(Getter("SubmissionTypeCode"), String)
			End Get
			Set
				Setter("SubmissionTypeCode", Value)
			End Set
		End Property
		Public Overridable Property ReviewerEvaluationCriterionSequence() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ReviewerEvaluationCriterionSequence
			Get
				Return CType(Getter("ReviewerEvaluationCriterionSequence"), Integer)
			End Get
			Set
				Setter("ReviewerEvaluationCriterionSequence", Value)
			End Set
		End Property
		Public Overridable Property ReviewerEvaluationCriterionDescription() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ReviewerEvaluationCriterionDescription
			Get
				Return CType(Getter("ReviewerEvaluationCriterionDescription"), String)
			End Get
			Set
				Setter("ReviewerEvaluationCriterionDescription", Value)
			End Set
		End Property
		''' <summary>
		''' This column holds an ICode object rather than plain text;
		''' ReviewerEvaluationCriterionCodeString below gives string access to the same column.
		''' </summary>
		Public Overridable Property ReviewerEvaluationCriterionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ReviewerEvaluationCriterionCode
			Get
				Return CType(Getter("ReviewerEvaluationCriterionCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("ReviewerEvaluationCriterionCode", Value)
			End Set
		End Property
		''' <summary>
		''' Unlike the other properties this one is not Overridable, and no column of its own backs
		''' it. The getter calls Getter on the ReviewerEvaluationCriterionCode column with an added
		''' True argument and casts the result to String.
		''' </summary>
		Public Property ReviewerEvaluationCriterionCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ReviewerEvaluationCriterionCodeString
			Get
				Return CType(Getter("ReviewerEvaluationCriterionCode", True), String)
			End Get
			Set
				' The current ICode value must not be Nothing, because its List is used to look up
				' Value. The resulting code object is then assigned through the
				' ReviewerEvaluationCriterionCode property, so any override of that setter still
				' runs.
				Me.ReviewerEvaluationCriterionCode = Me.ReviewerEvaluationCriterionCode.List(Value).ToCodeObject()
			End Set
		End Property
		Public Overridable Property Comments() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
			Set
				Setter("Comments", Value)
			End Set
		End Property
		''' <summary>
		''' AddedOn, AddedBy, ChangedOn and ChangedBy have no setters here, so callers of this class
		''' can read them but not assign them.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.AddedOn
			Get
				Return CType(Getter("AddedOn"), System.DateTime)
			End Get
		End Property
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), System.DateTime)
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property
		''' <summary>
		''' ConcurrencyId is read-only like the audit columns; only the base class can change its
		''' value.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property
		''' <summary>
		''' The result is shared rather than per instance, because it depends only on the interface
		''' type and not on any row.
		''' </summary>
		Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' The descriptors are taken from the API type mapped to the interface and filtered to
			' those marked Bindable(True). They are then sorted into the listed column order.
			' Under PropertyDescriptorCollection.Sort, any bindable property missing from the list
			' comes after the listed ones in alphabetical order.
			PropertyDescriptors = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"AbstractCallSubmissionTypeReviewerEvaluationControlId", "OrganizationId", "OrganizationUnitId", "AbstractCallCode", "SubmissionTypeCode", "ReviewerEvaluationCriterionSequence", "ReviewerEvaluationCriterionDescription", "ReviewerEvaluationCriterionCode", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId"})
		End Function
#End Region
	End Class
End Namespace

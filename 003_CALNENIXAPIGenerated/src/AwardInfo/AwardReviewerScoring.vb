' Represents one reviewer's scoring answer for an award nominee as a bindable business object. Its
' values are kept by the base BusinessObject and read or written by name through Getter and
' Setter. It can be created empty, for a container collection with or without a DataRow, from a
' schema, or during deserialization. The audit and concurrency fields, the related Nominee and
' ReviewerQuestion objects, and UseScoreInCalculation are read-only, while the data columns pass
' straight through. Score calculation goes through an overridable hook, and the shared
' PropertyDescriptors fixes the order in which the bindable properties are presented.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AwardInfo
	<Serializable(),
	System.ComponentModel.Description("Award Reviewer Scoring")>
	Public Class AwardReviewerScoring
		Inherits BusinessObject
		Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring

		''' <summary>
		''' Backing value for UseScoreInCalculation, whose public property has no setter. This class
		''' only reads it, and Friend access lets other code in the same assembly set it.
		''' </summary>
		Friend _UseScoreInCalculation As Boolean

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New( _
				 ByVal Container As IBusinessObjectCollection)
			' Passing Nothing as the row creates the object for its container with no existing row
			' behind it.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New( _
				 ByVal Container As IbusinessObjectCollection, _
				 ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This signature is what rebuilds the object from SerializationInfo during
		''' deserialization; it hands the data straight to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(AwardReviewerScorings)
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardReviewerScoringId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardReviewerScoringId
			Get
				' Getter returns a loosely typed value that is converted implicitly to the
				' property's type. Every data property below uses the same name-keyed pattern, and
				' each name matches an entry in the PropertyDescriptors order list.
				Return Getter("AwardReviewerScoringId")
			End Get
			Set(value As Long)
				Setter("AwardReviewerScoringId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property OrganizationId As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
			Set(value As String)
				Setter("OrganizationId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(value As String)
				Setter("OrganizationUnitId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardId
			Get
				Return Getter("AwardId")
			End Get
			Set(value As Long)
				Setter("AwardId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardProgramAwardScoringQuestionId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardProgramAwardScoringQuestionId
			Get
				Return Getter("AwardProgramAwardScoringQuestionId")
			End Get
			Set(value As Long)
				Setter("AwardProgramAwardScoringQuestionId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardNomineeId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardNomineeId
			Get
				Return Getter("AwardNomineeId")
			End Get
			Set(value As Long)
				Setter("AwardNomineeId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardNomineeReviewerId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardNomineeReviewerId
			Get
				Return Getter("AwardNomineeReviewerId")
			End Get
			Set(value As Long)
				Setter("AwardNomineeReviewerId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property AwardReviewerId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AwardReviewerId
			Get
				Return Getter("AwardReviewerId")
			End Get
			Set(value As Long)
				Setter("AwardReviewerId", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property ReviewStageCode As Core.ICode Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ReviewStageCode
			Get
				Return Getter("ReviewStageCode")
			End Get
			Set(value As Core.ICode)
				Setter("ReviewStageCode", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)>
		Public Property ReviewStageCodeString As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ReviewStageCodeString
			Get
				' The extra True argument asks Getter for a different read of the same
				' ReviewStageCode value, which CStr turns into text. ReviewStageCodeString has no
				' storage of its own.
				Return CStr(Getter("ReviewStageCode", True))
			End Get
			Set(value As String)
				' Looks the text up in the code list reached through the current ReviewStageCode
				' object and stores the matching code object. A ReviewStageCode value must
				' therefore already be present before this setter is used.
				ReviewStageCode = ReviewStageCode.List(value).ToCodeObject
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property ScoringAnswerText As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ScoringAnswerText
			Get
				Return Getter("ScoringAnswerText")
			End Get
			Set(value As String)
				Setter("ScoringAnswerText", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property ScoringAnswerSubcode As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ScoringAnswerSubcode
			Get
				Return Getter("ScoringAnswerSubcode")
			End Get
			Set(value As String)
				Setter("ScoringAnswerSubcode", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property ScoringAnswerDate As Date Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ScoringAnswerDate
			Get
				Return Getter("ScoringAnswerDate")
			End Get
			Set(value As Date)
				Setter("ScoringAnswerDate", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property ScoringComments As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ScoringComments
			Get
				Return Getter("ScoringComments")
			End Get
			Set(value As String)
				Setter("ScoringComments", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable Property Score As Integer Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.Score
			Get
				Return Getter("Score")
			End Get
			Set(value As Integer)
				Setter("Score", value)
			End Set
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AddedBy
			Get
				' AddedBy through ConcurrencyId have no setters, so callers can read these audit
				' and concurrency values but never assign them through this class.
				Return Getter("AddedBy")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property Nominee As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.Nominee
			Get
				' Nominee and ReviewerQuestion are read through Getter like data columns and are
				' marked bindable, but they are not named in the PropertyDescriptors order list.
				Return Getter("Nominee")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> _
		 Public Overridable ReadOnly Property ReviewerQuestion As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.ReviewerQuestion
			Get
				Return Getter("ReviewerQuestion")
			End Get
		End Property

		Public Overridable ReadOnly Property UseScoreInCalculation As Boolean Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.UseScoreInCalculation
			Get
				Return _UseScoreInCalculation
			End Get
		End Property

		Protected Overridable Function CalculateScore() As Integer
			' Throws NotImplementedException. A derived class must override this before
			' CalculateScore, including calls made through the interface, can return a value.
			Throw New NotImplementedException(" CalculateScore is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Private interface implementation that forwards to the Protected Overridable
		''' CalculateScore. Calls made through IAwardReviewerScoring therefore reach whatever
		''' override a derived class provides.
		''' </summary>
		Private Function CalculateScore1() As Integer Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.CalculateScore
			Return CalculateScore()
		End Function

		Public Overridable Function GetScores() As Integer() Implements CALNENIX.API.AwardInfo.IAwardReviewerScoring.GetScores
			' Also throws unless a derived class overrides it, so a GetScores call through the
			' interface on this base version gets the exception.
			Throw New NotImplementedException(" GetScores is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Shared Shadows hides the base class's shared PropertyDescriptors, so a lookup on this
		''' type gets its own ordering.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The upper bound of 18 gives 19 slots, indexes 0 to 18. Adding a name to the order
			' means raising this bound as well.
			Dim propertyDescriptorList(18) As String
			Dim propertyDescriptorAttributes(0) As System.Attribute
			Dim propertyDescriptorCollection As ComponentModel.PropertyDescriptorCollection

			propertyDescriptorList(0) = "AwardReviewerScoringId"
			propertyDescriptorList(1) = "OrganizationId"
			propertyDescriptorList(2) = "OrganizationUnitId"
			propertyDescriptorList(3) = "AwardId"
			propertyDescriptorList(4) = "AwardProgramAwardScoringQuestionId"
			propertyDescriptorList(5) = "AwardNomineeId"
			propertyDescriptorList(6) = "AwardNomineeReviewerId"
			propertyDescriptorList(7) = "AwardReviewerId"
			propertyDescriptorList(8) = "ReviewStageCode"
			propertyDescriptorList(9) = "ScoringAnswerText"
			propertyDescriptorList(10) = "ScoringAnswerSubcode"
			propertyDescriptorList(11) = "ScoringAnswerDate"
			propertyDescriptorList(12) = "ScoringComments"
			propertyDescriptorList(13) = "Score"
			propertyDescriptorList(14) = "AddedBy"
			propertyDescriptorList(15) = "AddedOn"
			propertyDescriptorList(16) = "ChangedBy"
			propertyDescriptorList(17) = "ChangedOn"
			propertyDescriptorList(18) = "ConcurrencyId"

			' The filter requests properties marked Bindable(True), and each name in the order
			' list belongs to such a property.
			propertyDescriptorAttributes(0) = New System.ComponentModel.BindableAttribute(True)
			' Descriptors come from the concrete type registered for the IAwardReviewerScoring
			' interface rather than from this class directly. A derived type registered in its
			' place therefore supplies its own properties.
			propertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardReviewerScoring)), propertyDescriptorAttributes)
			' Sort places the 19 listed names first, in array order. Any other descriptors
			' returned, such as Nominee or ReviewerQuestion, follow in the collection's default
			' order.
			Return propertyDescriptorCollection.Sort(propertyDescriptorList)
		End Function

	End Class
End Namespace

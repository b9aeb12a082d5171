' Extends the generated customer segment control collection, passing every constructor to the base
' and adding one list-wide rule. Validate runs the base checks, then asserts a duplicate-segment
' issue using the result of DoesDuplicateExist.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo
	<Serializable()> _
	Public Class CustomerSegmentControls
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSegmentControls

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This is the deserialization constructor that the Serializable attribute relies on.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Validation Logic "

		Protected Overrides Function Validate() As Boolean
			MyBase.Validate()

			' Base validation runs first; the duplicate check covers the whole list, not a single
			' row.
			Me.ValidationIssues.Assert(DoesDuplicateExist(), New DuplicateSegmentControlExistsIssue(Me))

			Return Me.IsValid
		End Function

#End Region

		Public Overrides Sub Fill()

			MyBase.Fill(True)

		End Sub

		Private Function DoesDuplicateExist() As Boolean

			' Two EMPLOYEE rows are duplicates when both SegmentQualifier1 and SegmentQualifier2 match.
			Dim customerSegmentMemberLists = Me.Where(Function(w) DirectCast(w, CustomerSegmentControl).SegmentRuleCodeString = "EMPLOYEE") _
				.GroupBy(Function(w) New With {Key .Qualifier1 = DirectCast(w, CustomerSegmentControl).SegmentQualifier1, Key .Qualifier2 = DirectCast(w, CustomerSegmentControl).SegmentQualifier2}) _
				.Where(Function(x) x.Count > 1)

			' An empty list, or one with no EMPLOYEE rows, yields no groups and returns False.
			Return customerSegmentMemberLists.Count > 0
		End Function

	End Class


End Namespace

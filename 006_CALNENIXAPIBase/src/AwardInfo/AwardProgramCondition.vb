' Adds rules to a generated award program condition record. Deletion is refused once nominee
' conditions reference it. New conditions receive the next sort position in two places: when
' AwardId is assigned and again in Validate, covering records whose award is set before a parent
' or sort order is available.
Imports System.Runtime.Serialization
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.Utils

Namespace AwardInfo

	<Serializable()> _
	Public Class AwardProgramCondition
		Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramCondition

#Region "Constructors"
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub
#End Region

#Region "Properties"
		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				' Queries AWD_NOMINEE_CONDITION for this condition id on every read; nothing is
				' cached.
				Dim RecordExist As Boolean = AwardCommon.IsRecordExist(Me.OrganizationId, Me.OrganizationUnitId, "AWD_NOMINEE_CONDITION", "AWARD_CONDITION_ID", Me.AwardConditionId.ToString, True)
				DeleteAwardObjectIssue.Assert(RecordExist = True, Me, "Award Program Condition", "Nominations exist, cannot delete this record.")
				If MyBase.CanDelete = False OrElse RecordExist = True Then Return False
				Return True
			End Get
		End Property
		Public Overrides Property Description() As String
			Get
				Return MyBase.Description
			End Get
			Set(ByVal value As String)
				MyBase.Description = value.TrimEnd()
			End Set
		End Property
		Public Overrides Property AwardId() As Long
			Get
				Return MyBase.AwardId
			End Get
			Set(ByVal value As Long)
				MyBase.AwardId = value
				' A sort order of 0 counts as unset, so a new condition gets the parent program's
				' highest order plus one. For example, 3 becomes 4.
				If Me.IsNewObjectFlag And Me.SortOrder = Nothing Then
					SortOrder = GetMaxSortOrder() + 1
				End If
			End Set
		End Property

#End Region

#Region "Methods"
		Public Overrides Sub Validate()
			MyBase.Validate()

			' Repeats the assignment made in the AwardId setter, so a new condition still without
			' a sort order gets one before it is saved.
			If Me.IsNewObjectFlag And Me.SortOrder = Nothing Then
				SortOrder = GetMaxSortOrder() + 1
			End If
		End Sub
#End Region

#Region "Private method"
		Private Function GetMaxSortOrder() As Integer
			' Uses the parent program's in-memory condition list when available; otherwise it
			' reads the saved maximum for the award, where ISNULL turns no rows into 0.
			If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IAwardProgram Then
				Dim Program As IAwardProgram = CType(Me.ParentObject, IAwardProgram)
				Return (From Obj As IAwardProgramCondition In Program.Conditions
								Select Obj.SortOrder).Max
			Else
				Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_CONDITION WHERE AWARD_ID = {0}", Me.AwardId))
			End If
		End Function
#End Region

	End Class
End Namespace

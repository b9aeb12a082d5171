' Adds rules to the generated reviewer-evaluation object so that its criterion fields come from a
' control record. SetDefaults finds the control id from the submission's organization, unit, call
' code and submission type. Setting that id copies the criterion code and description from the
' control. BuildRow and OnFillComplete keep the criterion fields locked, and the id setter unlocks
' them only while it writes.
Imports CALNENIX.Enumerations

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractSubmissionReviewerEvaluation
   Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionReviewerEvaluation

#Region " Business Methods "

#Region " New "

#Region " Constructors "

   Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
   End Sub

   Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
   End Sub

#End Region

#End Region

#Region " Properties "

#Region " Identity Properties "

   ''' <summary>
   ''' The criterion fields are locked, so the lock is lifted for the copy and then restored. When
   ''' no control resolves, the fields keep their previous values.
   ''' </summary>
   Public Overrides Property AbstractCallSubmissionTypeReviewerEvaluationControlId As Int64
      Get
         Return MyBase.AbstractCallSubmissionTypeReviewerEvaluationControlId
      End Get
      Set(value As Int64)
         MyBase.AbstractCallSubmissionTypeReviewerEvaluationControlId = value
         SetReadOnlyFields(False)

         If AbstractCallSubmissionTypeReviewerEvaluationControlInfo IsNot Nothing Then
            Me.ReviewerEvaluationCriterionCode = ReviewerEvaluationCriterionCode.List(AbstractCallSubmissionTypeReviewerEvaluationControlInfo.ReviewerEvaluationCriterionCodeString).ToCodeObject
            Me.ReviewerEvaluationCriterionDescription = AbstractCallSubmissionTypeReviewerEvaluationControlInfo.ReviewerEvaluationCriterionDescription
         End If
         SetReadOnlyFields(True)
      End Set
   End Property

   Public Overrides Property EvaluatorMasterCustomerId As String
      Get
         Return MyBase.EvaluatorMasterCustomerId
      End Get
      Set(value As String)
         MyBase.EvaluatorMasterCustomerId = value


      End Set
   End Property

   Public Overrides Property EvaluatorSubCustomerId As Integer
      Get
         Return MyBase.EvaluatorSubCustomerId
      End Get
      Set(value As Integer)
         MyBase.EvaluatorSubCustomerId = value

      End Set
   End Property

#End Region

#Region " Codes "

#End Region

#Region " Flags "

#End Region

#End Region

#Region " Methods "

#Region " Synchronization "

#End Region

#Region " Maintenance "

   Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      SetReadOnlyFields(True)
   End Sub

   ''' <summary>
   ''' The lookup reads the submission's keys, so it is skipped when no submission is linked, and
   ''' the control id then stays at its base default.
   ''' </summary>
   Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()
      If Me.AbstractSubmissionInfo IsNot Nothing Then


         Me.AbstractCallSubmissionTypeReviewerEvaluationControlId = Me.GetReviewerEvaluationControlId
      End If
   End Sub

   ''' <summary>
   ''' Notifications stay off while the lock is reapplied after a load, so it raises no change
   ''' events.
   ''' </summary>
   Public Overrides Sub OnFillComplete()
      Me.DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()
      SetReadOnlyFields(True)
      Me.DisableNotifyPropertyChange = False
   End Sub

   Private Sub SetReadOnlyFields(ByVal oReadOnly As Boolean)
      Me.ReadOnly("ReviewerEvaluationCriterionSequence") = oReadOnly
      Me.ReadOnly("ReviewerEvaluationCriterionCode") = oReadOnly
      Me.ReadOnly("ReviewerEvaluationCriterionDescription") = oReadOnly

   End Sub

   ''' <summary>
   ''' Filters the control table on the submission's four key columns and returns the value of the
   ''' control id column.
   ''' </summary>
   Private Function GetReviewerEvaluationControlId() As Integer
      Dim oValue As Long
      Dim oHash As New Hashtable
      oHash.Add("ORG_ID", Me.AbstractSubmissionInfo.OrganizationId)
      oHash.Add("ORG_UNIT_ID", Me.AbstractSubmissionInfo.OrganizationUnitId)
      oHash.Add("ABS_CALL_CODE", Me.AbstractSubmissionInfo.AbstractCallCode)
      oHash.Add("SUBMISSION_TYPE_CODE", Me.AbstractSubmissionInfo.SubmissionTypeCode)

      Return AbstractCommon.GetColumnValue("ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL", "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL_ID", True, oHash, oValue)
   End Function

#End Region

#Region " Other Methods "

#End Region

#End Region


#End Region

End Class
End Namespace

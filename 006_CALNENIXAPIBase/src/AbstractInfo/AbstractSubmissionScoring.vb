' Adds rules to the generated scoring object so that its criterion comes from a scoring control
' record and its answer fields follow the control's answer type. SetDefaults finds the control id
' from the submission's keys. Setting that id copies the criterion description and code, then
' reapplies the answer-field rules. OnFillComplete reapplies those rules after a load, and
' Validate requires a resolved control.
Imports CALNENIX.Enumerations

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractSubmissionScoring
   Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionScoring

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
   ''' The answer rules are reapplied first, because they depend on the new control. The criterion
   ''' code is unlocked only for the copy. With no control, the description and code are cleared.
   ''' </summary>
   Public Overrides Property AbstractCallSubmissionTypeScoringControlId As Int64
      Get
         Return MyBase.AbstractCallSubmissionTypeScoringControlId
      End Get
      Set(value As Int64)
         MyBase.AbstractCallSubmissionTypeScoringControlId = value
         SetAnswerSubcodeFilter()
         Me.ReadOnly("ScoringCriterionCode") = False

         If AbstractCallSubmissionTypeScoringControlInfo IsNot Nothing Then
            Me.SubmissionScoringCriterionDescription = AbstractCallSubmissionTypeScoringControlInfo.SubmissionScoringCriterionDescription
            Me.ScoringCriterionCode = ScoringCriterionCode.List(AbstractCallSubmissionTypeScoringControlInfo.ScoringCriterionCodeString).ToCodeObject
         Else
            Me.SubmissionScoringCriterionDescription = ""
            Me.ScoringCriterionCode.ResetCodeValue()
         End If

         Me.ReadOnly("ScoringCriterionCode") = True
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

   ''' <summary>
   ''' Runs the lookup only when a submission is linked, since the lookup reads the submission's
   ''' keys.
   ''' </summary>
   Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()
      If Me.AbstractSubmissionInfo IsNot Nothing Then
         Me.AbstractCallSubmissionTypeScoringControlId = GetScoringControlId()
      End If
   End Sub

   ''' <summary>
   ''' Notifications are suppressed while the answer rules are reapplied after a load.
   ''' </summary>
   Public Overrides Sub OnFillComplete()
      Me.DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()
      SetAnswerSubcodeFilter()
      Me.DisableNotifyPropertyChange = False
   End Sub

   Public Overrides Sub Validate()
      MyBase.Validate()
      RequiredPropertyIssue.Assert(Me.AbstractCallSubmissionTypeScoringControlInfo Is Nothing, Me, "AbstractCallSubmissionTypeScoringControlId")
   End Sub

   ''' <summary>
   ''' For a DROP_DOWN answer type, the subcode is editable and the text is locked. For any other
   ''' type, the text is editable and the subcode is locked. Whichever field is editable becomes
   ''' required only once ScoringCompleteFlag is set. With no control, the subcode stays locked and
   ''' the text flags are left unchanged.
   ''' </summary>
   Private Sub SetAnswerSubcodeFilter()
      Me.ReadOnly("ScoringAnswerSubcode") = True
      If AbstractCallSubmissionTypeScoringControlInfo IsNot Nothing Then
         Me.Required("ScoringAnswerSubcode") = (Common.Utilities.StringsEqual(AbstractCallSubmissionTypeScoringControlInfo.AnswerTypeCodeString, "DROP_DOWN") AndAlso Me.ScoringCompleteFlag)
         Me.ReadOnly("ScoringAnswerSubcode") = Not Common.Utilities.StringsEqual(AbstractCallSubmissionTypeScoringControlInfo.AnswerTypeCodeString, "DROP_DOWN")

         Me.Required("ScoringAnswerText") = (Not Common.Utilities.StringsEqual(AbstractCallSubmissionTypeScoringControlInfo.AnswerTypeCodeString, "DROP_DOWN") AndAlso Me.ScoringCompleteFlag)
         Me.ReadOnly("ScoringAnswerText") = Common.Utilities.StringsEqual(AbstractCallSubmissionTypeScoringControlInfo.AnswerTypeCodeString, "DROP_DOWN")

      End If
   End Sub

   ''' <summary>
   ''' Filters the scoring control table on the submission's organization, unit, call code and
   ''' submission type, and returns the control id column.
   ''' </summary>
   Private Function GetScoringControlId() As Integer
      Dim oValue As Long
      Dim oHash As New Hashtable
      oHash.Add("ORG_ID", Me.AbstractSubmissionInfo.OrganizationId)
      oHash.Add("ORG_UNIT_ID", Me.AbstractSubmissionInfo.OrganizationUnitId)
      oHash.Add("ABS_CALL_CODE", Me.AbstractSubmissionInfo.AbstractCallCode)
      oHash.Add("SUBMISSION_TYPE_CODE", Me.AbstractSubmissionInfo.SubmissionTypeCode)

      Return AbstractCommon.GetColumnValue("ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL", "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL_ID", True, oHash, oValue)
   End Function

#End Region

#Region " Other Methods "

#End Region


#End Region


#End Region

End Class
End Namespace

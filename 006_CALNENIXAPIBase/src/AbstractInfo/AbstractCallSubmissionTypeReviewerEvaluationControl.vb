' Adds two behaviours to the generated reviewer evaluation criterion record of a submission type.
' A new record takes the next sequence number among its container's records. Once loaded, its
' criterion code and description are locked if a submission reviewer evaluation already refers to
' it.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo

  <Serializable()>
  Public Class AbstractCallSubmissionTypeReviewerEvaluationControl
    Inherits Generated.AbstractInfo.AbstractCallSubmissionTypeReviewerEvaluationControl

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "MI.Workspace Interface"

    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()
      ReviewerEvaluationCriterionSequence = GetNextEvaluationCriterionSequence()

    End Sub

    Public Overrides Sub OnFillComplete()
      DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()
      SetReadOnlyFields()
      DisableNotifyPropertyChange = False
    End Sub

#End Region

#Region "Private Methods"
    Private Sub SetReadOnlyFields()
      ' True when ABS_SUBMISSION_REVIEWER_EVALUATION has a row with this control's ID, and that
      ' one value locks or unlocks both fields.
      Dim isExist As Boolean = IsSubmissionReviewerEvaluationExist()
      'Read only the following fields because the data was used in Reviewer Evaluation.
      MyBase.[ReadOnly]("ReviewerEvaluationCriterionCode") = isExist
      MyBase.[ReadOnly]("ReviewerEvaluationCriterionDescription") = isExist
    End Sub

    Private Function IsSubmissionReviewerEvaluationExist() As Boolean
      Dim hshCurrentkeys As New Hashtable
      hshCurrentkeys.Add("ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL_ID", AbstractCallSubmissionTypeReviewerEvaluationControlId)
      Return AbstractCommon.IsRecordExists("ABS_SUBMISSION_REVIEWER_EVALUATION", hshCurrentkeys, Nothing)
    End Function

    ''' <summary>
    ''' Sorts the container's records by sequence, highest first. With fewer than two records the
    ''' result is 1. If the top record is another one, the result is its sequence plus one, so
    ''' siblings at 3 and 5 give 6. If the top record is this one, the result is 1.
    ''' </summary>
    Private Function GetNextEvaluationCriterionSequence() As Integer
      Dim intEvaluationCriterionSequence As Integer
      Dim bolCheck As Boolean

      ' Get max value for ReviewerEvaluationCriterionSequence.
      Dim objCriterion As IBusinessObject
      Dim list As List(Of IBusinessObject)
      list = Me.Container.GetSortedList("ReviewerEvaluationCriterionSequence", ListSortDirection.Descending)
      If list Is Nothing OrElse list.Count <= 1 Then
        ' Me is the first Criteria
        bolCheck = False
      Else
        objCriterion = list(0)
        bolCheck = Not (StringsEqual(objCriterion.UniqueKey, Me.UniqueKey))
      End If
      If bolCheck Then
        intEvaluationCriterionSequence = CType(objCriterion, IAbstractCallSubmissionTypeReviewerEvaluationControl).ReviewerEvaluationCriterionSequence + 1
      Else
        intEvaluationCriterionSequence = 1
      End If
      Return intEvaluationCriterionSequence
    End Function
#End Region

  End Class
End Namespace

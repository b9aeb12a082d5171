' Adds rules to the generated scoring criterion record of a submission type. A new record takes
' the next sequence number among its container's records. Validate checks that the answer type
' agrees with the criterion code, the answer code and the required flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo

  <Serializable()>
  Public Class AbstractCallSubmissionTypeScoringControl
    Inherits Generated.AbstractInfo.AbstractCallSubmissionTypeScoringControl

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
      SubmissionScoringCriterionSequence = GetNextSubmissionScoringCriterionSequence()
    End Sub

    ''' <summary>
    ''' Only suspends property change notification around the base fill handling.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()

      DisableNotifyPropertyChange = False
    End Sub

    Public Overrides Sub Validate()
      MyBase.Validate()
      Dim blnReturn As Boolean

      ' Each expression is true when its rule is broken, here a YES_NO or DROP_DOWN answer type
      ' without ScoringAnswerCode; String.Equals is ordinal and case-sensitive, so only these
      ' exact upper-case codes match.
      blnReturn = Not (Not (String.Equals(AnswerTypeCode.Code, "YES_NO") OrElse String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse ScoringAnswerCode IsNot Nothing)
      RequiredPropertyIssue.Assert(blnReturn, Me, "ScoringAnswerCode")

      ' Any answer type other than HEADING needs ScoringCriterionCode.
      blnReturn = Not (String.Equals(AnswerTypeCode.Code, "HEADING") OrElse (ScoringCriterionCode IsNot Nothing))
      RequiredPropertyIssue.Assert(blnReturn, Me, "ScoringCriterionCode")

      ' A HEADING row may not be flagged as requiring an answer.
      blnReturn = (String.Equals(AnswerTypeCode.Code, "HEADING") AndAlso (AnswerRequiredFlag))
      InvalidAnswerRequiredFlagIssue.Assert(blnReturn, Me)

    End Sub

#End Region

#Region "Private Methods"
    Private Sub SetReadOnlyFields()

    End Sub

    ''' <summary>
    ''' True when ABS_SUBMISSION_SCORING has a row with this control's ID.
    ''' </summary>
    Private Function IsSubmissionScoringExist() As Boolean
      Dim hshCurrentkeys As New Hashtable
      hshCurrentkeys.Add("ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL_ID", AbstractCallSubmissionTypeScoringControlId)
      Return AbstractCommon.IsRecordExists("ABS_SUBMISSION_SCORING", hshCurrentkeys, Nothing)
    End Function

    ''' <summary>
    ''' Uses the same rule as the evaluation control: the highest sequence in the container plus
    ''' one, so 2 and 7 give 8. The result is 1 when there are fewer than two records or this record
    ''' already holds the highest sequence.
    ''' </summary>
    Private Function GetNextSubmissionScoringCriterionSequence() As Integer
      Dim intSubmissionScoringCriterionSequence As Integer
      Dim bolCheck As Boolean

      ' Get max value for SubmissionScoringCriterionSequence.
      Dim objCriterion As IBusinessObject
      Dim list As List(Of IBusinessObject)
      list = Me.Container.GetSortedList("SubmissionScoringCriterionSequence", ListSortDirection.Descending)
      If list Is Nothing OrElse list.Count <= 1 Then
        ' Me is the first Criteria
        bolCheck = False
      Else
        objCriterion = list(0)
        bolCheck = Not (StringsEqual(objCriterion.UniqueKey, Me.UniqueKey))
      End If
      If bolCheck Then
        intSubmissionScoringCriterionSequence = CType(objCriterion, IAbstractCallSubmissionTypeScoringControl).SubmissionScoringCriterionSequence + 1
      Else
        intSubmissionScoringCriterionSequence = 1
      End If
      Return intSubmissionScoringCriterionSequence
    End Function
#End Region

  End Class
End Namespace

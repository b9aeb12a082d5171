Option Explicit On
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Interfaces
Imports Milerel.DataServices.AL.ActivityLibrary
Imports Milerel.DataServices.BL.BusinessLibrary
Imports System.Text
Imports System.Linq
Imports CALNENIX.API.AwardInfo


Namespace AwardInfo
''' <summary>
''' Question of an award program. Its answer type decides which fields are editable and required.
''' Answers from nominees block deletion and some edits.
''' </summary>
<Serializable()> _
Public Class AwardProgramQuestion
  Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramQuestion

#Region " Private Fields "
  Private _NomineeQuestionExist As Boolean?
  Private _RecursiveCall As Boolean = False
#End Region

#Region " Constructors "

#Region " Deserialization "
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)
    ' Insert code here to handle any custom fields added to the class that
    ' may require special handling during serialization or deserialization
  End Sub
#End Region

#Region " Overloaded - New "
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection, populated from a data row.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <param name="Row">Reference to data row.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Create a new empty object using the provided schema.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#End Region

#Region " Interfaced Methods "

#Region " Parent Overridden "
  Public Overrides Sub OnFillComplete()
    'call the base functionality
    MyBase.OnFillComplete()
    ' Loaded questions get their read-only and required fields from their stored answer type.
    SetReadOnly()

  End Sub


#End Region


#End Region

#Region " Interfaced Properties "

#Region " Parent Overridden "
  Public Overrides ReadOnly Property CanDelete As Boolean
    Get

      'do not allow delete of a question if responses for exist or if nominee has saved question at least once

      'this validation also handles when user is creating a nomination via nomination application (Answers is empty then)
      '     and clicks Save.  When this occurs, web.nomineequestion.Updateobject is called and provides a deletable NomineeAnswer
      '     object, this rule is needed to validate this scenario.
      Dim exist As Integer = If(IsNewObjectFlag OrElse Not NomineeQuestionExist, 0, 1)
      DeleteAwardObjectIssue.Assert(exist <> 0, Me, "Award Program Question", "Nominations exist, cannot delete this record.")

      ' AndAlso binds tighter than OrElse. Deletion is refused when the base says no, or when a
      ' saved question already has nominee answers.
      If Not MyBase.CanDelete OrElse Not IsNewObjectFlag AndAlso NomineeQuestionExist Then
        Return False
      End If
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property WebQuestionDescription As String
    Get
      Dim sb As New StringBuilder
      ' Unlike documents, no " - Required" suffix is added. Example: a required question of type
      ' Q1 described "Age" gives "* (Q1) - Age".
      If MyBase.ResponseRequiredFlag Then sb.Append("* ")
      sb.Append("(")
      sb.Append(MyBase.QuestionTypeCode)
      sb.Append(") - ")
      sb.Append(MyBase.Description)

      Return sb.ToString()
    End Get
  End Property

  Public Overrides Property Description As String
    Get
      Return MyBase.Description
    End Get
    Set(value As String)
      ' Trailing spaces are dropped. value must not be Nothing.
      MyBase.Description = value.TrimEnd
    End Set
  End Property

  Public Overrides Property AnswerTypeCode As CALNENIX.API.Core.ICode
    Get
      Return MyBase.AnswerTypeCode
    End Get
    Set(value As CALNENIX.API.Core.ICode)
      '''Because a new record has not been saved to server, the code value is always null
      '''  except when change is called through DataPortal.FetchChild(Of T).  So once inserted, the only
      '''  way a set can be made is through FetchChild().  In SetDefaults() the value is GENERAL_TEXT which
      '''  calls this set and ends up causing the ui to remove data from the grid but this is too early in the IsNewObjectFlag
      '''  because unless it succeeds, then web user grid data is lost which is bad. In all other user code configurations, also, the data should be removed from grid because it is already empty in the business object.
      If IsNewObjectFlag OrElse Not NomineeQuestionExist Then
        ' SetReadOnly runs before RemoveUnnecessaryData. The latter restores the read-only state
        ' of each field it clears, and that state must already match the new answer type.
        MyBase.AnswerTypeCode = value
        Me.SetReadOnly()
        RemoveUnnecessaryData()
      Else
        ' Once nominee answers exist, the answer type is locked. _RecursiveCall marks a set that
        ' arrives while the change notification is being raised; such a set asserts the issue with
        ' False.
        CannotChangeAwardPropertyValueIssue.Assert(Not _RecursiveCall, Me, "Answer Type")
        _RecursiveCall = True
        NotifyPropertyChanged("AnswerTypeCode")
        _RecursiveCall = False

      End If

    End Set
  End Property

  Public Overrides Property AllowCommentsFlag As Boolean
    Get
      Return MyBase.AllowCommentsFlag
    End Get
    'this must remain an override as the set method controls allowing nominators to edit the
    ' value for questions that are specific to a nominee (ie can't have same comment for every nominee)
    Set(value As Boolean)
      ' Only clearing the flag is checked against nominee answers. Setting it is always allowed.
      If Not value Then
        If IsNewObjectFlag OrElse Not NomineeQuestionExist Then
          MyBase.AllowCommentsFlag = value
        Else
          CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Allow Comments")
          NotifyPropertyChanged("AllowCommentsFlag")
        End If
      Else
        'just allow setting of the value for performance reasons (saves extra query to determine NomineeQuestionExist)
        MyBase.AllowCommentsFlag = value
      End If
    End Set
  End Property

  Public Overrides Property AllowMultipleAnswersFlag As Boolean
    Get
      Return MyBase.AllowMultipleAnswersFlag
    End Get
    'this must remain an override as the set method controls allowing nominators to edit the
    ' value for questions that are specific to a nominee (ie can't have same comment for every nominee)
    Set(value As Boolean)
      If Not value Then
        If IsNewObjectFlag OrElse Not NomineeQuestionExist Then
          MyBase.AllowMultipleAnswersFlag = value
        Else
          CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Allow Multiple Answers")
          NotifyPropertyChanged("AllowMultipleAnswersFlag")
        End If
      Else
        'just allow setting of the value for performance reasons (saves extra query to determine NomineeQuestionExist)
        MyBase.AllowMultipleAnswersFlag = value
      End If
    End Set
  End Property


  ''' <summary>
  ''' Returns flag whether validation codes are required for the answer type.
  ''' </summary>
  ''' <value><see langword="true"/> if the answer type uses validation codes, otherwise <see langword="false"/>.</value>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property IsValidationCodesRequired As Boolean
    Get
      ' Commas around both sides match whole codes only: "DROP" becomes ",DROP," and is not found.
      ' An empty code gives ",," and returns false.
      Return ",CHECKBOX,DROP_DOWN,RADIO_BUTTON,".Contains(String.Format(",{0},", AnswerTypeCodeString.ToString.ToUpper))
    End Get
  End Property
#End Region

#End Region

#Region " Business Methods "
  ''' <summary>
  ''' Validate this object, issuing any necessary messages and updating state flags.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Public Overrides Sub Validate()

    MyBase.Validate()

    ' Runs on every validation, so values that do not fit the answer type are cleared before
    ' saving.
    RemoveUnnecessaryData()
  End Sub

  Public Overrides Sub SetDefaults()
    MyBase.SetDefaults()

    ' New questions take the next order in the parent, or from AWD_PROGRAM_QUESTION for this
    ' AwardId. The field flags and data then follow the default answer type.
    Me.SortOrder = GetMaxSortOrder() + 1
    SetReadOnly()
    RemoveUnnecessaryData()
  End Sub
#End Region

#Region "Private Methods"
  Private ReadOnly Property IsMultipleAnswerAllowed As Boolean
    Get
      ' Differs from IsValidationCodesRequired: text boxes allow multiple answers, and radio
      ' buttons do not.
      Return ",CHECKBOX,DROP_DOWN,TEXT_BOX,".Contains(String.Format(",{0},", AnswerTypeCodeString.ToString.ToUpper))
    End Get
  End Property
  Private ReadOnly Property NomineeQuestionExist As Boolean
    Get
      If Not _NomineeQuestionExist.HasValue Then

        ' Cached for the life of this object, so answers added after the first check are not seen.
        _NomineeQuestionExist = AwardCommon.IsRecordExist(OrganizationId, OrganizationUnitId, _
                                                         "AWD_NOMINEE_QUESTION", "AWARD_NOMINATION_QUESTION_ID", AwardQuestionId.ToString(), True)
      End If
      Return _NomineeQuestionExist.GetValueOrDefault(False)
    End Get
  End Property


  Private Function GetMaxSortOrder() As Integer
    If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IAwardProgram Then
      Dim pframCol = DirectCast(ParentObject, IAwardProgram)
      Return CInt(pframCol.Questions.Cast(Of Object).Select(Function(obj) obj.SortOrder).Max)
    End If
    Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_QUESTION WHERE AWARD_ID = {0}", AwardId))
  End Function

  Private Sub SetReadOnly()

    Dim code As String = AnswerTypeCodeString.ToString.ToUpper

    'Answer Validation Code, Max Characters for Answer, Allow Multiple Answers readonly flag set.
    Me.[ReadOnly]("AnswerValidationCode") = Not IsValidationCodesRequired
    ' The default answer subcode is editable exactly when validation codes are. Each field is
    ' required exactly when it is editable.
    Me.[ReadOnly]("DefaultAnswerSubcode") = Me.[ReadOnly]("AnswerValidationCode")
    Me.[ReadOnly]("MaxCharactersCount") = Not String.Equals(code, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase)
    Me.[ReadOnly]("AllowMultipleAnswersFlag") = Not IsMultipleAnswerAllowed
    Me.Required("AnswerValidationCode") = Not Me.[ReadOnly]("AnswerValidationCode")
    Me.Required("MaxCharactersCount") = Not Me.[ReadOnly]("MaxCharactersCount")

  End Sub

  Private Sub RemoveUnnecessaryData()

    Dim code As String = AnswerTypeCodeString.ToString.ToUpper

    'Set the max characters count to 0 is not applicable and set it to readonly if default 255 is applicable
    Dim readonlyFlag As Boolean
    If Not String.Equals(code, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase) Then
      ' Each field is unlocked only for the write and then returned to its earlier read-only
      ' state.
      readonlyFlag = Me.[ReadOnly]("MaxCharactersCount")
      Me.[ReadOnly]("MaxCharactersCount") = False
      MaxCharactersCount = 0
      Me.[ReadOnly]("MaxCharactersCount") = readonlyFlag
    ElseIf MaxCharactersCount = 0 Then
      ' A text box with no limit gets 255. Switching from a text box with 500 to a check box sets
      ' 0, and switching back gives 255, not 500.
      MaxCharactersCount = 255
    End If

    'Remove the answer validation code if not applicable
    If Not IsValidationCodesRequired Then
      readonlyFlag = Me.[ReadOnly]("AnswerValidationCode")
      Me.[ReadOnly]("AnswerValidationCode") = False
      AnswerValidationCode.ResetCodeValue()
      Me.[ReadOnly]("AnswerValidationCode") = readonlyFlag

      readonlyFlag = Me.[ReadOnly]("DefaultAnswerSubcode")
      Me.[ReadOnly]("DefaultAnswerSubcode") = False
      DefaultAnswerSubcode.ResetCodeValue()
      Me.[ReadOnly]("DefaultAnswerSubcode") = readonlyFlag

    End If

    'Set the Allow multiple answer to no if not applicable
    If Not IsMultipleAnswerAllowed AndAlso AllowMultipleAnswersFlag Then
      readonlyFlag = Me.[ReadOnly]("AllowMultipleAnswersFlag")
      Me.[ReadOnly]("AllowMultipleAnswersFlag") = False
      ' This write goes through the overridden setter. For a saved question with nominee answers,
      ' it is refused and raises the issue instead.
      AllowMultipleAnswersFlag = False
      Me.[ReadOnly]("AllowMultipleAnswersFlag") = readonlyFlag
    End If
  End Sub
#End Region

End Class
End Namespace

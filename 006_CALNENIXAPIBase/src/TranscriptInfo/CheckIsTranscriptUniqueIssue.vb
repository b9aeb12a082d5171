' Poses a Yes/No question on a business object when the caller's condition, a repeated test, is
' true, and withdraws it when the condition is false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo

  <Serializable()>
  Partial Public Class CheckIsTranscriptUniqueIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    ''' <summary>
    ''' Yes repeats the test: the transcript's status becomes REPEAT.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      ' The base receives an empty message, which is then replaced with the fixed question text.
      Message = "Test for this course is repeated. Do you want to repeat test for this course ?"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CheckIsTranscriptUniqueIssue).FullName)
    End Function

    ''' <summary>
    ''' Called with the condition on every validation: true adds the question, and false clears it
    ''' by key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CheckIsTranscriptUniqueIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

End Namespace

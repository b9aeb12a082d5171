' Raises or clears an error-level issue for the "INVALID_EXAM" and "INVALID_EXAM_DTL" codes on a
' business object. True picks the message for the code and adds a new issue to ValidationIssues,
' while any other code exits first. False recomputes the key with GetKey and removes a matching
' entry when present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidExamIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidExamIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' "INVALID_EXAM" and "INVALID_EXAM_DTL" use separate keys, so one exam can carry both and each
    ''' clears independently. Other codes add nothing.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      ' Declared without a value; the Case Else exit makes sure it is assigned before the Add
      ' below reads it.
      Dim Message As String
      If Expression Then
        Select Case PropertyName
          Case "INVALID_EXAM"
            Message = "Invalid exam."
          Case "INVALID_EXAM_DTL"
            Message = "Invalid exam details."
          Case Else
            Exit Sub
        End Select
        BusinessObject.ValidationIssues.Add(New InvalidExamIssue(BusinessObject, PropertyName, Message))
      Else
        Dim Key As String = GetKey(BusinessObject, PropertyName)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class

End Namespace

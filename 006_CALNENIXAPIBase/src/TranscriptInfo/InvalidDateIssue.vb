' Raises error issues for date rules on a business object, one per rule code passed as
' PropertyName. Assert maps each known code to its message, and an unknown code adds nothing.
' Because the key includes the code, a false condition clears only that rule's issue.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      ' Example: code "ED_<_SD" gives a key ending in "InvalidDateIssue:ED_<_SD", separate from
      ' the "VUD_<_SD" key on the same object.
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidDateIssue).FullName, PropertyName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      Dim Message As String = ""
      If Expression Then
        Select Case PropertyName
          Case "ACTIVE_COURSE_TODAY_<_ED"
            Message = "Expiration Date can not be less than Today for Course with 'Active' status."
          Case "ACTIVE_EXAM_TODAY_<_ED"
            Message = "Expiration Date can not be less than Today for Exam with 'Active' status."
          Case "ED_<_SD"
            Message = "End Date can not be less than Start Date."

          Case "VUD_<_SD"
            Message = "Valid Until Date can not be less than Start Date."
          Case "CD"
            Message = "CE credit date does not lie between the begin and end date (valid through date) of the program"
          Case Else
            Exit Sub
        End Select
        BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, PropertyName, Message))
      Else
        ' Removal runs for any code, known or not, since it only builds the key.
        Dim Key As String = GetKey(BusinessObject, PropertyName)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class

End Namespace

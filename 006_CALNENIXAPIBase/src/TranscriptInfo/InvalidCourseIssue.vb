' Raises or clears an error-level "Invalid course." issue on a business object, keyed by the
' object's Guid, this type's full name and the property name joined by colons.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidCourseIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      ' Example: for "INVALID_COURSE" the key is the Guid, a colon, the full type name, a colon
      ' and "INVALID_COURSE"; the False branch of Assert recomputes exactly this string.
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCourseIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' Only "INVALID_COURSE" raises an issue, and any other code adds nothing when True. When
    ''' False, the key for whatever code is passed is removed.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      ' Assigned and used only inside the matching case, so no Case Else exit is needed before
      ' Add.
      Dim Message As String
      If Expression Then
        Select Case PropertyName
          Case "INVALID_COURSE"
            Message = "Invalid course."
            BusinessObject.ValidationIssues.Add(New InvalidCourseIssue(BusinessObject, PropertyName, Message))
        End Select
      Else
        Dim Key As String = GetKey(BusinessObject, PropertyName)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class

End Namespace

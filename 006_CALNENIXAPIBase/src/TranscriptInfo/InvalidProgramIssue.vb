' Adds an error-level program-missing issue to a business object's ValidationIssues when the
' expression is True, and removes the entry at GetKey's key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidProgramIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
      ' An empty property name is passed, matching the nothing-after-the-last-colon shape that
      ' GetKey returns.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      ' Example: the key is the object's Guid, a colon, this type's full name and a trailing colon
      ' with nothing after it.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProgramIssue).FullName)
    End Function

    ''' <summary>
    ''' True adds the error and False removes it. TranscriptProgramCE asserts this with ProgramInfo
    ''' Is Nothing.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidProgramIssue(BusinessObject, "Transcript Program doesn't exists."))
      Else
        Dim Key As String = GetKey(BusinessObject)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class

End Namespace

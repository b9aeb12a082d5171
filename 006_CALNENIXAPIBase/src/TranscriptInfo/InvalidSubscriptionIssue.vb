' Adds an error-level "Invalid subscription issue." entry to a business object's ValidationIssues
' when the expression is True, and on False removes the entry at GetKey's key if Contains finds
' it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidSubscriptionIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
      ' The property name is always empty for this type.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      ' Example: Guid, colon, full type name, colon; the trailing colon keeps the three-part shape
      ' used by the per-property issue types.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionIssue).FullName)
    End Function

    ''' <summary>
    ''' True adds the error and False removes it. There is one key per object, without a property
    ''' name.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidSubscriptionIssue(BusinessObject, "Invalid subscription issue."))
      Else
        Dim Key As String = GetKey(BusinessObject)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class

End Namespace

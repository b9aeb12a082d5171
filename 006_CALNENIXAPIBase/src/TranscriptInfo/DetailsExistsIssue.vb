' Defines a warning-level issue whose key joins object, type and property. Its Assert, though,
' files the "EXAM_DTLS" message as an InvalidDateIssue on the object's ValidationIssues and then
' checks that entry by the new issue's Key. GetKey builds this type's own key, and Assert does not
' call it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class DetailsExistsIssue
    Inherits IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      ' Severity is fixed at Warning, while the other issue types here pass Error.
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Warning, Nothing, False, Message)
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      ' Produces the Guid, full type name and property joined by colons, for example "<guid>:<full
      ' name>:EXAM_DTLS".
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(DetailsExistsIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' For "EXAM_DTLS", the message is raised as an InvalidDateIssue. If the stored entry is
    ''' already marked responded, it is removed in the same call. A False expression never clears
    ''' anything here.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      Dim NoSubTestCodeIssue As CALNENIX.API.Base.TranscriptInfo.InvalidDateIssue
      Dim Message As String
      If Expression Then
        Select Case PropertyName
          Case "EXAM_DTLS"
            Message = "Can not delete the Sub-Test. This Sub-Test is already associated with a transcript program."
            NoSubTestCodeIssue = New CALNENIX.API.Base.TranscriptInfo.InvalidDateIssue(BusinessObject, PropertyName, Message)
            BusinessObject.ValidationIssues.Add(NoSubTestCodeIssue)
            ' Guards the indexed read below; Responded comes from the entry stored under that key,
            ' not from the local variable.
            If BusinessObject.ValidationIssues.Contains(NoSubTestCodeIssue.Key) Then
              If BusinessObject.ValidationIssues(NoSubTestCodeIssue.Key).Responded Then
                BusinessObject.ValidationIssues.Remove(NoSubTestCodeIssue.Key)
              End If
            End If
        End Select
      End If
    End Sub
  End Class
End Namespace

' Information-level issue for an invalid status code, with the wording supplied by the caller.
' Assert adds it when the expression is true and removes it by key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidStatusCodeIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , Message)
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The message is not part of the key, so raising the issue again with new text and
            ' later clearing it both address the same per-object key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStatusCodeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStatusCodeIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

' Warns that a batch has no receipt type details ready to post. Assert adds the warning when the
' caller's condition is True and removes it by the GetKey key when False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class NoBatchDetailsAvailableForPostingIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Warning severity, unlike the error raised when no detail is defined at all.
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "No Receipt Type details available to post")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoBatchDetailsAvailableForPostingIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NoBatchDetailsAvailableForPostingIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

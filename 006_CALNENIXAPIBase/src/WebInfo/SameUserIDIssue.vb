' An error-level validation issue reporting that the user ID is already used by another customer,
' identified as master id and sub id. Assert adds it when the expression is True and otherwise
' removes it by the per-object key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace WebInfo
<Serializable()> _
Public Class SameUserIDIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        ' The message joins both ids with a pipe; for example, master "M1" and sub 0 give "Same
        ' userid exists for: M1|0".
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Same userid exists for: " & MasterCustomerId & "|" & SubCustomerId)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid.ToString(), GetType(SameUserIDIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)

        If Expression Then
            BusinessObject.ValidationIssues.Add(New SameUserIDIssue(BusinessObject, MasterCustomerId, SubCustomerId))
        Else
            BusinessObject.ValidationIssues.Remove(SameUserIDIssue.GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

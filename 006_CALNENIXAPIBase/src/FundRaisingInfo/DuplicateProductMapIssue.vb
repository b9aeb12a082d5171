' Adds or clears a validation entry on a business object, with message text supplied by the
' caller. Assert receives the already-evaluated condition: true appends a new instance to
' ValidationIssues, false removes the entry under GetKey's string, and a Nothing object is
' skipped.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class DuplicateProductMapIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

        ' Severity is the literal 2 cast to IssueSeverityEnum, not a named member.
        MyBase.New(BusinessObject, "", CType(2, IssueSeverityEnum), Nothing, False, strMessage)

    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateProductMapIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateProductMapIssue).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New DuplicateProductMapIssue(BusinessObject, strMessage))
        Else
            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

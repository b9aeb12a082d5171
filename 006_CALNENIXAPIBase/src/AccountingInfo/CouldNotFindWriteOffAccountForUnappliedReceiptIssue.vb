' Defines an error issue raised when no write-off account for an unapplied receipt can be found.
' Its constructor passes an empty string array as the extra last argument to the base. Assert adds
' the issue when the caller's expression is true and removes the entry under this object's key
' when it is false.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class CouldNotFindWriteOffAccountForUnappliedReceiptIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Could not find write-off account for unapplied receipt", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouldNotFindWriteOffAccountForUnappliedReceiptIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CouldNotFindWriteOffAccountForUnappliedReceiptIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

' Defines an error issue raised when no unapplied receipt account can be found. Its constructor
' passes an empty string array as the extra last argument to the base. Assert adds the issue when
' the caller's expression is true and removes the entry under this object's key when it is false.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class CouldNotFindUnappliedReceiptAccountIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Could not find unapplied receipt account", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouldNotFindUnappliedReceiptAccountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CouldNotFindUnappliedReceiptAccountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

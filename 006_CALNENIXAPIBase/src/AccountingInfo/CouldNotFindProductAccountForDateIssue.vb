' Defines an error issue stating that no product account is in effect on a given transaction date.
' Assert adds it when the caller's expression is true, then removes it again if the stored entry
' is marked as responded. A false expression removes the entry keyed to this object.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Partial Public Class CouldNotFindProductAccountForDateIssue
    Inherits Validation.IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date)
        ' The {0:d} format writes the date in the current culture's short date pattern, so the
        ' message shows the day without its time.
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("No product account is in effect on {0:d}.", TransactionDate))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouldNotFindProductAccountForDateIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CouldNotFindProductAccountForDateIssue(BusinessObject, TransactionDate))
            ' The entry is read back by key after the add. Once it is marked as responded, it is
            ' removed even though the expression is still true.
            If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

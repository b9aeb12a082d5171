' Reports a general error that a batch cannot be deleted, without saying why. Assert adds the
' issue when the caller's condition is True and removes it by the GetKey key when False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
''' <summary>
'''  Delete of Accounting Batch Not Allowed Issue
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class DeleteOfAccountingBatchNotAllowedIssue : Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Batch cannot be deleted")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteOfAccountingBatchNotAllowedIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' The condition is computed entirely by the caller; nothing here inspects the batch.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteOfAccountingBatchNotAllowedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

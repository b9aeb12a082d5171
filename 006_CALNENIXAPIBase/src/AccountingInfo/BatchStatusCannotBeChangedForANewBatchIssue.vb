' Blocks a status change on a batch that has not been saved yet. Assert takes the caller's
' verdict: True adds the error to the object's ValidationIssues, False removes it using the key
' from GetKey.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class BatchStatusCannotBeChangedForANewBatchIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Batch Status cannot be changed for new Batches")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' Assert's removal depends on this string matching the key of the issue it added earlier.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchStatusCannotBeChangedForANewBatchIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchStatusCannotBeChangedForANewBatchIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

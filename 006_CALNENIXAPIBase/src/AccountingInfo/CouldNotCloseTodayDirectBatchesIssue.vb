' Reports an error when today's direct batches could not be closed. The caller determines failure
' and passes it to Assert, which adds this issue on True and removes the one keyed by GetKey on
' False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class CouldNotCloseTodayDirectBatchesIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Could not close Today's Direct Batches.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouldNotCloseTodayDirectBatchesIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' Call with False after a successful close so the old error does not remain.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CouldNotCloseTodayDirectBatchesIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

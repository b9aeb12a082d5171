' Reports an error when receipt type details exist on an adjustment or refund batch, where they
' are not allowed. Assert adds the issue when the caller's condition is True and removes it by its
' GetKey key otherwise.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class BatchDetailsShouldNotBeDefinedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Receipt Type details cannot be defined for ADJUSTMENT/REFUND batches.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchDetailsShouldNotBeDefinedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A True condition means the rule is broken, not that it holds.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchDetailsShouldNotBeDefinedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

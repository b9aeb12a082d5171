' Reports an error that a receipt cannot be deleted. Assert raises it when the caller's condition
' is True and clears it by its GetKey key when False, so the same call serves both cases.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class DeleteOfReceiptNotAllowedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Receipt cannot be deleted")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' The key includes the object's Guid, so clearing one receipt's error leaves another's
        ' alone.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteOfReceiptNotAllowedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteOfReceiptNotAllowedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

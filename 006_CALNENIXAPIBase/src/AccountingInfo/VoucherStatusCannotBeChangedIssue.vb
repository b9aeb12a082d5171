' Reports an error when a voucher's status is changed to or from the reversed status. The caller
' checks the transition; Assert adds the issue on True and removes it by the GetKey key on False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class VoucherStatusCannotBeChangedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Voucher Status cannot be changed to or from Reversed status code")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(VoucherStatusCannotBeChangedIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            ' Pass False on a permitted change so an earlier rejection is cleared.
            BusinessObject.ValidationIssues.Add(New VoucherStatusCannotBeChangedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

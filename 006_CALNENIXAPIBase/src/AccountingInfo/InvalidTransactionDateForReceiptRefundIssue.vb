' Defines an error issue for a refund dated before its receipt. Assert supplies a fixed message
' and adds the issue when the caller's expression is true, or removes the entry under this
' object's key when it is false.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForReceiptRefundIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        ' Properties are set one by one after the single-argument base constructor, which also
        ' gives this issue its caption.
        MyBase.New(BusinessObject)

        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "Invalid transaction date issue"
        Me.Message = ErrorMessage

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForReceiptRefundIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            ' The ErrorMessage constructor parameter is always filled with this fixed text here;
            ' callers of Assert cannot change it.
            BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForReceiptRefundIssue(BusinessObject, "Cannot create a refund predating the receipt date. Current Batch needs to be closed."))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

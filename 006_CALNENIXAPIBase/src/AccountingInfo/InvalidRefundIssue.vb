' Defines an error issue for an invalid refund whose message comes from the caller. Assert adds it
' when the expression is true and removes the entry under this object's key when it is false.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidRefundIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        ' Uses the single-argument base constructor, then sets severity, response flag, caption
        ' and message one by one, so this issue carries a caption.
        MyBase.New(BusinessObject)

        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "Invalid refund issue"
        Me.Message = ErrorMessage

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRefundIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidRefundIssue(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

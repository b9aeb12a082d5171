' Defines an error issue stating that a write-off is invalid for an order line whose invoice is
' not posted. The caller evaluates the condition. Assert adds the issue when the expression is
' true and removes the entry stored under this object's Guid-and-type key when it is false, so a
' later passing check clears it.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class WriteoffInvalidInvoiceNotPostedForOrderLine
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Write-off is invalid for order line where invoice is not posted.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WriteoffInvalidInvoiceNotPostedForOrderLine).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New WriteoffInvalidInvoiceNotPostedForOrderLine(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

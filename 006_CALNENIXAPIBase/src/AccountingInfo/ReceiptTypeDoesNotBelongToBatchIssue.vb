' Adds or clears an error-severity issue on a business object whose receipt type does not belong
' to the batch. The offending type is written into the message. Assert adds the issue when True
' and removes it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo

    <Serializable()>
    Partial Public Class ReceiptTypeDoesNotBelongToBatchIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal InvalidReceiptType As String)
            ' Formats the type into the text. For example, "CHK" gives "Receipt type CHK does not
            ' belong to this batch."
            MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Receipt type {0} does not belong to this batch.", InvalidReceiptType))
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The receipt type is not part of the key, so a later Assert(False, obj, anyType)
            ' clears the issue whichever type triggered it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptTypeDoesNotBelongToBatchIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal InvalidReceiptType As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptTypeDoesNotBelongToBatchIssue(BusinessObject, InvalidReceiptType))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

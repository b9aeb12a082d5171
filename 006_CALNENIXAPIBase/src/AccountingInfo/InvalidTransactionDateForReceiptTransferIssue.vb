' Validates a receipt transfer date: it must be after the GL close date and on or after the
' receipt date, with the first broken rule choosing the message. On failure Assert returns True;
' when both rules hold, it removes the issue under this object's key and returns False.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForReceiptTransferIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForReceiptTransferIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date, ByVal GLCloseDate As Date, ByVal ReceiptDate As Date) As Boolean
        Dim sMessage As String = ""

        ' The comparison is <=, so a transfer dated exactly on the GL close date fails. A date
        ' equal to the receipt date passes the next check.
        If sMessage.Length = 0 AndAlso TransactionDate <= GLCloseDate Then
            sMessage = "The transaction date cannot be less than or equal to the GL close date."
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < ReceiptDate Then
            sMessage = "The transaction date cannot be less than the receipt date."
        End If

        If sMessage.Length > 0 Then
            ' When the collection holds exactly one issue and it is of this type, that issue is
            ' removed instead of a new one being added, and True is still returned. Otherwise a
            ' new issue with the chosen message is added.
            If BusinessObject.ValidationIssues.Count = 1 AndAlso TypeOf BusinessObject.ValidationIssues(0) Is InvalidTransactionDateForReceiptTransferIssue Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                Return True
            Else
                BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForReceiptTransferIssue(BusinessObject, sMessage))
            End If
            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Return False

    End Function
End Class
End Namespace

' Validates a write-off's transaction date against the GL close, order and invoice dates and
' records the first broken rule as an error issue. On failure the issue is added and True is
' returned, but the stored entry is removed again if it is already marked as responded. When all
' rules hold, the issue is cleared and the method returns False.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForWriteOffIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForWriteOffIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date, ByVal GLCloseDate As Date, ByVal OrderDate As Date, ByVal InvoiceDate As Date) As Boolean
        Dim sMessage As String = ""

        ' The GL close date itself fails, because of <=. A write-off dated exactly on the order or
        ' invoice date passes the later checks.
        If sMessage.Length = 0 AndAlso TransactionDate <= GLCloseDate Then
            sMessage = "Write-Off Transaction Date must be greater than GL Close Date"
        End If

        ' Runs only if the GL close check passed. For an order on 1 March, an invoice on 4 March
        ' and a write-off on 2 March, this check passes and the invoice check fails.
        If sMessage.Length = 0 AndAlso TransactionDate < OrderDate Then
            sMessage = "Write-Off Transaction Date must be greater than or equal to Order Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < InvoiceDate Then
            sMessage = "Write-Off Transaction Date must be greater than or equal to Invoice Date"
        End If

        If sMessage.Length > 0 Then
            BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForWriteOffIssue(BusinessObject, sMessage))

            ' The entry is read back under this object's key. If it is marked as responded, it is
            ' removed, yet True is still returned.
            If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        Return False

    End Function
End Class
End Namespace

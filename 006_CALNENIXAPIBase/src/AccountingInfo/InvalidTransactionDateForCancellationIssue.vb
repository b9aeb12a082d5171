' Validates a cancellation date against the GL close, sales, order and invoice dates in that
' order. It reports the first rule broken as an error issue and returns True. When every rule
' holds, it removes any earlier issue for this object and returns False, so re-running it after a
' date change clears a stale error.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForCancellationIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForCancellationIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date, ByVal GLCloseDate As Date, ByVal SalesDate As Date, ByVal OrderDate As Date, ByVal InvoiceDate As Date) As Boolean
        Dim sMessage As String = ""

        ' The GL close date itself is rejected, because the comparison is <=. The later checks
        ' accept a date equal to their reference date.
        If sMessage.Length = 0 AndAlso TransactionDate <= GLCloseDate Then
            sMessage = "Cancellation Date must be greater than GL Close Date"
        End If

        ' Each later check runs only while no message is set. If a date is both before the sales
        ' date and before the order date, only the sales date message appears.
        If sMessage.Length = 0 AndAlso TransactionDate < SalesDate Then
            sMessage = "Cancellation Date must be greater than or equal to Sales Transaction Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < OrderDate Then
            sMessage = "Cancellation Date must be greater than or equal to Order Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < InvoiceDate Then
            sMessage = "Cancellation Date must be greater than or equal to Invoice Date"
        End If

        If sMessage.Length > 0 Then
            BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForCancellationIssue(BusinessObject, sMessage))
            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Return False

    End Function
End Class
End Namespace

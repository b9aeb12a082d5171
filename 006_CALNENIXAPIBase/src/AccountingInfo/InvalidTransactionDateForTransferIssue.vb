' Validates a transfer's transaction date against the GL close, sales, order and invoice dates,
' checked in that order. The first broken rule becomes an error issue and the method returns True.
' When all rules hold, any earlier issue for this object is removed and the method returns False.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForTransferIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForTransferIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date, ByVal GLCloseDate As Date, ByVal SalesDate As Date, ByVal OrderDate As Date, ByVal InvoiceDate As Date) As Boolean
        Dim sMessage As String = ""

        ' Rejects the GL close date itself. The later checks use <, so a transfer dated the same
        ' as the sale, order or invoice passes.
        If sMessage.Length = 0 AndAlso TransactionDate <= GLCloseDate Then
            sMessage = "Transfer Transaction Date must be greater than GL Close Date"
        End If

        ' Each check is skipped once a message is set, so only one reason is reported. With an
        ' order on 12 May, an invoice on 15 May and a transfer on 13 May, only the invoice check
        ' fails. These comparisons use the full Date value, time included.
        If sMessage.Length = 0 AndAlso TransactionDate < SalesDate Then
            sMessage = "Transfer Transaction Date must be greater than or equal to Sales Transaction Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < OrderDate Then
            sMessage = "Transfer Transaction Date must be greater than or equal to Order Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < InvoiceDate Then
            sMessage = "Transfer Transaction Date must be greater than or equal to Invoice Date"
        End If

        If sMessage.Length > 0 Then
            BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForTransferIssue(BusinessObject, sMessage))
            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Return False

    End Function
End Class
End Namespace

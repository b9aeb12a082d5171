' Validates an adjustment's transaction date against the GL close date, the order date and the
' invoice date. Only the first failing rule is reported, with the caller's extra text in front.
' Assert adds an error issue and returns True on failure; otherwise it removes any earlier issue
' and returns False.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class InvalidTransactionDateForAdjustmentIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransactionDateForAdjustmentIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal TransactionDate As Date, ByVal GLCloseDate As Date, ByVal OrderDate As Date, ByVal InvoiceDate As Date, ByVal strAdditionalMsg As String) As Boolean
        Dim sMessage As String = ""

        ' Each check runs only while no message is set, so the order here sets priority. With a GL
        ' close of 31 March, a transaction on 31 March fails here. One on 1 April with an order
        ' dated 5 April fails the next check. These comparisons use the full Date value, time
        ' included.
        If sMessage.Length = 0 AndAlso TransactionDate <= GLCloseDate Then
            sMessage = "Adjustment Transaction Date must be greater than GL Close Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < OrderDate Then
            sMessage = "Adjustment Transaction Date must be greater than or equal to Order Date"
        End If

        If sMessage.Length = 0 AndAlso TransactionDate < InvoiceDate Then
            sMessage = "Adjustment Transaction Date must be greater than or equal to Invoice Date"
        End If

        If sMessage.Length > 0 Then
            sMessage = strAdditionalMsg + " " + sMessage
            BusinessObject.ValidationIssues.Add(New InvalidTransactionDateForAdjustmentIssue(BusinessObject, sMessage))
            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Return False

    End Function
End Class
End Namespace

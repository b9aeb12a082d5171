' Refuses a tax definition whose effective begin date comes before the invoice date of orders
' already invoiced, raising a minor issue that quotes that invoice date. Assert adds the issue
' when its expression is true and otherwise removes any existing entry stored under the key from
' GetKey.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class InvoicedTransactionsExistsForTaxDefinitionIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, ByVal TxnDate As DateTime)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Minor
            Caption = "Invoiced transactions exists for tax definition Issue"
            ' ToShortDateString formats TxnDate with the current culture's short date pattern and
            ' drops the time, so the message shows only the day.
            Message = "This definition is not allowed since existing Invoiced orders already have Invoiced date " & TxnDate.ToShortDateString() & " which is greater than the effective begin date entered."


        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, TxnDate As DateTime)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvoicedTransactionsExistsForTaxDefinitionIssue(BusinessObject, TxnDate))
                Else

                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvoicedTransactionsExistsForTaxDefinitionIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace

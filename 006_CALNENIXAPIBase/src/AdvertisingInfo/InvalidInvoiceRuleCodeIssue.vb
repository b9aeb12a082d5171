' Information-level issue listing the invoice rule codes an advertising product may use:
' ORDER_DATE, CUSTOM and a media-specific rule passed in by the caller. Assert adds it when the
' expression is true and removes it by key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidInvoiceRuleCodeIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMediaInvoiceRule As String)
            ' For example, a rule "X" yields a message ending "ORDER_DATE, CUSTOM,X", with no
            ' space after the last comma.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , String.Format("Invoice Rule Code of Advertising Product be ORDER_DATE, CUSTOM,{0}", strMediaInvoiceRule))
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The rule string is not part of the key, so a false Assert removes the issue
            ' whichever rule it was raised with.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidInvoiceRuleCodeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMediaInvoiceRule As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidInvoiceRuleCodeIssue(BusinessObject, strMediaInvoiceRule))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

' Raises an error, with a response required, when an order's invoice rule code differs from its
' advertising media's code. Assert adds the issue to the collection it is given when Expression is
' true. When Expression is false, it removes the entry under the key from GetKey, and a Nothing
' object is ignored.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Serializable()>
    Public Class InvalidInvoiceRuleCodeIssue : Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject, strInvalidCode As String, strADVMediaCode As String)
            ' The object's UniqueKey goes to the base and is also the last part of GetKey's
            ' result.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = True
            Caption = "Invalid Invoice Rule Code Issue"
            ' Codes "A1" and "B2" give "The selected Invoice Rule Code A1 must match the Invoice
            ' Rule Code of the Advertising Media which is B2."
            Message = "The selected Invoice Rule Code " & strInvalidCode & " must match the Invoice Rule Code of the Advertising Media which is " & strADVMediaCode & "."
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' GetKey reads BusinessObject directly, so callers must pass a non-Nothing object;
            ' Assert checks this first.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidInvoiceRuleCodeIssue).FullName, BusinessObject.UniqueKey)
        End Function

        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject, strInvalidCode As String, strADVMediaCode As String)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    ' The issue goes into the collection passed in, not the object's own
                    ' ValidationIssues.
                    IssuesCollection.Add(New InvalidInvoiceRuleCodeIssue(BusinessObject, strInvalidCode, strADVMediaCode))
                Else

                    IssuesCollection.Remove(GetKey(BusinessObject))

                End If
            End If
        End Sub

    End Class

End Namespace

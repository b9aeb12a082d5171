' Reports, as information, that a chosen customer is already an associate member. Assert adds or
' removes the issue, keyed per customer through GetKey. It drops a freshly added entry again when
' the stored entry is marked Responded.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo

<Serializable()> Public Class ExistingAssociateMemberIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal CustomerName As String)
        MyBase.New(BusinessObject, CustomerName)
        Severity = IssueSeverityEnum.Information
        ResponseRequired = False
        Caption = "Existing Associate Member Issue"
        Message = String.Format("The selected customer {0} already exists as an associate member.", CustomerName)
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal CustomerName As String) As String
        ' Including the customer name gives each customer its own key, e.g. "<guid>:<type full
        ' name>:X" for customer X.
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ExistingAssociateMemberIssue).FullName, CustomerName)
    End Function

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal CustomerName As String)
        ' A Nothing object makes Assert do nothing at all.
        If BusinessObject IsNot Nothing Then
            Dim strIssueGUID As String = GetKey(BusinessObject, CustomerName)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ExistingAssociateMemberIssue(BusinessObject, CustomerName))
                If BusinessObject.ValidationIssues.Item(strIssueGUID).Responded Then BusinessObject.ValidationIssues.Remove(strIssueGUID)
            Else
                BusinessObject.ValidationIssues.Remove(strIssueGUID)
            End If
        End If
    End Sub

End Class
End Namespace

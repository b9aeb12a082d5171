' Reports as an error that a named attribute cannot be set for a customer, and writes to an issues
' collection the caller passes in rather than the object's own. The attribute name is part of both
' the issue and its key, so several attributes can be flagged at once.
Namespace CustomerInfo
<Serializable()>
Partial Public Class CustomerAttributeCannotBeSetIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomer, ByVal AttributeName As String)
        ' Example: AttributeName "Title" produces the message "Title cannot be set for this
        ' customer." and ties the issue to that name.
        MyBase.New(BusinessObject, AttributeName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, $"{AttributeName} cannot be set for this customer.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomer, ByVal AttributeName As String) As String
        ' The key ends with the attribute name, as in ":Title". Removing the issue for one
        ' attribute leaves the others in place.
        Return $"{BusinessObject.Guid}:{GetType(CustomerAttributeCannotBeSetIssue).FullName}:{AttributeName}"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As CALNENIX.API.Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomer, ByVal AttributeName As String)
        If Expression Then
            IssuesCollection.Add(New CustomerAttributeCannotBeSetIssue(BusinessObject, AttributeName))
        Else
            IssuesCollection.Remove(GetKey(BusinessObject, AttributeName))
        End If
    End Sub

End Class
End Namespace

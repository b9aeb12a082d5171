' Reports as an error that an e-mail address is incomplete, quoting the address in the message.
' Assert writes to a caller-supplied issues collection, adding the issue when the condition holds
' and removing it by key otherwise.
Namespace CustomerInfo
<Serializable()>
Public Class EmailAddressIncompleteIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, eMailAddress As String)

        ' Example: address "name@" produces "Email Address name@ is incomplete".
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, $"Email Address {eMailAddress} is incomplete")

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key carries no address, so one object has one such key, and a false Assert clears it
        ' for any address.
        Return $"{BusinessObject.Guid}:{GetType(EmailAddressIncompleteIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As CALNENIX.API.Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal eMailAddress As String)
        If Expression Then
            IssuesCollection.Add(New EmailAddressIncompleteIssue(BusinessObject, eMailAddress))
        Else
            IssuesCollection.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

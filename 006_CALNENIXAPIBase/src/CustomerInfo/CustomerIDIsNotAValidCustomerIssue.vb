' Reports as an error that a master/sub customer ID pair names no valid customer. Assert writes to
' a caller-supplied issues collection, adding the issue with the IDs in its message when the
' condition is true and removing it by key otherwise.
Namespace CustomerInfo
<Serializable()>
Partial Public Class CustomerIDIsNotAValidCustomerIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer)
        ' Example: master ID "ABC" with sub ID 1 gives the message "ABC-1 is not a valid
        ' customer."
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, $"{MasterCustomerID}-{SubCustomerID} is not a valid customer.")
    End Sub

    Public Shared Function GetKey(BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key holds no customer IDs, so a false Assert clears the issue whichever ID pair it
        ' reported.
        Return $"{BusinessObject.Guid}:{GetType(CustomerIDIsNotAValidCustomerIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As CALNENIX.API.Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer)
        If Expression Then
            IssuesCollection.Add(New CustomerIDIsNotAValidCustomerIssue(BusinessObject, MasterCustomerID, SubCustomerID))
        Else
            IssuesCollection.Remove(GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace

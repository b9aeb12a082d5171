' Creates a warning about a customer address detail and adds it to, or removes it from, an issues
' collection the caller passes in. The issue is keyed by the detail's Guid and this type's full
' name.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class AddressToBeDeletedIsInUseByOtherCustomersIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
        ' This issue passes Warning severity. The other IssueBase issues in this folder pass
        ' Error.
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, _
                   "CUS", 23)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
        ' The key is the Guid, a colon, the full type name and a closing colon, with no extra
        ' part.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AddressToBeDeletedIsInUseByOtherCustomersIssue).FullName)
    End Function

    ''' <summary>
    ''' BusinessObject must not be Nothing, because both branches read it. True adds a new issue,
    ''' and False removes whatever is stored under the GetKey key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As CALNENIX.API.Core.Validation.IIssuesCollection, BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
        If Expression Then
            IssuesCollection.Add(New AddressToBeDeletedIsInUseByOtherCustomersIssue(BusinessObject))
        Else
            IssuesCollection.Remove(AddressToBeDeletedIsInUseByOtherCustomersIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Flags as an error that a subgroup or committee lacks its organization ID or organization unit
' ID. Assert adds the issue when the condition holds and removes it by key when it does not.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()>
Public Class OrgInfoRequiredForSubGroupsAndCommittees
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error,,False, "Organization Id and Organization Unit Id are required for Subgroups/Committees.")

    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        ' The key is built from the object's Guid, the full type name and an empty last segment.
        ' The same object always yields the same key, which is what lets removal clear the issue.
        Return $"{BusinessObject.Guid}:{GetType(OrgInfoRequiredForSubGroupsAndCommittees).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OrgInfoRequiredForSubGroupsAndCommittees(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

' Warns that the organization and organization unit IDs of a subgroup or committee cannot be
' changed. Assert adds the warning when its condition holds and removes it by key otherwise.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()>
Public Class CannotChangeOrgInfoForCommitteeAndSubGroups
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        ' Warning severity, unlike the Error severity used by the neighbouring committee issues.
        ' The fifth base argument stays False.
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning, , False, "Organization Id and Organization Unit Id canot be changed for Subgroups/Committees.")
    End Sub


    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CannotChangeOrgInfoForCommitteeAndSubGroups).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeOrgInfoForCommitteeAndSubGroups(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace

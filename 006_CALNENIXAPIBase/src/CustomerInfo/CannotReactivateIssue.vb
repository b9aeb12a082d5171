' Reports as an error that reactivation needs an Inactive or Suspended volunteer. Assert turns a
' boolean test into adding the issue or removing it by key.
Namespace CustomerInfo
<Serializable()>
Public Class CannotReactivateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "Status must be Inactive or Suspended to Reactivate the Volunteer")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key is built from the object's Guid plus the full type name and a trailing colon.
        ' The same object therefore always yields the same key, and a later false Assert clears
        ' the earlier issue.
        Return $"{BusinessObject.Guid}:{GetType(CannotReactivateIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotReactivateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Raises or clears an error-level issue on a business object saying that an assignment needs both
' a job and an event. Assert adds a new issue when its condition is true and removes the stored
' one by key when it is false.
Namespace CustomerInfo
<Serializable()>
Public Class CanNotAssignJobIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)

        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "Job and  Event both are required for Assignment.")

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key is the object's Guid, then the full type name, then an empty last segment.
        ' Remove can only clear the issue if it was stored under this same string.
        Return $"{BusinessObject.Guid}:{GetType(CanNotAssignJobIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CanNotAssignJobIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Reports as an error that a volunteer can only be inactivated from Active status. Assert adds a
' fresh issue when the condition is true and removes the one keyed by GetKey when it is false.
Namespace CustomerInfo
<Serializable()>
Public Class CannotInactivateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "Status must be Active to Inactivate the Volunteer")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key ends in an empty segment, so an object holds at most one key of this kind.
        Return $"{BusinessObject.Guid}:{GetType(CannotInactivateIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotInactivateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

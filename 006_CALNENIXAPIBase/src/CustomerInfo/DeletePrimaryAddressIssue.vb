' Notes at information level that a primary address cannot be deleted. Assert adds the note when
' its condition is true and removes it by the key below when it is false.
Namespace CustomerInfo
<Serializable()>
Public Class DeletePrimaryAddressIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, , False, "Primary address cannot be deleted")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key is the object's Guid and the full type name, followed by an empty segment.
        Return $"{BusinessObject.Guid}:{GetType(DeletePrimaryAddressIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeletePrimaryAddressIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Defines the error issue for changing a primary alias, raised and cleared like the deletion
' issue. Assert adds a new instance to ValidationIssues when the condition holds, and otherwise
' removes it by key.
Namespace CustomerInfo
''' <summary>
''' Error when a saved primary alias (sequence 0) is changed.
''' </summary>
<Serializable()>
Public Class CannotModifyAliasIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The primary alias cannot be modified.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key depends only on the object's Guid, so every call for one object gives the same
        ' key.
        Return $"{BusinessObject.Guid}:{GetType(CannotModifyAliasIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotModifyAliasIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

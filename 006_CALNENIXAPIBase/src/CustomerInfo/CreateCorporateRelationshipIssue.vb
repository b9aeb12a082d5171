' Records an information-level note that an employee/employer relationship could not be created.
' Assert adds the note when its condition is true and removes it by key when it is false.
Namespace CustomerInfo
<Serializable()>
Public Class CreateCorporateRelationshipIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' An empty string literal takes the place of the String.Empty passed by the sibling
        ' issues. Information severity and a False fifth argument mark it as a note rather than an
        ' error.
        MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, , False, "Could not create Employee\Employer relationship.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CreateCorporateRelationshipIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CreateCorporateRelationshipIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

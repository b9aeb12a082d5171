Namespace CustomerInfo
''' <summary>
''' Error when a volunteer record is created for a customer that already has one.
''' </summary>
<Serializable()>
Public Class CannotCreateVolunteerIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "A volunteer record already exists for this customer.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CannotCreateVolunteerIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotCreateVolunteerIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

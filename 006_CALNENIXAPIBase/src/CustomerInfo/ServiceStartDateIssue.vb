Namespace CustomerInfo
''' <summary>
''' Error when a volunteer service record starts after its end date.
''' </summary>
<Serializable()>
Public Class ServiceStartDateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The service start date cannot be after the service end date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(ServiceStartDateIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ServiceStartDateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

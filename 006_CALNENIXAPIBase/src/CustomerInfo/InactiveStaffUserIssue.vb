Namespace CustomerInfo
''' <summary>
''' Warning that the activity's staff user is inactive; the activity can still be saved.
''' </summary>
<Serializable()>
Public Class InactiveStaffUserIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "The staff user is inactive.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InactiveStaffUserIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InactiveStaffUserIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

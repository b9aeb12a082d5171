' Asks the user, through a yes/no issue, whether a volunteer whose termination date is set but
' whose status is not TERMINATED should be terminated. Assert adds the question when its condition
' is true and removes it by key when it is false.
Namespace CustomerInfo
<Serializable()>
Partial Public Class CannotTerminateIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' Only the object and an empty name go to the YesNoIssue constructor, so no severity is
        ' passed here. The question text is assigned afterwards through Message.
        MyBase.New(BusinessObject, String.Empty)
        Message = "The termination date is set but the volunteer status is not TERMINATED. Do you want to terminate the volunteer?"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CannotTerminateIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotTerminateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Checks that a customer activity's follow-up date is not before its activity date, and keeps a
' matching error issue on the activity. Unlike the boolean Assert helpers elsewhere, this Assert
' runs the comparison itself.
Namespace CustomerInfo
<Serializable()>
Public Class FollowupDateShouldBeGreater
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity)
        ' The activity date is appended with Date.ToString, so its format follows the current
        ' culture.
        MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "Due Date cannot be less than Contact Date " & BusinessObject.ActivityDate.ToString)

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity) As String
        Return $"{BusinessObject.Guid}:{GetType(FollowupDateShouldBeGreater).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity)
        ' Date.MinValue marks a follow-up date that is not set. Only dates after it are compared,
        ' and an unset date clears the issue.
        If BusinessObject.FollowupDate > Date.MinValue Then
            ' Only the calendar day counts. A follow-up in the morning of the same day as an
            ' afternoon activity passes, while one a day earlier raises the issue.
            If BusinessObject.FollowupDate.Date < BusinessObject.ActivityDate.Date Then
                BusinessObject.ValidationIssues.Add(New FollowupDateShouldBeGreater(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If

    End Sub

End Class
End Namespace

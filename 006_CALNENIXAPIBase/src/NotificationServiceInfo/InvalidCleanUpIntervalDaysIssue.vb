' Raises or clears an Error-severity issue when the clean-up interval goes past the 49.71-day
' limit quoted in the message. The caller decides the outcome through Expression, and the caller
' computes totalDays. Assert adds the issue on True and removes it by GetKey on False.
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core


Namespace NotificationServiceInfo
<Serializable()>
Public Class InvalidCleanUpIntervalDaysIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, totalDays As Double)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, $"The permissible value for clean-up interval should not exceed from 49.71 days where as entered value for clean-up interval days, hours, minutes and seconds are resulting to {Math.Round(totalDays, 2)} days.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidCleanUpIntervalDaysIssue).FullName}:"
    End Function

    ''' <summary>
    ''' totalDays is used only in the message text, rounded to two places, so 52.3456 shows as
    ''' 52.35. The limit itself is never compared here.
    ''' </summary>
    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, totalDays As Double)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidCleanUpIntervalDaysIssue(BusinessObject, totalDays))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

' Raises or clears an Error-severity issue when the interval, counted in days, goes past the
' 49.71-day limit quoted in the message. Assert adds the issue when the caller's Expression is
' True and removes it by GetKey otherwise.
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core


Namespace NotificationServiceInfo
<Serializable()>
Public Class InvalidIntervalDaysIssue
    Inherits IssueBase

    ''' <summary>
    ''' The total is shown rounded to two decimals, so 60.004 becomes 60.0. Nothing in the
    ''' constructor checks the value.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, totalDays As Double)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, $"The permissible value for interval should not exceed from 49.71 days where as entered value for interval days, hours, minutes and seconds are resulting to {Math.Round(totalDays, 2)} days.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidIntervalDaysIssue).FullName}:"
    End Function

    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, totalDays As Double)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidIntervalDaysIssue(BusinessObject, totalDays))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

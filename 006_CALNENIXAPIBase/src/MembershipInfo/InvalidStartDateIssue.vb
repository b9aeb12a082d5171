' Raises or clears an Error-level validation issue when a Membership Benefit Subscription starts
' too early while open memberships still receive the benefit. The earliest allowed date is worked
' into the message from the last cycle date.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidStartDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal LastCycleDate As Date)
            ' The message date is the day after LastCycleDate, so a last cycle date at the end of
            ' a month shows as the first of the next month, formatted by ToShortDateString under
            ' the current culture.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Membership Benefit Subscription cannot have start date prior to " & LastCycleDate.AddDays(1).ToShortDateString() & " since there are open membership records receiving this benefit.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStartDateIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal LastCycleDate As Date)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStartDateIssue(BusinessObject, LastCycleDate))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

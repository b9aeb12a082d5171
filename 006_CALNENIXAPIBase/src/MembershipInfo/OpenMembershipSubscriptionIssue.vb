' Raises or clears a warning that a Membership Benefit Subscription record can't be deleted while
' open memberships still receive the benefit. Unlike the begin-date and end-date variants, it
' needs no user response, and its Assert checks neither for Nothing nor for an existing issue
' before adding.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class OpenMembershipSubscriptionIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Membership Benefit Subscription record cannot be deleted since there are existing open membership records receiving this benefit. Please review open memberships for this benefit record.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OpenMembershipSubscriptionIssue).FullName)
        End Function

        ''' <summary>
        ''' GetKey reads BusinessObject.Guid, so both branches require an object that isn't Nothing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OpenMembershipSubscriptionIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

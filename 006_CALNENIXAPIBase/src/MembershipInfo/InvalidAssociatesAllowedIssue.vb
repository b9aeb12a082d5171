' Raises or clears an Error-level validation issue when Associates Allowed is not greater than the
' summed Associates Allowed of the Membership Dues Schedule Detail rows for the current schedule
' and basis from. The comparison happens in the caller, and Assert only receives its Boolean
' outcome and adds or removes the issue to match.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidAssociatesAllowedIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Associates Allowed must be greater than the sum of 'Associates Allowed' in Membership Dues Schedule Detail table for current schedule and basis from.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAssociatesAllowedIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAssociatesAllowedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

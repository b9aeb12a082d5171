' Defines the error raised when a job assignment targets a terminated volunteer, with the customer
' ids in its message. VolunteerEventJob calls Assert only with True, after finding a terminated
' status row. The Guid-plus-type-name key ignores the customer ids, so a False Assert removes by
' that one key whichever volunteer raised the issue.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class VolunteerTerminatedIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(VolunteerTerminatedIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, String.Format("Job Assignment cannot be done for Terminated Volunteer {0}-{1}.", MasterCustomerId, SubCustomerId.ToString))
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New VolunteerTerminatedIssue(BusinessObject, MasterCustomerId, SubCustomerId))
            Else
                BusinessObject.ValidationIssues.Remove(VolunteerTerminatedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

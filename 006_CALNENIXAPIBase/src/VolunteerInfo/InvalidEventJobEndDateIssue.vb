' Defines the fixed error raised when a job's end date precedes its start date.
' VolunteerEventJob.Validate passes True only when an end date is set and is earlier; Assert then
' adds the issue, and otherwise removes it by the Guid-plus-type-name key.
#Region "Imports directives"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

#End Region

Namespace VolunteerInfo
    <Serializable()> _
    Public Class InvalidEventJobEndDateIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEventJobEndDateIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Job End Date can not be less than Job Start Date.")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEventJobEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidEventJobEndDateIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

' Defines the fixed error raised when a job's start or end date falls outside its event's date
' range. VolunteerEventJob.Validate computes that condition and calls Assert, which adds the issue
' when it holds and otherwise removes it by the key joining the object's Guid with this type's
' full name.
#Region "Imports directives"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

#End Region

Namespace VolunteerInfo
    <Serializable()> _
    Public Class InvalidEventJobDatesIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEventJobDatesIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Job Start Date and Job End Date should be within the Event Start Date and Event End Date.")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEventJobDatesIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidEventJobDatesIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

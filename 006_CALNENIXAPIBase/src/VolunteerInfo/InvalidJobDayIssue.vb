' Defines an error issue whose text lists the weekdays a job is flagged for but that its date
' range never reaches. VolunteerEventJob.ValidateJobDays builds that text and calls Assert, which
' adds the issue when the list is non-empty and otherwise clears it by the Guid-plus-type-name
' key.
#Region "Imports directives"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

#End Region

Namespace VolunteerInfo
    <Serializable()> _
    Public Class InvalidJobDayIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidJobDayIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidJobDayIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidJobDayIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

' Defines the fixed error raised when an event's start date is after its end date.
' VolunteerEvent.Validate calls Assert, which adds the issue when the check holds and otherwise
' removes it using the key of the object's Guid and this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class InvalidStartDateIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStartDateIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Start Date can not be greater than End Date.")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStartDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidStartDateIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

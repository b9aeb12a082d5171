' Defines the fixed error raised when an event cannot be deleted because one of its jobs has
' assignment records. VolunteerEvent.DeleteEvent calls Assert, which adds the issue when the
' condition holds and otherwise removes it by the key joining the object's Guid and this type's
' full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class CanNotDeleteEventIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteEventIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Assignment Record for Job of the Event Found.")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CanNotDeleteEventIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(CanNotDeleteEventIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

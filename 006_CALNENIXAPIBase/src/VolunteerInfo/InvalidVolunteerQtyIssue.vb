' Defines the fixed error raised when a job's volunteer quantity is below its assigned plus
' confirmed counts. VolunteerEventJob.Validate calls Assert with that comparison, which adds the
' issue when it holds and otherwise removes it by the key joining the object's Guid and this
' type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class InvalidVolunteerQtyIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidVolunteerQtyIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Volunteer Quantity can not be lees than sum of Assigned and Confirmed Volunteers.")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidVolunteerQtyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidVolunteerQtyIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

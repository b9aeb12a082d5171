' Defines the issue for a volunteer count that would exceed the job's quantity.
' VolunteerEventJob's AssignVolunteer overloads call Assert before adding assignments; it adds the
' issue when the capacity check fails and otherwise clears it by the Guid-plus-type-name key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class CannotUpdateVoluteerQuantityIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotUpdateVoluteerQuantityIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Raised as a Warning, while the other issue classes in this folder all use Error.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "The sum of VolunteerConfirmed and VolunteerAssigned can not be greator than VolunteertobeAssigned")
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotUpdateVoluteerQuantityIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(CannotUpdateVoluteerQuantityIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

' Information-severity issue noting that a reservation already exists for the room or
' configuration. Assert adds a new issue when its expression is true, and removes the entry stored
' under GetKey's Guid-and-type-name key when it is false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable()> _
Public Class FacilityScheduleAlreadyExistsIssue
    Inherits IssueBase

#Region " Business Rules "

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Reservation exists for this room/configuration.", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' Assert removes by this same key text when its expression is false, so the Guid and type
        ' name must stay in this order.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FacilityScheduleAlreadyExistsIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New FacilityScheduleAlreadyExistsIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

#End Region

End Class
End Namespace

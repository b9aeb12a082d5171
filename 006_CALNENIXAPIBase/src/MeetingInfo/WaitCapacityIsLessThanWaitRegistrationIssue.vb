' Error-severity issue raised when the wait list capacity is below the current wait list
' registrations. Assert adds a new issue when its expression is true, and removes the entry stored
' under GetKey's Guid-and-type-name key when it is false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class WaitCapacityIsLessThanWaitRegistrationIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Wait List Capacity is less than Current Wait List Registrations.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' The key has the form "<Guid>:<full type name>:" with an empty last part.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WaitCapacityIsLessThanWaitRegistrationIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New WaitCapacityIsLessThanWaitRegistrationIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

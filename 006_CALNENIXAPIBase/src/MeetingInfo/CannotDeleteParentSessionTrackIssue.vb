' Error-severity issue that blocks deleting a meeting's session track while the same track is
' still defined at session product level. Assert adds a new issue when the rule's expression is
' true. When it is false, Assert removes the entry stored under the key GetKey forms from the
' object's Guid and this type's full name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class CannotDeleteParentSessionTrackIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Cannot delete the session track. Please first delete the same track defined at session product level.", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteParentSessionTrackIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotDeleteParentSessionTrackIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

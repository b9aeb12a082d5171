' Error-severity issue raised when session tracks cannot be chosen because the parent meeting
' product defines none. Assert adds a new issue when its expression is true. When it is false,
' Assert removes the entry under the key GetKey builds from the object's Guid and this type's full
' name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class ParentProductSessionTrackNotDefinedIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Tracks defined for sessions are selected from the set of session tracks values defined for the meeting. Please define at least one session track at parent meeting product.", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' The last key part is empty, giving text such as "<Guid>:<full type name>:".
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ParentProductSessionTrackNotDefinedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ParentProductSessionTrackNotDefinedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

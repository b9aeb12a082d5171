' Error-severity validation issue for a requirement missing from the meeting inventory, switched
' on or off by Assert. A true expression adds a new issue to the object's ValidationIssues. A
' false one removes whatever is stored under the key GetKey builds.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable()> _
Public Class ActualMeetingRequirementIssue
    Inherits IssueBase

    ''' <summary>
    '''  Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Requirement not found in Meeting Inventory.", New String() {})
    End Sub

    ''' <summary>
    ''' The key is the object's Guid, a colon, this type's full name and a trailing colon, so there
    ''' is one key per business object for this issue type.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ActualMeetingRequirementIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ActualMeetingRequirementIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace

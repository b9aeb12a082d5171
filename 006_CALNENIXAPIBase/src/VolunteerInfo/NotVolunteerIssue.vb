' Defines an error issue with a caller-built message and no Assert. VolunteerEventJob adds it
' directly when the looked-up customer lacks the volunteer flag, and GetKey gives the
' Guid-plus-type-name key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace VolunteerInfo
    <Serializable()> _
    Public Class NotVolunteerIssue
        Inherits IssueBase

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotVolunteerIssue).FullName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

    End Class
End Namespace

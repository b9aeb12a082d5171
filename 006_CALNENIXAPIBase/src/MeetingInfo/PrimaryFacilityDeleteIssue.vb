' Error-severity issue for an attempt to delete a facility marked as primary. Its Assert takes no
' expression. For a non-null business object it adds a new issue and then removes the entry under
' GetKey's key, in that order. A Nothing object leaves the issues untouched.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class PrimaryFacilityDeleteIssue
    Inherits IssueBase

#Region "Methods"

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Facility marked as Primary cannot be deleted.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryFacilityDeleteIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Not BusinessObject Is Nothing Then
            BusinessObject.ValidationIssues.Add(New PrimaryFacilityDeleteIssue(BusinessObject))
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

#End Region

End Class
End Namespace

' Raises or clears an informational validation issue saying that existing details prevent changing
' the Schedule Approach. Assert makes the decision: true adds a fresh instance to the object's
' ValidationIssues, and false removes whatever is held under the key GetKey builds from the
' object's Guid and this type's full name.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class CannotChangeScheduleApproachIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Severity is Information rather than Error. The message states that existing details block
            ' changing the Schedule Approach.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Details exists cannot modify Schedule Approach.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeScheduleApproachIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotChangeScheduleApproachIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

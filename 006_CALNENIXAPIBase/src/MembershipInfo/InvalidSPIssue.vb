' Raises or clears an Error-level validation issue whose whole message comes from the caller, so
' one type and one key per business object cover whatever text is passed.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidSPIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageText As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, MessageText)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSPIssue).FullName)
        End Function

        ''' <summary>
        ''' Each true call adds a new instance with the text given at that moment, and a later false
        ''' call removes by key, not by text.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageText As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidSPIssue(BusinessObject, MessageText))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

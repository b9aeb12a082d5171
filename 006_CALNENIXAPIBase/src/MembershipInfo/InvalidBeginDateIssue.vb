' Raises or clears a general Error-level validation issue saying the Effective Begin Date is
' invalid. The caller of Assert decides which condition counts as invalid.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidBeginDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Effective Begin Date is invalid.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBeginDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Clearing builds the key from the object's Guid even when the object never had the issue,
        ''' so a Nothing object fails in either branch.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBeginDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace

Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Plan cannot be deleted. This plan type is referenced in Prospect Moves Plan."
''' </summary> 
<Serializable()> _
Public Class CannotDeletePlanTypeIssue
    Inherits IssueBase

    ''' <summary>
    ''' This class lives in the FundRaisingInfo namespace despite its folder, and that namespace is
    ''' the one its key carries.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Plan cannot be deleted. This plan type is referenced in Prospect Moves Plan.")
    End Sub

    ''' <summary>
    ''' The key reads "g:CALNENIX.API.Base.FundRaisingInfo.CannotDeletePlanTypeIssue:" for Guid g, so
    ''' moving the namespace changes every key.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(CannotDeletePlanTypeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeletePlanTypeIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Expression True means the plan type is referenced and the delete is blocked. False removes
    ''' the issue.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeletePlanTypeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace

' Flags a plan type as not deletable while stages are defined for it, as a fixed error in the
' business object's ValidationIssues. Assert ties the issue to a condition the caller supplies.
' When the condition holds, a fresh issue is added; otherwise the issue filed under this object's
' key is removed. Running the check again after the stages are deleted therefore clears the error.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Stages are defined for this Plan Type. Record cannot be deleted."
''' </summary> 
<Serializable()> _
Public Class CannotDeleteStagesDefinedforPlanTypeIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Stages are defined for this Plan Type. Record cannot be deleted.")
    End Sub

    ''' <summary>
    ''' For Guid g the key is
    ''' "g:CALNENIX.API.Base.FundRaisingInfo.CannotDeleteStagesDefinedforPlanTypeIssue:". Removal
    ''' relies on this same string.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(CannotDeleteStagesDefinedforPlanTypeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteStagesDefinedforPlanTypeIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A null object makes Assert do nothing at all, neither adding nor removing.
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteStagesDefinedforPlanTypeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace

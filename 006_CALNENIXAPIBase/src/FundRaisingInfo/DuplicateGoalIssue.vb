Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Goal already exists for this Solicitor and Fiscal year for this Begin date, Campaign, 
''' Appeal, Fund and Expected Donation Type."
''' </summary> 
<Serializable()> _
Public Class DuplicateGoalIssue
    Inherits IssueBase

    ''' <summary>
    ''' The message lists solicitor, fiscal year, begin date, campaign, appeal, fund and donation
    ''' type, but the issue holds none of these values.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Goal already exists for this Solicitor and Fiscal year for this Begin date, Campaign, Appeal, Fund and Expected Donation Type.")
    End Sub

    ''' <summary>
    ''' The key is per record, not per combination of those fields. For Guid g it is
    ''' "g:CALNENIX.API.Base.FundRaisingInfo.DuplicateGoalIssue:".
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateGoalIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateGoalIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' True adds the duplicate goal error and False clears it by key. A Nothing record is skipped.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateGoalIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace

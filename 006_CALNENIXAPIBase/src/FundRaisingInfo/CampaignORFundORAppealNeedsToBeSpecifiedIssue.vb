' Records or clears the error that a business object has no campaign, fund or appeal. Issues are
' keyed per object, so a passing check can remove the issue that an earlier failing check added.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class CampaignORFundORAppealNeedsToBeSpecifiedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Passes "FND" and 52 where the other issues in this folder pass a message text.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "FND", 52)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Concat(String.Empty, ":", GetType(CampaignORFundORAppealNeedsToBeSpecifiedIssue).FullName, ":")
        End If
        Return String.Concat(BusinessObject.Guid, ":", GetType(CampaignORFundORAppealNeedsToBeSpecifiedIssue).FullName, ":")
    End Function

    ''' <summary>
    ''' Unlike the other issues here, this writes to the collection it is given rather than to the
    ''' object's own ValidationIssues. It stops only when that collection is Nothing. A Nothing
    ''' object still adds or clears an issue, and the removal uses the key GetKey builds for
    ''' Nothing.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As IBusinessObject)
        If IssuesCollection Is Nothing Then Exit Sub

        If Expression = True Then
            If BusinessObject Is Nothing Then
                IssuesCollection.Add(New CampaignORFundORAppealNeedsToBeSpecifiedIssue(Nothing))
            Else
                IssuesCollection.Add(New CampaignORFundORAppealNeedsToBeSpecifiedIssue(BusinessObject))
            End If
        Else
            If BusinessObject Is Nothing Then
                IssuesCollection.Remove(GetKey(Nothing))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub


End Class
End Namespace

' Places a fixed error on a business object whose parent campaign is invalid. The caller decides
' validity. Assert adds the issue on a true condition and removes the one stored under the
' object's key on a false one, so each run of the check brings the issue in line with the latest
' result.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Parent Campaign."
''' </summary> 
<Serializable()> _
Public Class InvalidParentCampaignIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Parent Campaign.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidParentCampaignIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidParentCampaignIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' A null object is ignored rather than rejected.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidParentCampaignIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace

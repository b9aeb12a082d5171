Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Review Date should be less than or equal to Submission Date."
''' </summary> 
<Serializable()> _
Public Class InvalidReviewDatelIssue
    Inherits IssueBase

    ''' <summary>
    ''' An equal review and submission date is acceptable under this message. Only a later review
    ''' date fits it.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Review Date should be less than or equal to Submission Date.")
    End Sub

    ''' <summary>
    ''' The key uses the class name InvalidReviewDatelIssue, not the file name. For example:
    ''' "g:CALNENIX.API.Base.FundRaisingInfo.InvalidReviewDatelIssue:".
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidReviewDatelIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidReviewDatelIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Expression True means the review date check failed and the issue is added. False removes it.
    ''' A Nothing record is ignored.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidReviewDatelIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace

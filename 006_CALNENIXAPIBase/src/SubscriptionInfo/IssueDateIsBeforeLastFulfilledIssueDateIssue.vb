' Builds an error-severity issue whose message asks for an issue date after the last fulfilled
' issue's date. Assert adds this issue to a business object or clears it from the object by its
' Guid-and-type key.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class IssueDateIsBeforeLastFulfilledIssueDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal lastIssueDate As Date)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Issue Date"
            ' ToShortDateString uses the current culture's short date pattern, so the text of the
            ' message differs between cultures.
            Message = String.Format("Issue date must be after the issue date({0}) of last fulfilled issue", lastIssueDate.ToShortDateString)
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IssueDateIsBeforeLastFulfilledIssueDateIssue).FullName)
        End Function
        ''' <summary>
        ''' If lastIssueDate is omitted it holds the default DateTime, and that value is what the
        ''' message shows. The date is used only on the adding path; False just removes any stored
        ''' issue after a Contains check.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, _
            ByVal BusinessObject As Core.BusinessObject, Optional ByVal lastIssueDate As DateTime = Nothing)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New IssueDateIsBeforeLastFulfilledIssueDateIssue(BusinessObject, lastIssueDate))
            Else
                Dim strIssueKey As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(strIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace

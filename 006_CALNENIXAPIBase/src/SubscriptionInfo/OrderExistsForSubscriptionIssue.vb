' Reports that an order exists whose grace date falls after the issue date, so only new
' supplements are allowed. Assert adds this error to a business object or clears it from the
' object.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class OrderExistsForSubscriptionIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Issue Date"
            ' String.Format with no arguments returns the literal unchanged. The caption is the
            ' same as in the other issue-date issues, so the type key, not the caption, tells them
            ' apart.
            Message = String.Format("Order exists with grace date after issue date. Only new supplements are allowed.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsForSubscriptionIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds a new issue. False builds the Guid-and-type key and removes the issue only
        ''' when Contains reports it.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, _
            ByVal BusinessObject As Core.BusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New OrderExistsForSubscriptionIssue(BusinessObject))
            Else
                Dim strIssueKey As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(strIssueKey)
                End If
            End If
        End Sub

    End Class
End Namespace

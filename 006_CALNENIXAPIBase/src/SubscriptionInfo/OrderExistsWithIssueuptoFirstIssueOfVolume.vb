' Reports that an issue may be added only after the first issue date of a volume, because an order
' exists for the previous volume. Assert adds this error to a business object or clears it from
' the object.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class OrderExistsWithIssueuptoFirstIssueOfVolume
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal FirstIssueDate As Date)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Issue Date"
            Message = "Issue can only be added after " & FirstIssueDate.ToShortDateString & _
            " as order exists for the previous volume."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsWithIssueuptoFirstIssueOfVolume).FullName)
        End Function
        ''' <summary>
        ''' The optional argument is named lastIssueDate but becomes FirstIssueDate in the message,
        ''' and an omitted value shows as the default DateTime. False removes the issue by GetKey
        ''' after a Contains check.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, _
            ByVal BusinessObject As Core.BusinessObject, Optional ByVal lastIssueDate As DateTime = Nothing)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New OrderExistsWithIssueuptoFirstIssueOfVolume(BusinessObject, lastIssueDate))
            Else
                Dim strIssueKey As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(strIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace

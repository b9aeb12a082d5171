' Builds an error-severity validation issue for a subscription issue whose volume or issue
' definition is invalid, wording the message by how the product is sequenced. Assert adds the
' issue to a business object or clears it from the object using its Guid-based key.
Imports CALNENIX.API.SubscriptionInfo
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidIssueDefinationIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Dim objSubIssue As ISubscriptionIssue = Nothing
            Dim strMessage As String = String.Empty
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Issue Defination"

            ' The message is filled only when the object is an ISubscriptionIssue whose product
            ' has a subscription product; in every other case Message stays an empty string.
            If TypeOf (BusinessObject) Is ISubscriptionIssue Then
                objSubIssue = BusinessObject
                If Not objSubIssue.Product Is Nothing AndAlso Not objSubIssue.Product.SubscriptionProduct Is Nothing Then
                    ' Volume-based is tested first, so a product flagged both ways gets the volume
                    ' wording; a product flagged neither way gets an empty message.
                    If objSubIssue.Product.SubscriptionProduct.IsVolumeBased Then
                        strMessage = String.Format("Invalid Volume for Volume: {0}, Issue  : {1}, IssueDate: {2}", objSubIssue.Volume, objSubIssue.IssueSeq, objSubIssue.IssueDate)
                    ElseIf objSubIssue.Product.SubscriptionProduct.IsIssueBased Then
                        strMessage = String.Format("Invalid Issue for Issue: {0}, Suuplement : {1}, IssueDate: {2}", objSubIssue.IssueSeq, objSubIssue.SupplementSeq, objSubIssue.IssueDate)
                    End If
                End If
            End If
            Message = strMessage
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidIssueDefinationIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue. False removes the issue stored under GetKey, and checks Contains
        ''' first so nothing happens when none is recorded.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InvalidIssueDefinationIssue(BusinessObject))
            Else
                Dim strIssueKey As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(strIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace

' Error reporting that a subscription transfer to an alternate edition failed, with the failure
' text supplied by the caller; Assert raises it on a true expression and removes it otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo


    <Serializable()> Public Class TransferSubscriptionToAlternateEditionFailedIssue : Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Transfer Subscription To Alternate Edition Failed "
            ' The message is the caller's text, while the caption stays fixed.
            Message = strMessage

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TransferSubscriptionToAlternateEditionFailedIssue).FullName)
        End Function

        ''' <summary>
        ''' Omitting strMessage yields an issue whose message is the empty default.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, Optional ByVal strMessage As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TransferSubscriptionToAlternateEditionFailedIssue(BusinessObject, strMessage))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Remove runs only when Contains reports the key.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class
End Namespace

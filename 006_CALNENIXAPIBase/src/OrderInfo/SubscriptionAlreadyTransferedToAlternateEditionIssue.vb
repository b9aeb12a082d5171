' Error that stops a subscription edition from being transferred again once it has already gone to
' an alternate edition; Assert raises it on a true expression and clears it otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo


    <Serializable()> Public Class SubscriptionAlreadyTransferedToAlternateEditionIssue : Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ' ResponseRequired is False, so the issue reports the block without requiring an
            ' answer.
            ResponseRequired = False
            Caption = "Subscription Already Transfered To Alternate Edition Issue "
            Message = "Transferring of this edition has already been done. This can not be transfered to an alternate edtion."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SubscriptionAlreadyTransferedToAlternateEditionIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SubscriptionAlreadyTransferedToAlternateEditionIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Remove happens only after Contains finds the key.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class
End Namespace

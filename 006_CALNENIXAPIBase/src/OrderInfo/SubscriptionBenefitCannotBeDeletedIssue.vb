' Error preventing deletion of a subscription benefit that was already transferred to an alternate
' edition; the message tells the user to remove the transferred-to edition first. Assert raises or
' clears it by key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo


    <Serializable()> Public Class SubscriptionBenefitCannotBeDeletedIssue : Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Subscription Benefit can not be deleted issue "
            Message = "The subscription benefit you are trying to delete has already been transfered to an alternate edition. Remove the transfered to edition, before removing  this subscription benefit."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Uses the same key pattern as the other issues: Guid, full type name, trailing colon.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SubscriptionBenefitCannotBeDeletedIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SubscriptionBenefitCannotBeDeletedIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Removal is guarded, so nothing happens when the key is absent.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class
End Namespace

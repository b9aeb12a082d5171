' Handles a collection of order subscriptions: before the base validation runs, it drops
' subscriptions marked for delete and then requires an email address on new or modified
' digital-edition subscriptions.
Imports CALNENIX.API.Core

Namespace OrderInfo
    ''' <summary>
    ''' Class that represents the business information and collection of subscriptions.
    ''' </summary>
    <Serializable()> _
    Public Class OrderMembershipSubscriptions
        Inherits Generated.OrderInfo.OrderMembershipSubscriptions

#Region " Constructors "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region
        ''' <summary>
        ''' Removes the subscriptions that are marked for delete from the collection.
        ''' </summary>
        Public Overrides Function DeleteTransferedUnfulfilledSubscription() As Boolean
            ' Walking from the end keeps the indexes of unvisited items stable as RemoveAt shifts
            ' later items down; the list-changed event is raised once after all removals, and the
            ' result is always False.
            For Idx As Integer = Me.Count - 1 To 0 Step -1
                If Me.Item(Idx).IsMarkedForDelete Then
                    Me.RemoveAt(Idx)
                End If
            Next
            Me.RaiseListChanged()
            Return False
        End Function
        Protected Overrides Function Validate() As Boolean
            ' Removing marked subscriptions first keeps them out of both the email check and the
            ' base validation.
            DeleteTransferedUnfulfilledSubscription()
            ValidateEmailAddressForDigitalSubscription()
            Return MyBase.Validate
        End Function
        Private Sub ValidateEmailAddressForDigitalSubscription()
            For Each oSubscription As CALNENIX.API.OrderInfo.IOrderMembershipSubscription In Me
                ' The issue is cleared on each subscription before it is rechecked; after the
                ' first failing subscription the method returns, so later ones are neither cleared
                ' nor checked in this pass.
                EmailAdressNotAvailableforDigitalSubscriberIssue.Assert(False, CType(oSubscription, BusinessObject))
                If oSubscription.Product.SubscriptionProduct.DigitalEditionFlag AndAlso (oSubscription.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Or oSubscription.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified) AndAlso oSubscription.DigitalSubscriptionEmailAddress.Length = 0 Then
                    EmailAdressNotAvailableforDigitalSubscriberIssue.Assert(True, CType(oSubscription, BusinessObject))
                    Return
                End If
            Next
        End Sub

    End Class
End Namespace

' Customizes a serializable list of order credit-card detail views in two ways: how rows are
' removed, and what happens after the list is reset. Removing a row is refused with an issue when
' its card was used in an order. Otherwise the matching saved card is also taken out of the
' customer's card collection, and this list's delete commands are withdrawn from the parent's
' container collection. When the list raises a Reset change, rows that have no linked card have
' their profile ids gathered. The customer's OrderDetailCCInfoList is then refilled with an IN
' filter on those ids, and every row gets SetReadOnlyAndRequired.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Interfaces

Namespace CustomerInfo

    <System.Serializable()> _
    Public Class CustomerOrderCreditCardDetailViewList
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOrderCreditCardDetailViewList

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

        ''' <summary>
        ''' An index at or past Count does nothing and raises no exception. A row used in an order
        ''' stays in the list and only the issue is asserted.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)

            If Me.Count > index Then

                If Me.Item(index).UsedInOrder Then
                    Call SavedCreditCardCannotBeDeletedIssue.Assert(Me.Item(index))
                    Exit Sub
                End If

                ' SavedCreditCardRemoved is set, and the card removed, only when the row has both
                ' a customer and a linked card.
                If Me.Item(index).Customer IsNot Nothing AndAlso
                        Me.Item(index).CustomerCreditCard IsNot Nothing Then
                    Me.Item(index).Customer.SavedCreditCardRemoved = True
                    Call Me.RemoveCustomerCreditCard(Me.Item(index).Customer, Me.Item(index).CustomerCreditCard.CustomerCreditCardId, Me.Item(index).CCReference)
                End If

                MyBase.RemoveItem(index)

                ' These delete commands are taken out of the parent container's own delete list
                ' and then cleared from this list, so the container no longer carries them.
                If Me.ParentObject IsNot Nothing AndAlso Me.GetDeleteCommands IsNot Nothing Then ' Remove the item from the list only.
                    ' CType throws if the parent's Container is not a BusinessObjectCollection.
                    Dim CustomerOrderDetailCCInfoView As CALNENIX.API.Core.BusinessObjectCollection = CType(Me.ParentObject.Container, CALNENIX.API.Core.BusinessObjectCollection)
                    Dim DeleteCommand As CALNENIX.Interfaces.IRequest
                    For Each DeleteCommand In Me.GetDeleteCommands()
                        CustomerOrderDetailCCInfoView.GetDeleteCommands().Remove(DeleteCommand)
                    Next
                    Me.RemovePendingCommands()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Walks the collection backward so RemoveAt does not shift indices still to be visited.
        ''' With a positive id, the first match from the end is removed and the loop stops. With an
        ''' id of zero or less, every card whose decrypted reference equals cCReference is removed,
        ''' so two matching cards are both dropped.
        ''' </summary>
        Private Sub RemoveCustomerCreditCard(ByVal customer As ICustomer, ByVal customerCreditCardId As Long, ByVal cCReference As String)
            If customer IsNot Nothing Then
                For I As Integer = customer.CreditCards.Count - 1 To 0 Step -1
                    If customerCreditCardId > 0 Then
                        If customer.CreditCards.Item(I).CustomerCreditCardId <> customerCreditCardId Then Continue For
                        customer.CreditCards.RemoveAt(I)
                        Exit For
                    Else
                        If customer.CreditCards(I).CCReferenceDecrypted = cCReference Then customer.CreditCards.RemoveAt(I)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Handles every ListChanged event but acts only on Reset. The customer comes from the
        ''' first row; if that row has no customer, the handler exits before any refill and before
        ''' SetReadOnlyAndRequired. An empty list skips the refill.
        ''' </summary>
        Private Sub FillCompleted(sender As Object, e As ListChangedEventArgs) Handles MyBase.ListChanged
            If e.ListChangedType = ListChangedType.Reset Then
                Dim objectList As String = String.Empty
                Dim customer As ICustomer = Nothing
                For Each Item As ICustomerOrderCreditCardDetailView In Me.Items
                    If customer Is Nothing Then
                        If Item.Customer Is Nothing Then Exit Sub
                        customer = Item.Customer
                    End If
                    If Item.CustomerCreditCard Is Nothing Then
                        If Not String.IsNullOrEmpty(objectList) Then
                            objectList &= ", "
                        End If
                        ' For example, card-less rows with profile ids 12 and 15 give "12, 15",
                        ' and the added filter reads CUS_CREDIT_CARD_PROFILE_ID in (12, 15).
                        objectList &= Item.CustomerCreditCardProfileId.ToString
                    End If
                Next

                If Not String.IsNullOrEmpty(objectList) Then
                    Try
                        customer.OrderDetailCCInfoList.IsFilled = True
                        ' With exactly one existing filter, that filter is removed before the IN
                        ' filter is added. Otherwise the existing filters are kept, and each
                        ' relationship pair has IsJoinKey cleared instead.
                        If customer.OrderDetailCCInfoList.Filter.Count = 1 Then
                            customer.OrderDetailCCInfoList.Filter.Remove(customer.OrderDetailCCInfoList.Filter(0))
                        Else
                            For Each relationshipPair As IRelationshipPair In customer.OrderDetailCCInfoList.Relationship
                                relationshipPair.IsJoinKey = False
                            Next
                        End If
                        customer.OrderDetailCCInfoList.Filter.Add(New FilterItem((String.Format("CUS_CREDIT_CARD_PROFILE_ID in ({0})", objectList))))
                        ' IsFilled is True while the filter and relationships are being changed,
                        ' and goes back to False just before Fill is called.
                        customer.OrderDetailCCInfoList.IsFilled = False
                        customer.OrderDetailCCInfoList.Fill()
                    Finally
                        ' Restores IsJoinKey to True on every pair even if Fill throws, including
                        ' in the single-filter branch where the pairs were never cleared.
                        For Each relationshipPair As IRelationshipPair In customer.OrderDetailCCInfoList.Relationship
                            relationshipPair.IsJoinKey = True
                        Next
                    End Try
                End If

                ' Runs for every row after a Reset, whether or not a refill was needed.
                For Each Item As ICustomerOrderCreditCardDetailView In Me.Items
                    Item.SetReadOnlyAndRequired()
                Next
            End If
        End Sub

    End Class

End Namespace

' Declares the typed collection contract for subscription issue fulfillment objects. It narrows
' the base collection's indexing, add, create and remove calls to ISubscriptionIssueFulfillment,
' and its Fill takes a single Long key.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssueFulfillments classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssueFulfillments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so coll(i) returns ISubscriptionIssueFulfillment
    ''' directly with no cast from the base element type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment
    Overloads Sub Fill(ByVal SubIssueFulfillmentId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)
  End Interface
End Namespace

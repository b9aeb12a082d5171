' Declares the typed collection of subscription product settings, narrowing indexing, add, create
' and remove to ISubscriptionProduct.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionProducts classes implement.
  ''' </summary>
  Public Interface ISubscriptionProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    ''' <summary>
    ''' Fill takes a Long ProductId, the same type as ISubscriptionProduct.ProductId. The missing
    ''' ByVal still means by value in VB.NET.
    ''' </summary>
    Overloads Sub Fill(ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
  End Interface
End Namespace

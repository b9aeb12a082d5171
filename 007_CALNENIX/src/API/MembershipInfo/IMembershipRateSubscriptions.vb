' Declares the typed collection of membership rate subscriptions. It has an indexer, a factory
' that builds a subscription from product and rate codes, and a method that returns the current
' subset as the same collection type.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipRateSubscriptions classes implement.
  ''' </summary>
  Public Interface IMembershipRateSubscriptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipRateSubscription
    ''' <summary>
    ''' All rate and product codes are passed as Strings, and only the membership product is passed
    ''' by numeric id. IncludeAssociates is optional and defaults to False.
    ''' </summary>
    Function CreateMembershipSubscription(ByVal MemberProductID As Long, ByVal MemberRateStucture As String, ByVal MemberRateCode As String, ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional IncludeAssociates As Boolean = False) As CALNENIX.API.MembershipInfo.IMembershipRateSubscription
    ''' <summary>
    ''' Returns an IMembershipRateSubscriptions rather than a list or array, so the result has the
    ''' same members as this collection.
    ''' </summary>
    Function GetCurrentMembershipRateSubscriptions() As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions
  End Interface
End Namespace

' Declares the typed collection for postal zone detail records. Unlike its sibling collections, it
' declares no typed Item indexer or Fill, so indexing goes through the base
' IBusinessObjectCollection and needs a cast.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionPostalZoneDetails classes implement.
  ''' </summary>
  Public Interface ISubscriptionPostalZoneDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail
    Overloads Sub Remove(Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail)
  End Interface
End Namespace

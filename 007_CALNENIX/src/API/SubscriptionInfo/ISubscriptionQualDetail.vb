Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualDetail classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Sub SetSubscriptionQualDetailTypeCode()
  End Interface
End Namespace

Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditStats classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditStats
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

' Typed collection contract for audit view rows, shadowing Item and narrowing AddNew, CreateNew
' and Remove to ISubscriptionAuditView.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditViewList classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base indexer so callers get ISubscriptionAuditView items.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditView
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditView
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditView)
  End Interface
End Namespace

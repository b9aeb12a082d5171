' Typed collection contract for audit history rows, with Item shadowed and Add, AddNew, CreateNew
' and Remove narrowed to ISubscriptionAuditHistory.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditHistories classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base indexer so that this interface returns ISubscriptionAuditHistory.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistory
    Overloads Function Add(Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistory
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistory
    Overloads Sub Remove(Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistory)
  End Interface
End Namespace

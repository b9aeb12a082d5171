' Typed collection contract for audit statistics entries. Item is shadowed and Add, AddNew,
' CreateNew and Remove are narrowed to ISubscriptionAuditStats, whose own interface declares only
' what it inherits.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditStatsList classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditStatsList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats)
  End Interface
End Namespace

' Typed collection contract for new-or-renewal audit entries, narrowing Item, Add, AddNew,
' CreateNew and Remove to ISubscriptionAuditNewRenewal.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditNewRenewals classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditNewRenewals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal)
    ''' <summary>
    ''' Takes SubAuditNewRenewalId, the same value each element exposes as its first property and
    ''' each detail row also carries.
    ''' </summary>
    Overloads Sub Fill(ByVal SubAuditNewRenewalId As Long)
  End Interface
End Namespace

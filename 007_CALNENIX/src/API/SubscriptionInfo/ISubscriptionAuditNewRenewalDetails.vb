' Typed collection contract for new-or-renewal detail lines, with a shadowed Item and with Add,
' AddNew, CreateNew and Remove narrowed to ISubscriptionAuditNewRenewalDetail.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditNewRenewalDetails classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditNewRenewalDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail
    ''' <summary>
    ''' Takes SubAuditNewRenewalDetailId, the detail's own id, not the parent SubAuditNewRenewalId
    ''' that ISubscriptionAuditNewRenewals.Fill takes.
    ''' </summary>
    Overloads Sub Fill(ByVal SubAuditNewRenewalDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail)
  End Interface
End Namespace

' Typed collection contract for audit statistics detail lines, narrowing Add, AddNew, CreateNew
' and Remove to ISubscriptionAuditStatsDetail.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditStatsDetails classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditStatsDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Takes SubAuditStatsDetailId, the detail's own id, rather than the parent SubAuditStatsId.
    ''' </summary>
    Overloads Sub Fill(ByVal SubAuditStatsDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)
  End Interface
End Namespace

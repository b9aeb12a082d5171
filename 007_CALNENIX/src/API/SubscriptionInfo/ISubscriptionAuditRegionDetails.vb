' Typed collection contract for region detail lines. It shadows Item and adds a Fill that takes
' agency, region, country and state as Strings, matching four properties of each detail.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditRegionDetails classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditRegionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionDetail
    Overloads Sub Fill(ByVal AuditAgencyCode As String, ByVal AuditRegionCode As String, ByVal CountryCode As String, ByVal StateCode As String)
  End Interface
End Namespace

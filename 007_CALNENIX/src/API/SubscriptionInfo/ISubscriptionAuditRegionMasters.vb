' Typed collection contract for audit region masters, narrowing the collection members to
' ISubscriptionAuditRegionMaster and adding a Fill by agency and region code and a factory.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditRegionMasters classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditRegionMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster
    Overloads Sub Fill(ByVal AuditAgencyCode As String, ByVal AuditRegionCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster)
    ''' <summary>
    ''' Takes all four values as Strings, including the agency code that the element exposes as an
    ''' ICode.
    ''' </summary>
    Function CreateAuditRegionMaster(AgencyCode As String, RegionCode As String, Description As String, RegionBreakCode As String) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster
  End Interface
End Namespace

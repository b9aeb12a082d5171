' Contract for one mail detail row. It links a key code, market and list codes, a prospect id and
' a master/sub customer to a contact method, with a contacted flag, read-only audit fields and a
' read-only collection of broadcast communication details.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailDetail classes implement.
  ''' </summary>
  Public Interface IMarketingMailDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingMailDetailId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property KeyCode() As String
    Property MarketCode() As CALNENIX.API.Core.ICode
    Property MarketCodeString() As String
    ''' <summary>
    ''' ListCode here is an ICode with a String twin, whereas IMarketingMailMaster.ListCode is a
    ''' plain String.
    ''' </summary>
    Property ListCode() As CALNENIX.API.Core.ICode
    Property ListCodeString() As String
    Property ProspectId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ContactMethodCode() As CALNENIX.API.Core.ICode
    Property ContactMethodCodeString() As String
    Property ContactedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Read-only, so callers work on the returned collection rather than replacing it.
    ''' </summary>
    ReadOnly Property ApplicationBroadcastCommunicationDetails() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails
  End Interface
End Namespace

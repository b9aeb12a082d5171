' Defines the contract for one broadcast communication business object. It pairs writable
' organization, source and record-count fields with read-only audit values and two read-only child
' collections that callers reach through this object.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBroadcastCommunication classes implement.
  ''' </summary>
  Public Interface IApplicationBroadcastCommunication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationBroadcastCommunicationId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SourceApplication() As String
    Property TotalRecords() As Int64
    ''' <summary>
    ''' Audit and concurrency values have getters only, so code that holds this interface cannot set
    ''' them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property Comment() As String
    ReadOnly Property Details() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails
    ReadOnly Property MarketingMailBroadcasts() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts
  End Interface
End Namespace

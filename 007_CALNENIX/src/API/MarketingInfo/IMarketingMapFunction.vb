' Contract for a map function identified by a String id. It has a description, an active flag, and
' coded type, subsystem and type fields, each paired with a String form. Read-only members give
' its audit values and its collections of details and list map details.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMapFunction classes implement.
  ''' </summary>
  Public Interface IMarketingMapFunction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingMapFunctionId() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property MapFunctionTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' Both collections are read-only, so callers change their contents rather than replace them.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property Type() As CALNENIX.API.Core.ICode
    ReadOnly Property ListMapDetails() As CALNENIX.API.MarketingInfo.IMarketingListMapDetails
    Property MapFunctionTypeCodeString() As String
    Property SubsystemString() As String
    Property TypeString() As String
  End Interface
End Namespace

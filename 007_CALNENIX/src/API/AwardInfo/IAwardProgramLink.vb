' Contract for one link shown for an award, with a URL type code, display label, description and
' path, web-enabled and active flags, and sort order.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramLink classes implement.
  ''' </summary>
  Public Interface IAwardProgramLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardProgramLinkId() As Long
    Property AwardId() As Long
    Property UrlType() As CALNENIX.API.Core.ICode
    Property DisplayLabel() As String
    Property Description() As String
    Property UrlPath() As String
    Property WebEnabledFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property SortOrder() As Integer
    ''' <summary>
    ''' As in IAwardProgramFile, the audit fields and concurrency id are settable here rather than
    ''' read-only.
    ''' </summary>
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes one prospect activity, keyed by ProspectActivityId and tied to a prospect by the
' String ProspectId, the same type IMarketingProspects.Fill takes; the audit fields are read-only.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingProspectActivity classes implement.
  ''' </summary>
  Public Interface IMarketingProspectActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProspectActivityId() As Long
    Property ProspectId() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Date is a value type, so ActivityDate and FollowupDate cannot hold Nothing; assigning
    ''' Nothing stores Date.MinValue.
    ''' </summary>
    Property ActivityDate() As Date
    Property ActivityCode() As CALNENIX.API.Core.ICode
    Property ActivitySubCode() As CALNENIX.API.Core.ICode
    Property ActivityText() As String
    Property Topic() As String
    Property SubTopic() As CALNENIX.API.Core.ICode
    Property FollowupDate() As Date
    Property KeyCode() As String
    Property ListCode() As CALNENIX.API.Core.ICode
    Property ResolvedFlag() As Boolean
    Property AttachedFile() As String
    Property Priority() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' String forms of ListCode and SubTopic. Both forms are settable, and the interface does not
    ''' say which one wins if they disagree.
    ''' </summary>
    Property ListCodeString() As String
    Property SubTopicString() As String
  End Interface
End Namespace

' One history record for a consent opt-in/opt-out entry. It keeps the before and after data as
' strings, links back to its master consent record, and carries read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprConsentOptInOptOutHistory classes implement.
  ''' </summary>
  Public Interface IApplicationGdprConsentOptInOptOutHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The record's own Integer id is read-only here, so callers cannot assign it.
    ''' </summary>
    ReadOnly Property ApplicationGdprConsentOptInOptOutHistoryId() As Integer
    ''' <summary>
    ''' This id is an Integer, matching the ApplicationGdprMasterConsentOptInOptOutId on
    ''' IApplicationGdprMasterConsentOptInOptOut.
    ''' </summary>
    Property ApplicationGdprMasterConsentOptInOptOutId() As Integer
    Property PreviousData() As String
    Property UpdatedData() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a String here, not the Long used by several other contracts in this
    ''' namespace.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace

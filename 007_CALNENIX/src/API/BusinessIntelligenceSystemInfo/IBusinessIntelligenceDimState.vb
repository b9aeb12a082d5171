' Describes one state dimension row: a read-only String key, settable country and state codes and
' names, and read-only audit and concurrency fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimState classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimState
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property StateKey() As String
    Property CountryCode() As String
    Property StateCode() As String
    Property Country() As String
    Property State() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes one category dimension row: a read-only Long key, settable category, name and type
' strings, and read-only audit and concurrency fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimCategory classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimCategory
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CategoryKey() As Long
    Property Category() As String
    Property CategoryName() As String
    Property CategoryType() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

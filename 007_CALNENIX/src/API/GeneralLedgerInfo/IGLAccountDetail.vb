' Defines one value of a general ledger account segment: its segment number, value, description
' and active flag, read-only audit fields, and a read-only link to its IGLAccountStructure.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountDetail classes implement.
  ''' </summary>
  Public Interface IGLAccountDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    ''' <summary>
    ''' SegmentNumber is Int64, the same type as IGLAccountStructure.SegmentNumber, whose Details
    ''' property returns a collection of these records.
    ''' </summary>
    Property SegmentNumber() As Int64
    Property SegmentValue() As String
    Property SegmentValueDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property GLAccountStructure() As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure
  End Interface
End Namespace

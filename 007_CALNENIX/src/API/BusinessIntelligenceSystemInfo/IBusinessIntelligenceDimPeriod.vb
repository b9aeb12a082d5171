' Describes one period dimension row: a read-only Long key, year, quarter, month and day held as
' Decimal values, short and full month names, a quarter name, and read-only audit fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimPeriod classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimPeriod
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property PeriodKey() As Long
    Property Year() As Decimal
    Property Quarter() As Decimal
    Property Month() As Decimal
    Property Day() As Decimal
    Property MonthShortName() As String
    Property MonthFullName() As String
    Property QuarterName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

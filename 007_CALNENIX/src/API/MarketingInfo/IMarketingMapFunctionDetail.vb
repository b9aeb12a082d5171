' Contract for one map function detail: a Long id, the parent function's String id, source data
' with low and high Decimal values, a settable mapped value, and a read-only code list of mapped
' values.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMapFunctionDetail classes implement.
  ''' </summary>
  Public Interface IMarketingMapFunctionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingMapFunctionDetailId() As Long
    Property MarketingMapFunctionId() As String
    Property SourceData() As String
    Property SourceLowValue() As Decimal
    Property SourceHighValue() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' A read-only ICodeList, declared beside the settable MappedValue string.
    ''' </summary>
    ReadOnly Property MappedValueList() As CALNENIX.API.Core.ICodeList
    Property MappedValue() As String
  End Interface
End Namespace

' Contract for one field rule of a marketing list map, keyed by list source code and list
' category. It locates source data by SourceFieldOrder or by fixed start and end positions, and
' can carry a FixedValue. It names a target column, a target API property and a map function as
' ICode values, with the property's data type as a plain string.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMapDetail classes implement.
  ''' </summary>
  Public Interface IMarketingListMapDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ListSourceCode() As CALNENIX.API.Core.ICode
    Property SourceFieldOrder() As Integer
    Property FixedStartPosition() As Integer
    Property FixedEndPosition() As Integer
    Property FixedValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ListCategory() As String
    Property TargetColumn() As CALNENIX.API.Core.ICode
    Property MarketingMapFunctionId() As CALNENIX.API.Core.ICode
    Property TargetAPIPropertyName() As CALNENIX.API.Core.ICode
    Property APIPropertyDatatype() As String
  End Interface
End Namespace

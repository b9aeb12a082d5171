Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingEmailColumn classes implement.
  ''' </summary>
  Public Interface IMarketingEmailColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ColumnKey() As String
    Property TableName() As String
    Property ColumnName() As String
    Property TestData() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
  End Interface
End Namespace

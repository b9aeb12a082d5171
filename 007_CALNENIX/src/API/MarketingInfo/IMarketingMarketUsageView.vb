' Read-only view of one market usage row: a list source code, a process date, per-channel
' processed counts, list cost, market and list codes, list category and organization keys.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketUsageView classes implement.
  ''' </summary>
  Public Interface IMarketingMarketUsageView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ListSourceCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProcessDate() As DateTime
    ''' <summary>
    ''' These counts are Int64, the same width as the Long counts on IMarketingMailMaster.
    ''' </summary>
    ReadOnly Property EmailProcessed() As Int64
    ReadOnly Property FaxProcessed() As Int64
    ReadOnly Property PhoneProcessed() As Int64
    ReadOnly Property MergeProcessed() As Int64
    ReadOnly Property LabelProcessed() As Int64
    ReadOnly Property RecordsProcessed() As Int64
    ''' <summary>
    ''' Decimal here, while CalculateResults on IMarketingMarketMaster takes ListCost as Double.
    ''' </summary>
    ReadOnly Property ListCost() As Decimal
    ReadOnly Property MarketCode() As String
    ReadOnly Property ListCode() As String
    ReadOnly Property ListCategory() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitID() As String
  End Interface
End Namespace

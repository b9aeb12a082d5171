' Contract for one market detail row. It ties a market code to a parent product and product code
' under an organization and unit, with a coded subsystem, read-only audit fields, and read-only
' product info and description.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketDetail classes implement.
  ''' </summary>
  Public Interface IMarketingMarketDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingMarketDetailId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property MarketCode() As String
    ''' <summary>
    ''' ProductInfo returns an IProduct and, like ProductDescription, has no setter here.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property Subsystem() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductDescription() As String
    Property SubsystemString() As String
  End Interface
End Namespace

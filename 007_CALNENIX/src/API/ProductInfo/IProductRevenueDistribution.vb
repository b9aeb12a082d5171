' Declares one revenue-distribution row for a product. It holds a revenue account and a deferred
' account, a distribution method, a percentage, a priority and a minimum amount, between an
' effective begin date and an end date, and can be tied to a linked product. Both accounts can be
' read as general-ledger account collections and as descriptions.
' UpdateMatchingDistributionRecords takes a column name with its old and new values and returns a
' Boolean.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRevenueDistribution classes implement.
  ''' </summary>
  Public Interface IProductRevenueDistribution
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductId and LinkedProductId are Int64, which is the same type as the Long used by the
    ''' master interface.
    ''' </summary>
    Property ProductId() As Int64
    Property EffectiveBeginDate() As Date
    Property RevenueAccount() As String
    Property LinkedProductId() As Int64
    Property EffectiveEndDate() As Date
    Property DistributionMethodCode() As CALNENIX.API.Core.ICode
    Property DeferredAccount() As String
    Property DistributionPct() As Decimal
    Property Priority() As Integer
    Property MinimumAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrdersForAccount() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property IsAccountPairAlreadyExist() As Boolean
    ''' <summary>
    ''' PreventRecursion is settable, unlike the read-only lookup and check properties around it.
    ''' </summary>
    Property PreventRecursion() As Boolean
    ReadOnly Property DeferredAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    ReadOnly Property RevenueAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    ReadOnly Property DeferredAccountDescription() As String
    ReadOnly Property RevenueAccountDescription() As String
    ReadOnly Property LinkedProduct() As CALNENIX.API.ProductInfo.IProduct
    Function UpdateMatchingDistributionRecords(ChangedColumn As String, OldValue As Object, NewValue As Object) As Boolean
    Property DistributionMethodCodeString As String
  End Interface
End Namespace

' Describes one penalty row for a product, valid from EffectiveBeginDate to EffectiveEndDate, with
' a Decimal PenaltyPercentage, read-only audit fields and the product object.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionSpaceReductionFee classes implement.
  ''' </summary>
  Public Interface IExhibitionSpaceReductionFee
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Int64
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property PenaltyPercentage() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace

' One points row for a customer and product: Int64 show, space and special points, violations and
' a total, a Decimal ValueFactor, square units and comments, plus read-only audit fields, the
' product object and a short exhibition name.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomerPoint classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomerPoint
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ProductId() As Int64
    Property ShowPoints() As Int64
    Property SpacePoints() As Int64
    Property SpecialPoints() As Int64
    Property Violations() As Int64
    ''' <summary>
    ''' TotalPoints has its own setter, so the contract does not force it to equal the sum of the
    ''' other counts.
    ''' </summary>
    Property TotalPoints() As Int64
    Property ValueFactor() As Decimal
    Property SquareUnits() As Int64
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ExhibitionShortName() As String
  End Interface
End Namespace

' One review of a product: a star rating with title and comments, the reviewing customer, an order
' number and line, and a settable inappropriate flag with its date and the flagging customer.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRating classes implement.
  ''' </summary>
  Public Interface IProductStarRating
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductStarRatingId() As Long
    Property ProductId() As Long
    Property ReviewerMasterCustomerId() As String
    Property ReviewerSubCustomerId() As Integer
    ''' <summary>
    ''' StarRating is Decimal here, while IProductStarRatingAppropriateView exposes it as Integer.
    ''' </summary>
    Property StarRating() As Decimal
    Property Comments() As String
    Property ReviewDate() As Date
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    ''' <summary>
    ''' The inappropriate flag has a matching date and the flagging customer's master and sub IDs,
    ''' and all of them are settable.
    ''' </summary>
    Property InappropriateFlag() As Boolean
    Property InappropriateFlagDate() As Date
    Property FlaggedByMasterCustomerId() As String
    Property FlaggedBySubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ReviewerLastFirstName() As String
    ReadOnly Property FlaggedByLastFirstName() As String
    ''' <summary>
    ''' Read-only, like the reviewer and flagger name strings above it, so callers cannot assign it.
    ''' </summary>
    ReadOnly Property HasAssociatedOrderFlag() As Boolean
    Property RatingTitle() As String
  End Interface
End Namespace

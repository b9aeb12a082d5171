' Contract for one badge attached to a shopping cart item. It holds its own id, the owning item's
' id, a badge type code, and name, company, location and job details for one person, plus
' read-only audit fields.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemBadge classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemBadge
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebShoppingCartItemBadgeId() As Long
    Property WebShoppingCartItemId() As Long
    Property BadgeTypeCode() As CALNENIX.API.Core.ICode
    Property FullName() As String
    Property FirstName() As String
    Property CompanyName() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' AddedOn and ChangedOn use DateTime, which in Visual Basic is the same type as the Date used
    ''' elsewhere in this namespace.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As String
    Property LastName() As String
    Property NickName() As String
    Property JobTitle() As String
    Property CountryCode() As String
    Property RateCodeDescription() As String
  End Interface
End Namespace

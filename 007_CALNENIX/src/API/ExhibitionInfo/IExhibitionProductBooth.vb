' One booth of an exhibition product. Its settable members cover location, booth number and
' product, type, size, the assigned exhibitor and order line, free badges, pricing, signage and
' directory text. Read-only members link to the order detail, exhibitor and customer objects,
' booth requests, product and location objects, and competitor and friend booths and
' relationships. Codes come both as an ICode and as a String.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProductBooth classes implement.
  ''' </summary>
  Public Interface IExhibitionProductBooth
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property Location() As CALNENIX.API.Core.ICode
    Property LocationString() As String
    Property BoothNumber() As String
    Property BoothProductId() As Long
    Property BoothTypeCode() As CALNENIX.API.Core.ICode
    Property BoothTypeCodeString() As String
    Property Length() As Decimal
    Property Width() As Decimal
    ''' <summary>
    ''' AdjustmentSquareUnits and SquareUnits are settable Decimals beside Length and Width, so the
    ''' contract does not bind the area to length times width.
    ''' </summary>
    Property AdjustmentSquareUnits() As Decimal
    Property SquareUnits() As Decimal
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' OrderNumber and OrderLineNumber name the booth's order line. Orders returns a single
    ''' IOrderDetail, not a collection.
    ''' </summary>
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property FreeBadges() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property BoothPricingCode() As CALNENIX.API.Core.ICode
    Property BoothPricingCodeString() As String
    Property BoothRateLinkFlag() As Boolean
    Property Signage() As String
    ''' <summary>
    ''' ExhibitionProductBoothId is a settable Long, the same kind of id that the booth collection's
    ''' Fill takes.
    ''' </summary>
    Property ExhibitionProductBoothId() As Long
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property ExhibitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' BoothStartNumber and BoothEndNumber are read-only Integers, while BoothNumber is a settable
    ''' String.
    ''' </summary>
    ReadOnly Property BoothStartNumber() As Integer
    ReadOnly Property BoothEndNumber() As Integer
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property BoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    ReadOnly Property BoothProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property LocationInfo() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation
    ''' <summary>
    ''' Competitors and friends each appear twice: once as booth collections and once as customer
    ''' relationship collections.
    ''' </summary>
    ReadOnly Property ExhibitorCompetitors() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ReadOnly Property ExhibitorFriends() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ReadOnly Property ExhibitorName() As String
    ReadOnly Property ExhibitorCompetitorRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    ReadOnly Property ExhibitorFriendRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    Property SortAs() As String
    Property DirectoryName() As String
    Property DirectoryDescription() As String
  End Interface
End Namespace

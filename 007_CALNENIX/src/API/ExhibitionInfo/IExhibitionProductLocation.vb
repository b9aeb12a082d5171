' One facility location of an exhibition product, keyed by product id and facility customer. It
' carries read-only audit fields, booth requests, booths, the product and facility objects, a
' booth-history flag and the facility name, and it declares ReplicateBooth and SetPrimaryLocation
' alongside these.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProductLocation classes implement.
  ''' </summary>
  Public Interface IExhibitionProductLocation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Int64
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property BoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    ReadOnly Property Booths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' IsBoothHistoryExisting has no setter, so callers can only read it.
    ''' </summary>
    ReadOnly Property IsBoothHistoryExisting() As Boolean
    Property Location() As String
    ReadOnly Property FacilityName() As String
    ''' <summary>
    ''' These parameters have no ByVal, which in Visual Basic still means pass by value, so the
    ''' signature matches the booth collection's ReplicateBooth.
    ''' </summary>
    Function ReplicateBooth(oBoothToReplicate As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth, FromBoothNumber As Integer, ToBoothNumber As Integer, Interval As Integer, Prefix As String, Suffix As String) As Boolean
    Function SetPrimaryLocation() As Boolean
  End Interface
End Namespace

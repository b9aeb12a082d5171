' Defines an exhibition product: its dates, inventory and facility settings, free-badge rules,
' points rates, and booth type and pricing codes. It also carries read-only audit fields and
' read-only links to its customer points, locations, reduction fees, booth requests, space
' credits, booths, and related product and facility objects. Each code appears twice, as an ICode
' and as a String.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProduct classes implement.
  ''' </summary>
  Public Interface IExhibitionProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property BoothTypeCode() As CALNENIX.API.Core.ICode
    Property BoothTypeCodeString() As String
    Property StartDate() As DateTime
    Property EndDate() As DateTime
    Property LastRegistrationDate() As DateTime
    Property LastRefundDate() As DateTime
    Property EnforceInventoryFlag() As Boolean
    ''' <summary>
    ''' The facility is keyed by a String master id and an Integer sub id, and FacilityCustomerInfo
    ''' exposes it as an ICustomer.
    ''' </summary>
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ''' <summary>
    ''' All free-badge settings are Integers: minimum counts for primary and share, plus two
    ''' per-unit rates beside the rule code. The contract does not say how they combine.
    ''' </summary>
    Property MinFreeBadgesPrimary() As Integer
    Property MinFreeBadgesShare() As Integer
    Property FreeBadgeRuleCode() As CALNENIX.API.Core.ICode
    Property FreeBadgeRuleCodeString() As String
    Property FreeBadgesPer() As Integer
    Property FreeBadgePerSquareUnit() As Integer
    ''' <summary>
    ''' PointsPerDollar and PointsPerSquareUnit are Decimals, while PointsPerBooth and
    ''' PointsThisProduct are Long and so hold whole points only.
    ''' </summary>
    Property PointsPerDollar() As Decimal
    Property PointsPerBooth() As Long
    Property PointsPerSquareUnit() As Decimal
    Property PointsThisProduct() As Long
    Property BoothPricingCode() As CALNENIX.API.Core.ICode
    Property BoothPricingCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerPoints() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints
    ReadOnly Property Locations() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations
    ReadOnly Property SpaceReductionFees() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFees
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property BoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    ''' <summary>
    ''' Location here is a plain String, unlike the ICode Location on booths and booth requests.
    ''' </summary>
    Property Location() As String
    ReadOnly Property SpaceCredits() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits
    ReadOnly Property FacilityCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProductBooths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
  End Interface
End Namespace

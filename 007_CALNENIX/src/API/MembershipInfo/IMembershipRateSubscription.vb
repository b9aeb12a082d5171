' Declares one subscription benefit attached to a membership rate. It pairs the membership's
' product, rate structure and rate code with a subscription product's own product, structure and
' code. It also holds an associates flag, ship-via, effective dates, edition flags and an
' allocated price. SetEndDateForPreviousRecord acts on the record before this one.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipRateSubscription classes implement.
  ''' </summary>
  Public Interface IMembershipRateSubscription
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The first group of members describes the membership side. The Sub-prefixed group below
    ''' describes the subscription product side. Each code comes as an ICode plus a String twin.
    ''' </summary>
    Property ProductId() As Long
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property SubProductId() As Long
    Property SubRateStructure() As CALNENIX.API.Core.ICode
    Property SubRateStructureString() As String
    Property SubRateCode() As CALNENIX.API.Core.ICode
    Property SubRateCodeString() As String
    ''' <summary>
    ''' Matches the IncludeAssociates argument of
    ''' IMembershipRateSubscriptions.CreateMembershipSubscription, which defaults to False.
    ''' </summary>
    Property AssociatesFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property SubscriptionProduct() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property SubscriptionParentProduct() As String
    ReadOnly Property SubscriptionProductCode() As String
    Property SubscriptionProductDescription() As String
    ''' <summary>
    ''' The effective dates can be set, but ActiveFlag has no setter.
    ''' </summary>
    Property EffectiveBeginDate() As DateTime
    Property EffectiveEndDate() As DateTime
    ReadOnly Property ActiveFlag() As Boolean
    ''' <summary>
    ''' The record id can be set, unlike the read-only audit fields and ConcurrencyId.
    ''' </summary>
    Property MembershipRateSubscriptionID() As Long
    ReadOnly Property PrintEditionFlag() As Boolean
    ReadOnly Property DigitalEditionFlag() As Boolean
    ReadOnly Property AlternateSubscriptionProductDescription() As String
    ''' <summary>
    ''' A Decimal amount of the member price that is allocated to this subscription benefit.
    ''' </summary>
    Property MemberPriceAllocatedToSubscriptionBenifit() As Decimal
    ''' <summary>
    ''' Returns a Boolean result for ending the previous record.
    ''' </summary>
    Function SetEndDateForPreviousRecord() As Boolean
  End Interface
End Namespace

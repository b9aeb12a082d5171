' Describes a premium ad position. It covers code, description, print/web/all-product enable
' flags, an active flag, a maximum page percentage, read-only audit fields and the products using
' it.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingPremiumPosition classes implement.
  ''' </summary>
  Public Interface IAdvertisingPremiumPosition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PremiumPositionCode() As String
    Property Description() As String
    ''' <summary>
    ''' The three enable flags are independent Booleans, so any combination can be set.
    ''' </summary>
    Property EnableForPrintProductFlag() As Boolean
    Property EnableForWebProductFlag() As Boolean
    Property EnableForAllProductsFlag() As Boolean
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' The maximum available page percentage is a Decimal, so fractional limits can be stored.
    ''' </summary>
    Property MaxAvailablePagePercent() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The products using this position are returned as a typed advertising-product collection.
    ''' </summary>
    ReadOnly Property Products() As CALNENIX.API.AdvertisingInfo.IAdvertisingProducts
  End Interface
End Namespace

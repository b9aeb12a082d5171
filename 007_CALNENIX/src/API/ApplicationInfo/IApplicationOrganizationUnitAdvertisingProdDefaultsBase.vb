' Contract for an advertising default record keyed only by a String ProductTypeCode, with no
' organization or unit keys. Compared with IApplicationOrganizationUnitAdvertisingProdDefault, it
' also lacks IncludeInDisplayAdPageCountFlag and DefaultEligibleForAgencyCommissionFlag, so those
' settings have no place on this type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAdvertisingProdDefaultsBase classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAdvertisingProdDefaultsBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PrintAdFlag() As Boolean
    Property WebAdFlag() As Boolean
    Property DefaultRequiresContractFlag() As Boolean
    Property DefaultFulfillsFreqFlag() As Boolean
    Property DefaultInclInPercentFeeFlag() As Boolean
    Property DefaultEligForCommissionFlag() As Boolean
    Property DefaultRenewableFlag() As Boolean
    Property DefaultInclInPgPlanFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ProductTypeCode() As String
    Property DefaultUseAdvertisingRateCardPricingFlag() As Boolean
  End Interface
End Namespace

' Contract for a per-unit advertising product-type default record: organization and unit keys, an
' ICode product type and settable Boolean default flags, plus read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAdvertisingProdDefault classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAdvertisingProdDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' ProductTypeCode is an ICode here but a String on
    ''' IApplicationOrganizationUnitAdvertisingProdDefaultsBase. Neither interface inherits the
    ''' other, so values must be copied between them member by member.
    ''' </summary>
    Property ProductTypeCode() As CALNENIX.API.Core.ICode
    Property PrintAdFlag() As Boolean
    Property WebAdFlag() As Boolean
    Property DefaultRequiresContractFlag() As Boolean
    Property DefaultFulfillsFreqFlag() As Boolean
    Property DefaultInclInPercentFeeFlag() As Boolean
    Property DefaultEligForCommissionFlag() As Boolean
    Property DefaultRenewableFlag() As Boolean
    Property DefaultInclInPgPlanFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property IncludeInDisplayAdPageCountFlag() As Boolean
    Property DefaultEligibleForAgencyCommissionFlag() As Boolean
    Property DefaultUseAdvertisingRateCardPricingFlag() As Boolean
  End Interface
End Namespace

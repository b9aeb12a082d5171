' One yearly price line of an advertising schedule. It holds the rate-card year, rate code,
' currency and rate structure (each as an ICode/String pair), organization, price, taxable amount
' and read-only audit fields.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingScheduleDetailYear classes implement.
  ''' </summary>
  Public Interface IAdvertisingScheduleDetailYear
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The schedule ID is a String, matching IAdvertisingSchedule.AdvertisingScheduleId.
    ''' </summary>
    Property AdvertisingScheduleId() As String
    Property RateCardYearCode() As CALNENIX.API.Core.ICode
    Property RateCardYearCodeString() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Price and taxable amount are separate Decimals, so the taxable portion is set independently
    ''' of the price.
    ''' </summary>
    Property Price() As Decimal
    Property TaxableAmount() As Decimal
    ''' <summary>
    ''' The audit stamps and ConcurrencyId have no setter here.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
  End Interface
End Namespace

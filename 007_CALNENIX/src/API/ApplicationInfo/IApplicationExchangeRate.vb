' Describes one exchange rate business object. It holds a Decimal rate with a start date and an
' end date, a currency given both as an ICode and as a string, a base currency code, and read-only
' audit fields. It also answers whether the rate is current.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationExchangeRate classes implement.
  ''' </summary>
  Public Interface IApplicationExchangeRate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property XrateDate() As Date
    Property Xrate() As Decimal
    Property EndDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CurrencyCode and CurrencyCodeString are both settable views of the currency, so callers may
    ''' use either form.
    ''' </summary>
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ApplicationCurrency() As CALNENIX.API.ApplicationInfo.IApplicationCurrency
    ''' <summary>
    ''' EndDateString is a read-only text form that sits next to the writable EndDate value.
    ''' </summary>
    ReadOnly Property EndDateString() As String
    Property BaseCurrencyCode() As String
    ''' <summary>
    ''' This overload takes no date, so the reference point it tests against is left to the
    ''' implementation. The next overload takes the date explicitly.
    ''' </summary>
    Overloads Function IsExchangeRateCurrent() As Boolean
    Overloads Function IsExchangeRateCurrent(ByVal ReferenceDate As Date) As Boolean
    Property CurrencyCodeString() As String
  End Interface
End Namespace

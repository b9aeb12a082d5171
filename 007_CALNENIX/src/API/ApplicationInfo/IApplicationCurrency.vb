' Defines the contract for one currency with its code, number, symbol and precision. It has
' read-only links to countries, exchange rates and organizations, and it can look up the current
' exchange rate against a reference currency.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCurrency classes implement.
  ''' </summary>
  Public Interface IApplicationCurrency
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CurrencyCode() As String
    Property Description() As String
    Property CurrencyNumber() As String
    Property CurrencySymbol() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Countries() As CALNENIX.API.ApplicationInfo.IApplicationCountries
    ReadOnly Property ExchangeRates() As CALNENIX.API.ApplicationInfo.IApplicationExchangeRates
    Property CurrencyPrecision() As Decimal
    ReadOnly Property Organizations() As CALNENIX.API.ApplicationInfo.IApplicationOrganizations
    ''' <summary>
    ''' CCPCurrencyCode is a separate writable string beside CurrencyCode.
    ''' </summary>
    Property CCPCurrencyCode() As String
    Overloads Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String) As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
    ''' <summary>
    ''' This overload adds a reference date, while the first one takes only the reference currency
    ''' code.
    ''' </summary>
    Overloads Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String, ByVal ReferenceDate As Date) As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
  End Interface
End Namespace

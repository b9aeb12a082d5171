Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganization classes implement.
  ''' </summary>
  Public Interface IApplicationOrganization
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    Property DefaultCountryCodeString() As String
    Property DefaultCreditTermsString() As String
    Property GLCloseDate() As Date
    Property TaxCalcLevelCodeString() As String
  End Interface
End Namespace

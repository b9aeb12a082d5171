' Describes a state record on top of IBusinessObject, with a string code and description, an
' active flag and read-only audit stamps. The country, census region and census division are ICode
' values, and the two census values can also be set as plain strings. It also exposes read-only
' child postal-code and country collections.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationState classes implement.
  ''' </summary>
  Public Interface IApplicationState
    Inherits CALNENIX.API.Core.IBusinessObject
    Property StateCode() As String
    Property StateDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PostalCodes() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    Property CensusRegion() As CALNENIX.API.Core.ICode
    Property CensusDivision() As CALNENIX.API.Core.ICode
    ReadOnly Property ApplicationCountry() As CALNENIX.API.ApplicationInfo.IApplicationCountries
    Property CensusRegionString() As String
    Property CensusDivisionString() As String
  End Interface
End Namespace

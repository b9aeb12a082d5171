' Declares the typed collection of countries, with typed add, create, remove and indexing members
' and a Fill that takes a country code string.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCountries classes implement.
  ''' </summary>
  Public Interface IApplicationCountries
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCountry) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCountry
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCountry
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCountry)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationCountry
    ''' <summary>
    ''' Overloads keeps any base Fill members available beside this single-string version.
    ''' </summary>
    Overloads Sub Fill(ByVal CountryCode As String)
  End Interface
End Namespace

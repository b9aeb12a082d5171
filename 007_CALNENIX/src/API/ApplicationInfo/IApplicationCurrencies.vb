' Declares the typed collection of currencies with typed add, create and remove members, and it
' declares no typed Item or Fill, so this interface adds no typed indexer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCurrencies classes implement.
  ''' </summary>
  Public Interface IApplicationCurrencies
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCurrency) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCurrency
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCurrency
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCurrency)
  End Interface
End Namespace

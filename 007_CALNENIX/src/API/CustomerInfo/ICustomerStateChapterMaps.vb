' Declares the typed collection of state chapter maps, filled by country code and state code, with
' typed Item, Add, AddNew, CreateNew and Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStateChapterMaps classes implement.
  ''' </summary>
  Public Interface ICustomerStateChapterMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap
    ''' <summary>
    ''' Both arguments are Strings, so they line up with each map's CountryCodeString and StateCode
    ''' properties rather than its ICode CountryCode.
    ''' </summary>
    Overloads Sub Fill(ByVal CountryCode As String, ByVal StateCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
  End Interface
End Namespace

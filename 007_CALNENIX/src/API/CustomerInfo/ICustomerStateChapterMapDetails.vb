' Declares the typed collection of chapter map details, with typed Item, Add, AddNew and CreateNew
' and a Fill overload keyed by country, state and chapter code.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStateChapterMapDetails classes implement.
  ''' </summary>
  Public Interface ICustomerStateChapterMapDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail
    ''' <summary>
    ''' Fill takes CountryCode as a String, whereas the element exposes it as an ICode with a String
    ''' twin; this interface declares no typed Remove, unlike the map collection.
    ''' </summary>
    Overloads Sub Fill(ByVal CountryCode As String, ByVal StateCode As String, ByVal MappedChapterCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail
  End Interface
End Namespace

' Typed collection of facility search rows, with add, create and remove narrowed to
' ICustomerFacilitySearchView. Unlike the other collections here, it declares no typed Item
' indexer.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacilitySearchViewList classes implement.
  ''' </summary>
  Public Interface ICustomerFacilitySearchViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)
  End Interface
End Namespace

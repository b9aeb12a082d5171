' Collection contract for household member demographic views, adding typed Add, AddNew, CreateNew
' and Remove. It declares no typed indexer, so indexing uses whatever the base collection offers.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDemographicHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerDemographicHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads keeps the base Add reachable alongside this typed one.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)
  End Interface
End Namespace

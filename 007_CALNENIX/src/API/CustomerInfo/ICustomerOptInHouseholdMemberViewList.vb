' Declares a typed collection of household member opt-in views. Its Add, AddNew, CreateNew and
' Remove take or return ICustomerOptInHouseholdMemberView in place of the base collection's item
' type.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOptInHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerOptInHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView)
  End Interface
End Namespace

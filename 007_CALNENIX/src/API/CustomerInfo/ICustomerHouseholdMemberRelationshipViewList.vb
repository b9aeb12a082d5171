' Declares a typed collection of household member relationship views. It overloads the base
' collection's Add and Remove and adds AddNew and CreateNew, so items go in and come out as
' ICustomerHouseholdMemberRelationshipView.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdMemberRelationshipViewList classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdMemberRelationshipViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView)
  End Interface
End Namespace

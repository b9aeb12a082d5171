' A typed collection of household-member service-history views.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerServiceHistoryHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerServiceHistoryHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView
    ''' <summary>
    ''' Fill is keyed by a single service-history id, the same Long carried by each view item.
    ''' </summary>
    Overloads Sub Fill(CustomerVolunteerServiceHistoryId As Long)
    ''' <summary>
    ''' Add, AddNew and CreateNew still produce view items, whose properties are all read-only.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView)
  End Interface
End Namespace

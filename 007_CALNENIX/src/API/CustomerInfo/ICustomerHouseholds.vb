Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholds classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerHousehold
    Overloads Sub Fill(ByVal CustomerHouseholdId As String)
  End Interface
End Namespace

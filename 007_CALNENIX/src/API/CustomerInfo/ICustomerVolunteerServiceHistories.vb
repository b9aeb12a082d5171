' A typed collection of volunteer service-history records with an indexer and element-typed Add,
' AddNew, CreateNew and Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerServiceHistories classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerServiceHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The index parameter has no ByVal keyword but is still passed ByVal, which is VB's default.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory)
  End Interface
End Namespace

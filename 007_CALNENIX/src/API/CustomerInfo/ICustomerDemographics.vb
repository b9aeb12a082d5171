' Typed collection contract for customer demographics, with typed add and remove members and a
' Fill keyed by a Long demographic id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDemographics classes implement.
  ''' </summary>
  Public Interface ICustomerDemographics
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographic) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDemographic
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDemographic
    ''' <summary>
    ''' Overloads keeps any inherited Fill reachable beside this Long-keyed one.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerDemographicId As Long)
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographic)
  End Interface
End Namespace

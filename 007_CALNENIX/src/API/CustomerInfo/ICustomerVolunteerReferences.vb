' A typed collection of volunteer references with element-typed Add, AddNew, CreateNew and Remove
' over the base business-object collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerReferences classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerReferences
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerReference) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerReference
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerReference
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerReference)
  End Interface
End Namespace

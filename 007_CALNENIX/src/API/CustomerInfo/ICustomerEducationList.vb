' Typed collection of ICustomerEducation items, narrowing the base indexer, add and remove
' members. Fill loads by a single Long education id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEducationList classes implement.
  ''' </summary>
  Public Interface ICustomerEducationList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerEducation
    ''' <summary>
    ''' ICustomerEducation declares no members of its own, so each item offers only what
    ''' IBusinessObject gives.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerEducationId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEducation) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerEducation
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerEducation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEducation)
  End Interface
End Namespace

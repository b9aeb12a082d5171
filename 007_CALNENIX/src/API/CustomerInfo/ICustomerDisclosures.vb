' Typed collection contract for customer disclosures, with a typed indexer, typed add and remove
' members, and a Fill keyed by a Long disclosure id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDisclosures classes implement.
  ''' </summary>
  Public Interface ICustomerDisclosures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerDisclosure.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDisclosure
    ''' <summary>
    ''' Overloads keeps any inherited Fill reachable beside this Long-keyed version.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerDisclosureId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDisclosure) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDisclosure
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDisclosure
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDisclosure)
  End Interface
End Namespace

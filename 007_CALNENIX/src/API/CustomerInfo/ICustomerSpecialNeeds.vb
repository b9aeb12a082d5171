' Declares the typed collection of special needs with typed Add, AddNew, CreateNew and Remove; it
' declares no typed Item or Fill, so indexing and loading come from the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSpecialNeeds classes implement.
  ''' </summary>
  Public Interface ICustomerSpecialNeeds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerSpecialNeed) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSpecialNeed
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSpecialNeed
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerSpecialNeed)
  End Interface
End Namespace

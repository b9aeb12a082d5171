' Declares the typed collection of ICustomerSalutation items, with indexing, Fill, add, create and
' remove over the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSalutations classes implement.
  ''' </summary>
  Public Interface ICustomerSalutations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 here is the same type as the Integer used in the sibling collections. Fill takes the
    ''' salutation type as a String.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.CustomerInfo.ICustomerSalutation
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal SalutationTypeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSalutation) As Int32
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSalutation
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSalutation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSalutation)
  End Interface
End Namespace

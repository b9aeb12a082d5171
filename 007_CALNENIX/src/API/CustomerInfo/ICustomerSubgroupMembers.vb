' Declares the typed collection of subgroup members with typed Item, Add, AddNew, CreateNew and
' Remove; no Fill overload is declared here, so loading comes from the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSubgroupMembers classes implement.
  ''' </summary>
  Public Interface ICustomerSubgroupMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSubgroupMember
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSubgroupMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSubgroupMember
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSubgroupMember
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSubgroupMember)
  End Interface
End Namespace

' Typed collection contract for constituent roles, narrowing the base indexer and add and remove
' members to ICustomerConstituentRole.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerConstituentRoles classes implement.
  ''' </summary>
  Public Interface ICustomerConstituentRoles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerConstituentRole.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerConstituentRole
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerConstituentRole) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerConstituentRole
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerConstituentRole
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerConstituentRole)
  End Interface
End Namespace

' Declares a typed collection of customer staff roles that narrows the inherited members to the
' role type and adds a fill by role ID.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAbstractStaffRoles classes implement.
  ''' </summary>
  Public Interface ICustomerAbstractStaffRoles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole) As Integer
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole)
    ''' <summary>
    ''' Overloads puts this Fill, taking a role ID, alongside any inherited Fill members.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerAbstractRoleId As Long)
  End Interface
End Namespace

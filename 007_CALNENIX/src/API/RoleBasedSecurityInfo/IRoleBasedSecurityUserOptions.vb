' Typed collection of user options, reached from IRoleBasedSecurityUser.RoleBasedUserOptions; Fill
' takes a UserId, matching the item's UserId.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUserOptions classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUserOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base Item, so options(i) comes back as IRoleBasedSecurityUserOption.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption
    Overloads Sub Fill(UserId As String)
    Overloads Function Add(Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption
    Overloads Sub Remove(Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption)
  End Interface
End Namespace

' Typed collection of object properties declaring only Add and AddNew; there is no typed Item,
' CreateNew or Remove here.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectProperties classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectProperties
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectProperty) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectProperty
  End Interface
End Namespace

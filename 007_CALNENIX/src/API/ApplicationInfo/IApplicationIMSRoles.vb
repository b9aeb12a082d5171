' Typed collection contract for IMS roles. It can be filled by role name, reordered with Move, and
' queried for the roles a server holds.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationIMSRoles classes implement.
  ''' </summary>
  Public Interface IApplicationIMSRoles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationIMSRole
    ''' <summary>
    ''' Fill takes a single role name string as its filter.
    ''' </summary>
    Overloads Sub Fill(ByVal IMSRole As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationIMSRole) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationIMSRole
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationIMSRole
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationIMSRole)
    ''' <summary>
    ''' Move names a role, a direction (True for up) and whether only active roles take part in the
    ''' reordering.
    ''' </summary>
    Sub Move(ByVal IMSRole As String, ByVal DirectionUp As Boolean, ByVal ActiveOnly As Boolean)
    ''' <summary>
    ''' GetRolesFromServer returns one String rather than a collection.
    ''' </summary>
    Function GetRolesFromServer() As String
  End Interface
End Namespace

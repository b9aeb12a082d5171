' Declares the typed collection of code security rows.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCodeSecurities classes implement.
  ''' </summary>
  Public Interface IApplicationCodeSecurities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Item is read-only, so entries change through Add, AddNew and Remove.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurity
    ''' <summary>
    ''' Fill takes six strings for subsystem, type, code, organization, organization unit and user
    ''' group, matching string properties of IApplicationCodeSecurity.
    ''' </summary>
    Overloads Sub Fill(Subsystem As String, Type As String, Code As String, OrganizationId As String, OrganizationUnitId As String, UserGroup As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurity) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurity
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurity)
  End Interface
End Namespace

' Declares one persona-specific menu entry with its caption, image, tooltip, command, display
' order and access point code. MenuId and ParentMenuId place it in a tree, and organization, unit
' and persona code scope it.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMenu classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMenu
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ActiveFlag() As Boolean
    Property DisplayOrder() As Integer
    Property MenuCaption() As String
    Property ImageName() As String
    Property Command() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' MenuId and ParentMenuId are Long, matching the MenuId arguments of
    ''' IPersonaSecurityPersona.AssignMenus and DeleteMenus.
    ''' </summary>
    Property MenuId() As Long
    Property ParentMenuId() As Long
    Property AccessPointCode() As String
    Property ToolTip() As String
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property PersonaCode() As String
    ReadOnly Property CommandName() As String
    ReadOnly Property CommandType() As String
    ReadOnly Property CommandScheme() As String
  End Interface
End Namespace

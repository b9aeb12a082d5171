' Declares one base menu entry with the same tree, caption, command and access point fields as
' IPersonaSecurityPersonaMenu. It is scoped by persona code only, with no organization or unit.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMenuBase classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMenuBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MenuId() As Long
    Property ParentMenuId() As Long
    Property ActiveFlag() As Boolean
    Property DisplayOrder() As Integer
    Property MenuCaption() As String
    Property ImageName() As String
    Property Command() As String
    ''' <summary>
    ''' Spelled Tooltip here but ToolTip on IPersonaSecurityPersonaMenu; Visual Basic names ignore
    ''' case, so either spelling binds.
    ''' </summary>
    Property Tooltip() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property AccessPointCode() As String
    Property PersonaCode() As String
  End Interface
End Namespace

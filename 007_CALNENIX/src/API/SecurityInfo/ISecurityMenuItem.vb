' Describes one menu entry inside a menu group. It holds the text, display order, application and
' icon.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuItem classes implement.
  ''' </summary>
  Public Interface ISecurityMenuItem
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' SecurityMenuGroupId is the Long that ties the item to its ISecurityMenuGroup.
    ''' </summary>
    Property SecurityMenuGroupId() As Long
    Property MenuItem() As String
    Property DisplaySeqn() As Integer
    Property Application() As String
    Property IconFile() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes a menu group with an id, a name and a display sequence. Accesss and Items lead to its
' access rows and its menu items.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuGroup classes implement.
  ''' </summary>
  Public Interface ISecurityMenuGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 and Int32 here equal Long and Integer, the types the access and item interfaces use
    ''' for the same fields.
    ''' </summary>
    Property SecurityMenuGroupId() As Int64
    Property MenuGroup() As String
    Property DisplaySeqn() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' The triple-s spelling Accesss matches the collection type name and must stay as written for
    ''' callers.
    ''' </summary>
    ReadOnly Property Accesss() As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccesss
    ReadOnly Property Items() As CALNENIX.API.SecurityInfo.ISecurityMenuItems
  End Interface
End Namespace

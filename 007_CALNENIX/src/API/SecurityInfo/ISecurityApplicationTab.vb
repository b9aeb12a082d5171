' Describes an application tab, identified by Application and up to three tab levels, with a
' description and a ContextHelpId.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplicationTab classes implement.
  ''' </summary>
  Public Interface ISecurityApplicationTab
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property TabLevel1() As String
    Property TabLevel2() As String
    Property TabLevel3() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' DateTime here is the same type as the Date used in the other security interfaces.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ContextHelpId() As String
  End Interface
End Namespace

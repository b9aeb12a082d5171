' Describes one operation of an application, keyed by Application, three tab levels and Operation.
' GroupPrivileges leads to the user group privileges attached to it.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplicationOperation classes implement.
  ''' </summary>
  Public Interface ISecurityApplicationOperation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property TabLevel1() As String
    Property TabLevel2() As String
    Property TabLevel3() As String
    Property Operation() As String
    Property OperationDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' GroupPrivileges is read-only and returns the typed ISecurityGroupPrivileges collection.
    ''' </summary>
    ReadOnly Property GroupPrivileges() As CALNENIX.API.SecurityInfo.ISecurityGroupPrivileges
  End Interface
End Namespace

' Grants an Integer OperationPrivilege to a UserGroup for one Operation. The operation is located
' by Application and three tab levels within an organization unit.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityGroupPrivilege classes implement.
  ''' </summary>
  Public Interface ISecurityGroupPrivilege
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Operation() As String
    Property UserGroup() As String
    Property Application() As String
    Property TabLevel1() As String
    Property TabLevel2() As String
    Property TabLevel3() As String
    ''' <summary>
    ''' OperationPrivilege is an Integer, not a Boolean, so it holds more than on or off.
    ''' </summary>
    Property OperationPrivilege() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ContextHelpId() As String
  End Interface
End Namespace

' Declares a security group with id, name, description and active flag, read-only audit fields,
' and its members as an IRoleBasedSecurityGroupMembers collection.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityGroup classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property GroupId() As String
    Property GroupName() As String
    Property GroupDescription() As String
    ''' <summary>
    ''' ActiveFlag is a String here, while IRoleBasedSecurityUser holds its ActiveFlag as a Boolean.
    ''' </summary>
    Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Decimal
    ReadOnly Property Members() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers
  End Interface
End Namespace

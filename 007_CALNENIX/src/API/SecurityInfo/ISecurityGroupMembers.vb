Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityGroupMembers classes implement.
  ''' </summary>
  Public Interface ISecurityGroupMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

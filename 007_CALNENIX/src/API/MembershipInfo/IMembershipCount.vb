Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipCount classes implement.
  ''' </summary>
  Public Interface IMembershipCount
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property TotalCount() As Integer
  End Interface
End Namespace

Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupSearch classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupSearch
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ParameterName() As String
    Property SortOrder() As Integer
  End Interface
End Namespace

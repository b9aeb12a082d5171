' A typed collection of directory result columns, the type returned by
' IMembershipDirSetup.ResultParameterList. Item shadows the base indexer, and Add, AddNew,
' CreateNew and Remove are typed to IMembershipDirSetupResult.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupResults classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupResults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
  End Interface
End Namespace

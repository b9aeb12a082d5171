' A typed collection of directory search parameters, the type returned by
' IMembershipDirSetup.SearchParameterList. Besides typed Item, Add, AddNew, CreateNew and Remove,
' it has a Fill that takes a single Long MembershipDirSetupSearchId, while
' IMembershipDirSetupSearch itself declares only ParameterName and SortOrder.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupSearches classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupSearches
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch
    Overloads Sub Fill(ByVal MembershipDirSetupSearchId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch)
  End Interface
End Namespace

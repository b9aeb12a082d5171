' A typed collection of membership counts with typed Add, AddNew, CreateNew and Remove. It
' declares no typed Item indexer.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipCounts classes implement.
  ''' </summary>
  Public Interface IMembershipCounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipCount) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipCount
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipCount
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipCount)
  End Interface
End Namespace

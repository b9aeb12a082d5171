' Declares the typed collection of membership groups, with an indexer and add, create and remove
' members that use IMembershipGroup.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipGroups classes implement.
  ''' </summary>
  Public Interface IMembershipGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base indexer so that groups(i) returns IMembershipGroup without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipGroup
    Overloads Function Add(Item As CALNENIX.API.MembershipInfo.IMembershipGroup) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipGroup
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipGroup
    Overloads Sub Remove(Item As CALNENIX.API.MembershipInfo.IMembershipGroup)
  End Interface
End Namespace

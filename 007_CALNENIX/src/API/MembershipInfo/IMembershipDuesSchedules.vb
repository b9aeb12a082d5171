' Declares the typed collection of membership dues schedules. It adds a copy operation beside the
' usual add and remove members.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesSchedules classes implement.
  ''' </summary>
  Public Interface IMembershipDuesSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows means schedules(0) hides the base collection's indexer and returns
    ''' IMembershipDuesSchedule directly, so callers need no cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
    ''' <summary>
    ''' Takes an existing schedule as the source and returns a String, not the new schedule object.
    ''' </summary>
    Function CopyMembershipDuesSchedule(ByVal SourceMembershipDuesSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) As String
  End Interface
End Namespace

' Collection contract whose shadowed indexer and whose Add, AddNew, CreateNew and Remove members
' work with IArcPurgeHistory, layered over IBusinessObjectCollection. It declares no Fill
' overload.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeHistories classes implement.
  ''' </summary>
  Public Interface IArcPurgeHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IArcPurgeHistory
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IArcPurgeHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IArcPurgeHistory
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IArcPurgeHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IArcPurgeHistory)
  End Interface
End Namespace

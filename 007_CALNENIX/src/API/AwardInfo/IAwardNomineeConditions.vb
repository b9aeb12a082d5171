' Collection contract over IBusinessObjectCollection for IAwardNomineeCondition items. The
' shadowed indexer and the Add, AddNew, CreateNew and Remove members are typed to the condition
' interface.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeConditions classes implement.
  ''' </summary>
  Public Interface IAwardNomineeConditions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeCondition
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeCondition) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeCondition
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeCondition
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeCondition)
  End Interface
End Namespace

' List contract for IAwardNomineeNominationView rows over IBusinessObjectCollection. The default
' indexer is shadowed to return the view type, and Add, AddNew, CreateNew and Remove are declared
' with that same type.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeNominationViewList classes implement.
  ''' </summary>
  Public Interface IAwardNomineeNominationViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeNominationView
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNominationView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeNominationView
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeNominationView
    Overloads Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardNomineeNominationView)
  End Interface
End Namespace

' Typed collection of award nominees. The indexer is shadowed to return IAwardNominee, Add, AddNew
' and Remove are overloaded beside the inherited members, and CreateNew returns a new nominee
' object.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominees classes implement.
  ''' </summary>
  Public Interface IAwardNominees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNominee
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominee) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNominee
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNominee
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominee)
  End Interface
End Namespace

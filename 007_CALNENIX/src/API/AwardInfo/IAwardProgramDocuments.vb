' Document collection with typed Add, AddNew and Remove overloads; it declares no typed indexer,
' so indexed access goes through members inherited from IBusinessObjectCollection.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramDocuments classes implement.
  ''' </summary>
  Public Interface IAwardProgramDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramDocument) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramDocument
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramDocument)
  End Interface
End Namespace

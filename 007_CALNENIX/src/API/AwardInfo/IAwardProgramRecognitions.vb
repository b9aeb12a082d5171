' Typed collection behind IAwardProgram.Recognitions, with a shadowed typed indexer and typed Add,
' AddNew, CreateNew and Remove overloads.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramRecognitions classes implement.
  ''' </summary>
  Public Interface IAwardProgramRecognitions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramRecognition
    ''' <summary>
    ''' Fill takes one Long, the same type as the item's AwardRecognitionId.
    ''' </summary>
    Overloads Sub Fill(AwardRecognitionId As Long)
    Overloads Function Add(Item As CALNENIX.API.AwardInfo.IAwardProgramRecognition) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramRecognition
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramRecognition
    Overloads Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardProgramRecognition)
  End Interface
End Namespace

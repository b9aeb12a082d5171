' Typed collection behind IAwardProgram.Files. It shadows the base indexer to return
' IAwardProgramFile, overloads Add, AddNew and Remove beside inherited members, and offers
' CreateNew for a new file record.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramFiles classes implement.
  ''' </summary>
  Public Interface IAwardProgramFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramFile
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramFile
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramFile)
  End Interface
End Namespace

' Typed collection of awards programs, shadowing the base indexer to return IAwardProgramMaster
' and adding typed Add, AddNew, CreateNew and Remove.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramMasters classes implement.
  ''' </summary>
  Public Interface IAwardProgramMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramMaster
    ''' <summary>
    ''' Fill takes a Long, which in Visual Basic is the same type as the Int64 AwardProgramId on
    ''' each item.
    ''' </summary>
    Overloads Sub Fill(AwardProgramId As Long)
    Overloads Function Add(Item As CALNENIX.API.AwardInfo.IAwardProgramMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramMaster
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramMaster
    Overloads Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardProgramMaster)
  End Interface
End Namespace

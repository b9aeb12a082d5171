' Typed collection behind IAwardProgram.Links, with a shadowed typed indexer and typed Add,
' AddNew, CreateNew and Remove.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramLinks classes implement.
  ''' </summary>
  Public Interface IAwardProgramLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramLink
    ''' <summary>
    ''' This Fill takes a single Long link id and sits beside any inherited Fill members rather than
    ''' hiding them.
    ''' </summary>
    Overloads Sub Fill(AwardProgramLinkId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramLink) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramLink
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramLink
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramLink)
  End Interface
End Namespace

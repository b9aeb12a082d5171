' Collection contract typing Add, AddNew, CreateNew and Remove to IBPAParagraph6. It declares no
' Fill and no shadowing indexer, so indexing goes through the inherited base member.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph6S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph6S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6
    Overloads Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6)
  End Interface
End Namespace

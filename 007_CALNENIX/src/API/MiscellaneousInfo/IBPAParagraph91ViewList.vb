' Collection contract typing Add, AddNew, CreateNew and Remove to IBPAParagraph91View. It has no
' shadowing indexer, so reads by index go through the inherited base member.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph91ViewList classes implement.
  ''' </summary>
  Public Interface IBPAParagraph91ViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91View) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91View
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91View
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91View)
  End Interface
End Namespace

' Collection contract typing the indexer, Add, AddNew, CreateNew and Remove to IBPAParagraph3C;
' unlike IBPAParagraph3Bs it declares no Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3Cs classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3Cs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the inherited indexer for callers using this interface, returning
    ''' IBPAParagraph3C directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C)
  End Interface
End Namespace

' Collection contract for IBPAParagraph94View rows with a shadowed typed indexer and typed Add,
' AddNew, CreateNew and Remove over the base business-object collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph94ViewList classes implement.
  ''' </summary>
  Public Interface IBPAParagraph94ViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so callers get IBPAParagraph94View without casting.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View)
  End Interface
End Namespace

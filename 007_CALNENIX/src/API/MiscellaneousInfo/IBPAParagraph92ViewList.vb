' Collection contract for IBPAParagraph92View rows. Unlike IBPAParagraph91ViewList it also shadows
' the indexer, so indexing through this interface returns IBPAParagraph92View directly.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph92ViewList classes implement.
  ''' </summary>
  Public Interface IBPAParagraph92ViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92View
    ''' <summary>
    ''' Overloads adds this typed Add beside the inherited Add instead of hiding it.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92View) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92View
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92View
    Overloads Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92View)
  End Interface
End Namespace

' Typed collection contract for IBPAParagraph3A1View rows over the base business-object
' collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3A1ViewList classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3A1ViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer of the same name, so indexing through this interface yields
    ''' IBPAParagraph3A1View without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1View
    Overloads Function Add(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1View) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1View
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1View
    Overloads Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1View)
  End Interface
End Namespace

' Collection contract typing the indexer, Add, AddNew, CreateNew and Remove to IBPAParagraph3A.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3As classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3As
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A
    ''' <summary>
    ''' Overloads adds this typed Add beside the inherited one rather than hiding it, unlike the
    ''' shadowed indexer above.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A)
  End Interface
End Namespace

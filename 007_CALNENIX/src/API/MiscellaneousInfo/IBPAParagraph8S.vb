' Collection contract for IBPAParagraph8 rows, typing the indexer, Add, AddNew, CreateNew and
' Remove but declaring no Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph8S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph8S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so this one returns IBPAParagraph8 without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8
    Overloads Function Add(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8
    Overloads Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8)
  End Interface
End Namespace

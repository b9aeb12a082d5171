' Typed collection of space reduction fee rows, with a typed indexer and typed Add, AddNew,
' CreateNew and Remove.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionSpaceReductionFees classes implement.
  ''' </summary>
  Public Interface IExhibitionSpaceReductionFees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows makes indexing by Integer return IExhibitionSpaceReductionFee. Add returns an
    ''' Integer, and Remove takes the item itself rather than an index.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee
    Overloads Function Add(Item As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee
    Overloads Sub Remove(Item As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee)
  End Interface
End Namespace

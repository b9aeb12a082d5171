' Typed collection of exhibition products with a typed indexer and typed Add, AddNew, CreateNew
' and Remove. It declares no Fill of its own.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProducts classes implement.
  ''' </summary>
  Public Interface IExhibitionProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the inherited Item so indexing returns IExhibitionProduct directly.
    ''' Parameters without ByVal are still passed by value.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionProduct
    Overloads Function Add(Item As CALNENIX.API.ExhibitionInfo.IExhibitionProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProduct
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProduct
    Overloads Sub Remove(Item As CALNENIX.API.ExhibitionInfo.IExhibitionProduct)
  End Interface
End Namespace

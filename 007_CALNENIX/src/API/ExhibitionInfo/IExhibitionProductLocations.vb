' Typed collection of product locations: a typed indexer, a Fill by Long product id and String
' location, and typed Add, AddNew, CreateNew and Remove.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProductLocations classes implement.
  ''' </summary>
  Public Interface IExhibitionProductLocations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation
    ''' <summary>
    ''' Fill's Location parameter is a String, matching the String Location on each location and on
    ''' the product.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal Location As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
  End Interface
End Namespace

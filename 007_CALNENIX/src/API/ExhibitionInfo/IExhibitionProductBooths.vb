' Typed booth collection with a typed indexer, a Fill by booth id, and typed Add, AddNew,
' CreateNew and Remove. It also has ReplicateBooth and SetPrimaryLocation, each returning a
' Boolean.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionProductBooths classes implement.
  ''' </summary>
  Public Interface IExhibitionProductBooths
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
    ''' <summary>
    ''' Fill takes a single Long, the type of ExhibitionProductBoothId on each booth.
    ''' </summary>
    Overloads Sub Fill(ByVal ExhibitionProductBoothId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth)
    ''' <summary>
    ''' ReplicateBooth takes a template booth, Integer booth numbers from FromBoothNumber to
    ''' ToBoothNumber with a step of Interval, and a String Prefix and Suffix. The location contract
    ''' declares the same signature.
    ''' </summary>
    Function ReplicateBooth(ByVal oBoothToReplicate As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth, ByVal FromBoothNumber As Integer, ByVal ToBoothNumber As Integer, ByVal Interval As Integer, ByVal Prefix As String, ByVal Suffix As String) As Boolean
    Function SetPrimaryLocation() As Boolean
  End Interface
End Namespace

' Declares a typed collection of IORD660FormatMap items on top of the base collection, with typed
' indexing, adding, creating and removing.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ORD660FormatMaps classes implement.
  ''' </summary>
  Public Interface IORD660FormatMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IORD660FormatMap
    ''' <summary>
    ''' Overloads, not Shadows, keeps any same-named base Add with another signature callable beside
    ''' this typed form.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IORD660FormatMap) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IORD660FormatMap
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IORD660FormatMap
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IORD660FormatMap)
  End Interface
End Namespace

' Declares the typed collection contract for IRateStructureDefault items on top of
' IBusinessObjectCollection, with indexing, Add, AddNew, CreateNew and Remove all typed to that
' element.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructureDefaults classes implement.
  ''' </summary>
  Public Interface IRateStructureDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IRateStructureDefault
    ''' <summary>
    ''' Overloads keeps any inherited Add reachable for base-typed arguments.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IRateStructureDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IRateStructureDefault
    Function CreateNew() As CALNENIX.API.ProductInfo.IRateStructureDefault
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IRateStructureDefault)
  End Interface
End Namespace

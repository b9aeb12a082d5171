' Declares the typed collection contract for IRateStructureDefaultRate items on top of the untyped
' IBusinessObjectCollection base, with indexing, Add, AddNew, CreateNew and Remove all typed to
' that element.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructureDefaultRates classes implement.
  ''' </summary>
  Public Interface IRateStructureDefaultRates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so indexing through this interface yields an
    ''' IRateStructureDefaultRate.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IRateStructureDefaultRate
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IRateStructureDefaultRate) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IRateStructureDefaultRate
    Function CreateNew() As CALNENIX.API.ProductInfo.IRateStructureDefaultRate
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IRateStructureDefaultRate)
  End Interface
End Namespace

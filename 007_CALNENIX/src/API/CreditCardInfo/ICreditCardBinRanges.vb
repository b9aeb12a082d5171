' Narrows the general business-object collection contract to ICreditCardBinRange items. Item is
' shadowed so that indexing through this interface returns the typed record rather than the base
' element. Add, AddNew and Remove are overloaded with typed signatures beside the inherited ones,
' and CreateNew yields a typed instance.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardBinRanges classes implement.
  ''' </summary>
  Public Interface ICreditCardBinRanges
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CreditCardInfo.ICreditCardBinRange
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardBinRange) As Integer
    Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardBinRange
    Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardBinRange
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardBinRange)
  End Interface
End Namespace

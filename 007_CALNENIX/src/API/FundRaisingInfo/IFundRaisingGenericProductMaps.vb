' Declares a typed collection of IFundRaisingGenericProductMap items on top of the base
' business-object collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingGenericProductMaps classes implement.
  ''' </summary>
  Public Interface IFundRaisingGenericProductMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides every base Item by name, so the default indexer, as in maps(i), returns the
    ''' typed item.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap
    ''' <summary>
    ''' Overloads hides only by signature, so base members of the same name with other parameter
    ''' lists stay reachable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap)
  End Interface
End Namespace

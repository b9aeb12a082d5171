' Typed collection of product components that narrows the base add, add-new and remove members to
' IFundRaisingEventProductComponent; it declares no CreateNew or Fill.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProductComponents classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProductComponents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent)
  End Interface
End Namespace

' Typed collection of IFundRaisingEventTaskActvity items, with the same shadowing indexer and item
' methods as the activities collection, narrowed to this element type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTaskActvities classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTaskActvities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActvity
    ''' <summary>
    ''' Add returns Int32, which is the same type as Integer in Visual Basic.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActvity) As Int32
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActvity
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActvity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActvity)
  End Interface
End Namespace

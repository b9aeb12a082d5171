' Defines the typed collection of temporary customers, with an integer indexer and typed Add,
' AddNew, CreateNew and Remove, but no Fill.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingTempCustomers classes implement.
  ''' </summary>
  Public Interface IFundRaisingTempCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base Item by name for callers that hold this interface type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer)
  End Interface
End Namespace

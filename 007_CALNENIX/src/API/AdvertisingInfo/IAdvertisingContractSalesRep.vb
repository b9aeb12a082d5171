Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractSalesRep classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractSalesRep
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property SalesRepName() As String
  End Interface
End Namespace

Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractSalesRep classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractSalesRep
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property SalesRepName() As String
    Property Comments() As String
    Property OrderSalesRepCustomerId() As Long
    Property SalesRepMasterCustomerId() As String
    Property SalesRepSubCustomerId() As Integer
  End Interface
End Namespace

' A typed collection of contract sales representatives. It narrows the base business-object
' collection so that indexing, adding, creating and removing all work with
' IAdvertisingContractSalesRep.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractSalesReps classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractSalesReps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item, and Default allows list(i) syntax. Reading through
    ''' this interface therefore returns the typed sales-rep element.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep
    ''' <summary>
    ''' Fill takes three Long keys. They must be passed in this order: the assignment ID, the
    ''' contract ID, then the order sales-rep ID.
    ''' </summary>
    Overloads Sub Fill(ByVal AdvertisingContractSalesRepCustomerId As Long, ByVal ContractId As Long, ByVal OrderSalesRepCustomerId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep)
  End Interface
End Namespace

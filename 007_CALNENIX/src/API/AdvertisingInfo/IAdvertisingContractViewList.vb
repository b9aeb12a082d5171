Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractView) As Integer
  End Interface
End Namespace

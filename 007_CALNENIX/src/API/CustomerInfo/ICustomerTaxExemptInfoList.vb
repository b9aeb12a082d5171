Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerTaxExemptInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerTaxExemptInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo) As Integer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo)
  End Interface
End Namespace

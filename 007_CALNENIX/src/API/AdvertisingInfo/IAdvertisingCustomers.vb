' A typed collection of advertiser customers, filled by the two-part customer key.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCustomers classes implement.
  ''' </summary>
  Public Interface IAdvertisingCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer
    ''' <summary>
    ''' Fill takes the String master ID first and the Integer sub ID second, matching
    ''' IAdvertisingCustomer's key properties.
    ''' </summary>
    Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
  End Interface
End Namespace

' Declares a typed collection of IAdvertisingAgencyCustomer objects built on
' IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAgencyCustomers classes implement.
  ''' </summary>
  Public Interface IAdvertisingAgencyCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes agencies(i) return IAdvertisingAgencyCustomer without a cast and
    ''' hides any inherited Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer
    ''' <summary>
    ''' Overloads sets these typed members beside any same-named inherited members instead of hiding
    ''' them.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
  End Interface
End Namespace

' Declares a typed collection of IAdvertisementContact objects built on IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementContacts classes implement.
  ''' </summary>
  Public Interface IAdvertisementContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default allows the index syntax contacts(i), and Shadows hides any inherited Item, so
    ''' indexing through this interface returns IAdvertisementContact with no cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisementContact
    ''' <summary>
    ''' Overloads keeps these typed members alongside same-named inherited ones instead of hiding
    ''' them.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementContact) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementContact
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementContact
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementContact)
  End Interface
End Namespace

' Declares a typed collection of IAdvertisementFile objects built on IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementFiles classes implement.
  ''' </summary>
  Public Interface IAdvertisementFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes files(i) return IAdvertisementFile directly, hiding any inherited
    ''' Item with the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisementFile
    ''' <summary>
    ''' Overloads adds these typed signatures next to any inherited members that share their names.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementFile
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementFile)
  End Interface
End Namespace

' Declares a typed collection of IAdvertisement objects built on IBusinessObjectCollection, with a
' Fill overload that takes one Long advertisement id.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the Advertisements classes implement.
  ''' </summary>
  Public Interface IAdvertisements
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes ads(i) return IAdvertisement without a cast and hides any
    ''' inherited Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisement
    ''' <summary>
    ''' Overloads sets this typed Fill beside any inherited Fill signatures.
    ''' </summary>
    Overloads Sub Fill(ByVal AdvertisementId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisement) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisement
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisement
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisement)
  End Interface
End Namespace

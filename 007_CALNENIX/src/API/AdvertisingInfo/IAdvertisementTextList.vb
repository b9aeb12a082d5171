' Declares a typed collection of IAdvertisementText objects built on IBusinessObjectCollection,
' with a Fill overload keyed by a Long advertisement id.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementTextList classes implement.
  ''' </summary>
  Public Interface IAdvertisementTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes list(i) return IAdvertisementText, hiding any inherited Item of
    ''' the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisementText
    ''' <summary>
    ''' Overloads places this single-key Fill beside any inherited Fill members rather than hiding
    ''' them.
    ''' </summary>
    Overloads Sub Fill(ByVal AdvertisementId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementText) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementText
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementText
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementText)
  End Interface
End Namespace

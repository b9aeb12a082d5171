' Declares a typed collection of IAdvertisermentsView objects built on IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisermentsViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisermentsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters here carry no ByVal, but Visual Basic passes by value by default, so these
    ''' signatures behave the same as the ByVal forms on sibling collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisermentsView
    ''' <summary>
    ''' Overloads keeps these typed members beside inherited members that share their names.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.AdvertisingInfo.IAdvertisermentsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisermentsView
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisermentsView
    Overloads Sub Remove(Item As CALNENIX.API.AdvertisingInfo.IAdvertisermentsView)
  End Interface
End Namespace

' Declares a typed collection of IAdvertisingAdType entries built on IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAdTypes classes implement.
  ''' </summary>
  Public Interface IAdvertisingAdTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes types(i) return IAdvertisingAdType directly, hiding any inherited
    ''' Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType
    ''' <summary>
    ''' Overloads keeps these typed members beside inherited members that share their names.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)
  End Interface
End Namespace

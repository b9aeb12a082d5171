' Declares a typed collection of IAdvertisingAdSize entries built on IBusinessObjectCollection,
' with a Fill overload keyed by the string size code.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAdSizes classes implement.
  ''' </summary>
  Public Interface IAdvertisingAdSizes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes sizes(i) return IAdvertisingAdSize and hides any inherited Item
    ''' of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize
    ''' <summary>
    ''' The Fill key is a String, matching the type of AdSizeCode on the entry.
    ''' </summary>
    Overloads Sub Fill(ByVal AdSizeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
  End Interface
End Namespace

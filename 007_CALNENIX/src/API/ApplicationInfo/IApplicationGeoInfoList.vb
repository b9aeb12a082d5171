' Typed collection contract whose items are IApplicationGeoInfo records.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGeoInfoList classes implement.
  ''' </summary>
  Public Interface IApplicationGeoInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows returns IApplicationGeoInfo from collection(i). AddNew and CreateNew
    ''' each hand back a new typed item.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo)
  End Interface
End Namespace

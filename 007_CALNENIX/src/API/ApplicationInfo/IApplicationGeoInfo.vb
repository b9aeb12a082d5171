' One geographic record keyed by zip code. It holds city and state plus a set of
' coordinate-derived values.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGeoInfo classes implement.
  ''' </summary>
  Public Interface IApplicationGeoInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Zipcode() As String
    Property City() As String
    Property State() As String
    ''' <summary>
    ''' Every coordinate value, including the radian and cosine fields, is typed String. Callers
    ''' must convert them before doing arithmetic.
    ''' </summary>
    Property Latitude() As String
    Property Longitude() As String
    Property LatRad() As String
    Property LongRad() As String
    Property CosineLatitude() As String
    Property Lat691() As String
    Property Long691DIV2() As String
  End Interface
End Namespace

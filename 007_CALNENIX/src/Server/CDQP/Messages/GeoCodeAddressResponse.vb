Namespace Server.CDQP.Messages
  ''' <summary>
  ''' The coordinates of an address. Empty Status and StatusCode mean it was geocoded.
  ''' </summary>
  <Serializable()>
  Public Class GeoCodeAddressResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Status As String
    Public Property StatusCode As String
    Public Property StatusDescription As String
    Public Property Latitude As Decimal
    Public Property Longitude As Decimal
  End Class
End Namespace

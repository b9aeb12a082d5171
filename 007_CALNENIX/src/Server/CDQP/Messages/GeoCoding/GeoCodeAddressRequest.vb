Namespace Server.CDQP.Messages.GeoCoding
  ''' <summary>
  ''' Asks the address-quality service for the coordinates of an address.
  ''' </summary>
  <Serializable()>
  Public Class GeoCodeAddressRequest
    Inherits CDQPAddressRequest
  End Class
End Namespace

' Holds the service setup and the firm and address fields that the geocoding, address validation,
' user-defined validation and duplicate matching requests inherit; being MustInherit, it is only
' sent as a derived request.
Namespace Server.CDQP.Messages
  ''' <summary>
  ''' A request to the address-quality service about one address.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class CDQPAddressRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property CDQPSetupInfo As CDQPSetup
    Public Property FirmName As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property AddressLine3 As String
    Public Property AddressLine4 As String
    Public Property City As String
    Public Property State As String
    Public Property PostalCode As String
    Public Property Country As String
  End Class
End Namespace

' Every setting is a string, Port and ConnectionTimeout included. Each CDQPAddressRequest carries
' one in CDQPSetupInfo, so every geocoding, validation and duplicate matching request brings its
' full setup along.
Namespace Server.CDQP.Messages
  ''' <summary>
  ''' How to reach the address-quality service and the options it runs with, from the interface
  ''' parameters.
  ''' </summary>
  <Serializable()>
  Public Class CDQPSetup
    ''' <summary>
    ''' Host, Port, ConnectionType and ConnectionTimeout describe the connection; the account pair
    ''' identifies the caller to the service.
    ''' </summary>
    Public Property Host As String
    Public Property Port As String
    Public Property ConnectionType As String
    Public Property ConnectionTimeout As String
    Public Property AccountId As String
    Public Property AccountPassword As String
    Public Property OutputCasing As String
    Public Property USA_DirectionalMatchStrictness As String
    Public Property USA_StreeMatchStrictness As String
    Public Property USA_FirmMatchStrictness As String
    Public Property USA_DPVSuccessfulStatusCondition As String
    Public Property USA_PERFORMDPV As String
    Public Property USA_PERFORMESM As String
    Public Property USA_PERFORMEWS As String
    Public Property USA_PERFORMRDI As String
    Public Property DedupCDQPServiceName As String
  End Class
End Namespace

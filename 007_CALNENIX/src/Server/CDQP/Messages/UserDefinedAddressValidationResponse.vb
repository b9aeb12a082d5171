Namespace Server.CDQP.Messages
  ''' <summary>
  ''' The answer of a user-defined address validator: the validated address with its coordinates
  ''' and the comma-separated values of the columns the request named.
  ''' </summary>
  <Serializable()>
  Public Class UserDefinedAddressValidationResponse
    Inherits ValidateAddressResponse

    Public Property Latitude As Decimal
    Public Property Longitude As Decimal
    Public Property UserNeededColumnValues As String
  End Class
End Namespace

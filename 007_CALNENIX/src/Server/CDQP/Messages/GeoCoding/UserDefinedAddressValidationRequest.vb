Namespace Server.CDQP.Messages.GeoCoding
  ''' <summary>
  ''' Asks a user-defined validator (a service and database named here) to validate an address
  ''' and return the named extra columns.
  ''' </summary>
  <Serializable()>
  Public Class UserDefinedAddressValidationRequest
    Inherits CDQPAddressRequest

    Public Property UserNeedColumnNames As String
    Public Property UserDefinedAddressValidatorDBName As String
    Public Property UserDefinedAddressValidatorServiceName As String
  End Class
End Namespace

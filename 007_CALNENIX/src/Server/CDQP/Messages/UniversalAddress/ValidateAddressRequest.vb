Namespace Server.CDQP.Messages.UniversalAddress
  ''' <summary>
  ''' Asks the address-quality service to validate and standardize an address.
  ''' </summary>
  <Serializable()>
  Public Class ValidateAddressRequest
    Inherits CDQPAddressRequest
  End Class
End Namespace

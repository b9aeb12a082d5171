' Returns an address from the address-quality service in three groups: the standardized lines with
' city, state, postal code and country; US postal details such as county, carrier route, district,
' DPV codes, RDI and barcode; and the SystemAddress suggestion.
' UserDefinedAddressValidationResponse extends it with coordinates and the extra column values.
Namespace Server.CDQP.Messages
  ''' <summary>
  ''' The standardized address and its postal data. Empty Status and StatusCode mean the address
  ''' was validated; otherwise StatusDescription tells why not, and the SystemAddress fields hold
  ''' the service's suggestion.
  ''' </summary>
  <Serializable()>
  Public Class ValidateAddressResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Status As String
    Public Property StatusCode As String
    Public Property StatusDescription As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property AddressLine3 As String
    Public Property AddressLine4 As String
    Public Property City As String
    Public Property StateProvince As String
    Public Property PostalCode As String
    Public Property Country As String
    ''' <summary>
    ''' ValidatedDate is a DateTime value, so an unset one holds DateTime.MinValue rather than
    ''' Nothing.
    ''' </summary>
    Public Property ValidatedDate As DateTime
    Public Property USA_County As String
    Public Property USA_PostalCarrierRoute As String
    Public Property USA_CongressionalDistrict As String
    Public Property USA_FIPSCountyNumber As String
    Public Property USA_DPV As String
    Public Property USA_DPVFootnote As String
    Public Property USA_DPVCMRACode As String
    Public Property USA_DPV_NoStat As String
    Public Property USA_DPV_VACANT As String
    Public Property RDI As String
    Public Property PostalBarCode As String
    ''' <summary>
    ''' The SystemAddress fields mirror the address lines, city, province and postal code, but have
    ''' no country.
    ''' </summary>
    Public Property SystemAddressAddress1 As String
    Public Property SystemAddressAddress2 As String
    Public Property SystemAddressAddress3 As String
    Public Property SystemAddressAddress4 As String
    Public Property SystemAddressCity As String
    Public Property SystemAddressProvince As String
    Public Property SystemAddressPostalCode As String
  End Class
End Namespace

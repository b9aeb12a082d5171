' Geocodes an address by sending a GeoCodeAddressRequest through the application's synchronous
' message processor. GeoCodeUSAddress wraps the private GeoCodeAdddress in a Try. GeoCodeAdddress
' fills the request and attaches settings built by GetCDQPSetupInfo, and failures come back as a
' response with Status "F" instead of an exception. Settings come from the UNIVERSAL_ADDRESS
' interface parameters, the same set ValidateAddressManager uses.
Imports CALNENIX.Server.CDQP.Messages.GeoCoding
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.Messaging
Imports CALNENIX.Enumerations

Namespace ThirdPartyInterfaces.CDQP
Public Class GeoCodingAddressManager
    Const Const_CDQP_UniversalAddress_Interface_Code As String = "UNIVERSAL_ADDRESS"


    ''' <summary>
    ''' No country is taken or sent, and CompanyName is passed on as the request's FirmName.
    ''' CustomCDQPResponse converts every exception from parameter reads, from the cast or from
    ''' ProcessSync.
    ''' </summary>
    Public Shared Function GeoCodeUSAddress(ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                              ByVal AddressLine3 As String, ByVal AddressLine4 As String, ByVal City As String, _
                                              ByVal State As String, ByVal PostalCode As String, ByVal CompanyName As String) As GeoCodeAddressResponse
        Try
            'Initialize() not needed, one interface
            Return GeoCodeAdddress(AddressLine1, AddressLine2, AddressLine3, AddressLine4, City, State, _
                                      PostalCode, CompanyName)

        Catch ex As Exception
            Return CustomCDQPResponse(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This is the failure shape for geocoding: Status "F", StatusCode "UnableToGeoCodeAddress" and
    ''' the exception message as StatusDescription, with all other fields left at their defaults.
    ''' </summary>
    Private Shared Function CustomCDQPResponse(ByVal Message As String) As GeoCodeAddressResponse
        Dim CDQPGeoCodeResponse As New GeoCodeAddressResponse
        With CDQPGeoCodeResponse
            .Status = "F"
            .StatusCode = "UnableToGeoCodeAddress"
            .StatusDescription = Message
        End With
        Return CDQPGeoCodeResponse
    End Function

    ''' <summary>
    ''' Copies the address lines, city, state and postal code unchanged into the request and returns
    ''' the ProcessSync result without checking it. When the delivery strategy does not implement
    ''' ISynchronousMessageProcessor, the cast throws InvalidCastException, which propagates to
    ''' GeoCodeUSAddress.
    ''' </summary>
    Private Shared Function GeoCodeAdddress(ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                               ByVal AddressLine3 As String, ByVal AddressLine4 As String, ByVal City As String, _
                                               ByVal State As String, ByVal PostalCode As String, ByVal CompanyName As String) As GeoCodeAddressResponse
        Dim _geocodeaddressrequest As New GeoCodeAddressRequest
        Dim _geocodeaddressresponse As GeoCodeAddressResponse

        With _geocodeaddressrequest

            .CDQPSetupInfo = GetCDQPSetupInfo()
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .AddressLine3 = AddressLine3
            .AddressLine4 = AddressLine4
            .City = City
            .State = State
            .PostalCode = PostalCode
            .FirmName = CompanyName
        End With
        _geocodeaddressresponse = CType(App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(_geocodeaddressrequest)

        Return _geocodeaddressresponse

    End Function

    ''' <summary>
    ''' Builds connection and account settings plus the output casing, the USA match-strictness
    ''' values, the DPV success condition and the four USA_PERFORM* switches. All are read from
    ''' UNIVERSAL_ADDRESS on each call and copied as GetParamValue returns them; no defaults are
    ''' applied here.
    ''' </summary>
    Private Shared Function GetCDQPSetupInfo() As CDQPSetup
        Dim objSetupInfo As New CDQPSetup

        With objSetupInfo
            .Host = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "HOST")
            .Port = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "PORT")
            .ConnectionType = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "CONNECTION_TYPE")
            .ConnectionTimeout = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "CONNECTION_TIMEOUT")
            .AccountId = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "ACCOUNT_ID")
            .AccountPassword = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "ACCOUNT_PASSWORD")

            .OutputCasing = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "OUTPUTCASING")
            .USA_DirectionalMatchStrictness = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_DIRECTIONAL_MATCH_STRICTNESS")
            .USA_StreeMatchStrictness = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_STREET_MATCH_STRICTNESS")
            .USA_FirmMatchStrictness = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_FIRM_MATCH_STRICTNESS")
            .USA_DPVSuccessfulStatusCondition = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_DPV_SUCCESSFUL_STATUS_CONDITION")

            .USA_PERFORMDPV = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_PERFORMDPV")
            .USA_PERFORMESM = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_PERFORMESM")
            .USA_PERFORMEWS = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_PERFORMEWS")
            .USA_PERFORMRDI = InterfaceParameters.GetParamValue(Const_CDQP_UniversalAddress_Interface_Code, "USA_PERFORMRDI")

        End With

        Return objSetupInfo

    End Function

End Class
End Namespace

' Sends an address to a user-defined validator through the synchronous message processor and
' returns its UserDefinedAddressValidationResponse. The single public function builds the request
' inline. It takes connection and USA matching settings from the UNIVERSAL_ADDRESS parameters via
' GetAdressValidatorSetupInfo, and adds the validator database name, the service name and the
' UserNeedInfo text supplied by the caller. Any exception becomes a Status "F" response built by
' CustomAddressValidatorResponse.
Imports CALNENIX.Server.CDQP.Messages.GeoCoding
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.Messaging
Imports CALNENIX.Enumerations


Namespace ThirdPartyInterfaces.CDQP
Public Class UserDefinedAddressValidationManger
    Const Const_CDQP_UniversalAddress_Interface_Code As String = "UNIVERSAL_ADDRESS"

#Region " +++ UserDefinedAddressValidationManger +++ "

    ''' <summary>
    ''' Unlike GeoCodeUSAddress, this request also carries Country, and the caller chooses the
    ''' validator through dbName and ServiceName rather than through configuration. CompanyName is
    ''' sent as FirmName. Because the request is built inside the Try, a failure while reading the
    ''' setup parameters is reported the same way as a failed call.
    ''' </summary>
    Public Shared Function GetValidatedAddressFromUserDefinedValidator(ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                              ByVal AddressLine3 As String, ByVal AddressLine4 As String, ByVal City As String, _
                                              ByVal State As String, ByVal Country As String, ByVal PostalCode As String, ByVal CompanyName As String, ByVal UserNeedInfo As String, _
                                              ByVal dbName As String, ByVal ServiceName As String) As UserDefinedAddressValidationResponse
        Try
            'Initialize() not needed, one interface
            Dim _userdefinedaddressvalidationrequest As New UserDefinedAddressValidationRequest
            With _userdefinedaddressvalidationrequest

                .CDQPSetupInfo = GetAdressValidatorSetupInfo()
                .AddressLine1 = AddressLine1
                .AddressLine2 = AddressLine2
                .AddressLine3 = AddressLine3
                .AddressLine4 = AddressLine4
                .City = City
                .State = State
                .PostalCode = PostalCode
                .FirmName = CompanyName
                .UserNeedColumnNames = UserNeedInfo
                .UserDefinedAddressValidatorDBName = dbName
                .UserDefinedAddressValidatorServiceName = ServiceName
                .Country = Country

            End With

            Dim _userdefinedaddressvalidationresponse As UserDefinedAddressValidationResponse
            ' CType throws InvalidCastException when the current delivery strategy does not
            ' implement ISynchronousMessageProcessor; the Catch below turns that into an
            ' UnableToValidate response.
            _userdefinedaddressvalidationresponse = CType(App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(_userdefinedaddressvalidationrequest)
            Return _userdefinedaddressvalidationresponse

        Catch ex As Exception

            Return CustomAddressValidatorResponse(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This is the failure shape: Status "F", StatusCode "UnableToValidate" and the exception
    ''' message as StatusDescription, with all other fields left at their defaults. It uses the same
    ''' StatusCode as ValidateAddressManager's error response.
    ''' </summary>
    Private Shared Function CustomAddressValidatorResponse(ByVal Message As String) As UserDefinedAddressValidationResponse
        Dim CDQPGeoCodeResponse As New UserDefinedAddressValidationResponse
        With CDQPGeoCodeResponse
            .Status = "F"
            .StatusCode = "UnableToValidate"
            .StatusDescription = Message
        End With
        Return CDQPGeoCodeResponse
    End Function

    ''' <summary>
    ''' Reads the same UNIVERSAL_ADDRESS keys on each call as the setup builders in
    ''' GeoCodingAddressManager and ValidateAddressManager. Changing a key in one of them without
    ''' the others lets these paths run with different settings.
    ''' </summary>
    Private Shared Function GetAdressValidatorSetupInfo() As CDQPSetup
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

#End Region
End Class
End Namespace

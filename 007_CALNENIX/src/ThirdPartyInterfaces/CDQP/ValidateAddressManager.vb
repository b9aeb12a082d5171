' Validates an address through the interface configured for its country, using a
' country-to-interface table built on first use. ValidateAddress loads the table once through
' Initialize and GetCountriesWithAddressInterface, resolves the country to an interface code and
' dispatches on it. UNIVERSAL_ADDRESS sends a ValidateAddressRequest through the synchronous
' message processor, NONE echoes the input back, and anything else, including no entry, yields a
' Status "F" response. The shared table and its flag are written only by the synchronized
' Initialize; after that every call reads them without locking.
Imports System.Runtime.CompilerServices
Imports CALNENIX.API.Core
Imports CALNENIX.Server.CDQP.Messages.UniversalAddress
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.Messaging
Imports CALNENIX.Enumerations

Namespace ThirdPartyInterfaces.CDQP
Public Class ValidateAddressManager


    ' ===========================================================================================
    ' Variable Declaration
    ' ===========================================================================================
    Shared _IsInitialized As Boolean
    ''' <summary>
    ''' Maps country code to interface code and is built once from the ApplicationCountries
    ''' collection. It stays Nothing if that search returns no rows.
    ''' </summary>
    Shared _AddressInterfaceHandlers As Hashtable

    ' ===========================================================================================
    ' Constants.
    ' Only one interface is currently being used.
    ' ===========================================================================================
    Const Const_CDQP_UniversalAddress_Interface_Code As String = "UNIVERSAL_ADDRESS"

#Region " +++ Account Address Validator +++ "

    ''' <summary>
    ''' The lookup needs BaseCountryCode: when it is empty no interface is resolved, and the call
    ''' returns "Interface  is not valid" even if Country is set. For example, BaseCountryCode "USA"
    ''' with Country "" gives Country "USA"; if the table maps "USA" to UNIVERSAL_ADDRESS, the
    ''' request is sent with Country "USA".
    ''' </summary>
    Public Shared Function ValidateAddress(ByVal BaseCountryCode As String, ByVal CompanyName As String, ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                              ByVal AddressLine3 As String, ByVal AddressLine4 As String, ByVal City As String, _
                                              ByVal State As String, ByVal PostalCode As String, ByVal Country As String) As ValidateAddressResponse
        ' -------------------------------------------------------------------------------------------
        '  Declaration.
        ' -------------------------------------------------------------------------------------------
        Dim _addressinterfacehandler As String = String.Empty

        ' The flag is checked here without a lock and again inside Initialize, so concurrent first
        ' calls load the table only once. Initialize runs outside the Try below, so a search
        ' failure during loading reaches the caller as an exception rather than as a Status "F"
        ' response.
        If _IsInitialized = False Then
            ' ValidateAddressManager class object is used for performing Geo Coding. 
            ' So a cache is maintained in this class to store the list of internal Countries along with this Country's intermediary system code. 
            Initialize()
        End If

        ' If "Country" is not in the argument list, then cache is checked for the "Country" value.
        ' If the particular "Country" is available, then the corresponding intermediary system code associated with this country is 
        ' retrieved from the cache
        If String.IsNullOrEmpty(BaseCountryCode) = False Then
            If String.IsNullOrEmpty(Country) Then Country = BaseCountryCode  ' In Single country scenario when the Country code is not being passed

            ' The lookup uses the key's equality, so Country must equal a COUNTRY_CODE value as
            ' the search returned it. A Nothing table, left by a search with no rows, behaves like
            ' a missing entry.
            If _AddressInterfaceHandlers IsNot Nothing AndAlso _AddressInterfaceHandlers.Contains(Country) = True Then
                ' Retrieving the intermediary system code corresponding to the process code
                _addressinterfacehandler = CType(_AddressInterfaceHandlers(Country), String)
            End If
        End If

        ' The retrieved intermediary system code determines the interface to be used.
        Try
            ' An empty handler skips the Select and falls through to the invalid-interface
            ' response. Handler codes other than the two cases also fall through; for example,
            ' "OTHER" produces "Interface OTHER is not valid".
            If String.IsNullOrEmpty(_addressinterfacehandler) = False Then
                Select Case _addressinterfacehandler
                    Case Const_CDQP_UniversalAddress_Interface_Code
                        ' Calling address validate for Geo Coding
                        Return ProcessUniversalAddress_Validate(AddressLine1, AddressLine2, AddressLine3, AddressLine4, City, _
                                                            State, PostalCode, Country, CompanyName)

                    Case "NONE"
                        Return CDQPResponse_NoValidate(AddressLine1, AddressLine2, AddressLine3, AddressLine4, City, State, PostalCode, Country, CompanyName)
                End Select
            End If

            ' For NONE address validator the addressvalidationrequest is not raised and the response always comes as success and we bypass the request and set the response as success and return
            ' This has subsequently solved the issue of superproduct exception

        Catch ex As Exception
            ' Exceptions from the UNIVERSAL_ADDRESS path, such as parameter reads, the processor
            ' cast or ProcessSync, become an UnableToValidate response carrying the message.
            Return CustomCDQPResponse(ex.Message)
        End Try

        Return CustomCDQPResponse("Interface " + _addressinterfacehandler + " is not valid")

    End Function

    ''' <summary>
    ''' Synchronized on a shared method locks on the class type, so only one thread builds the
    ''' table. The flag is set only after the table is assigned, so if
    ''' GetCountriesWithAddressInterface throws, the flag stays False and the next call retries. A
    ''' table that came back Nothing is kept, and the search is not repeated for the life of the
    ''' process.
    ''' </summary>
    <MethodImpl(MethodImplOptions.Synchronized)>
    Private Shared Sub Initialize()

        If _IsInitialized = True Then Return

        _AddressInterfaceHandlers = GetCountriesWithAddressInterface()

        _IsInitialized = True

    End Sub


    ''' <summary>
    ''' Queries the ApplicationCountries collection for rows with a non-empty ADDRESS_INTERFACE and
    ''' returns a table of COUNTRY_CODE to ADDRESS_INTERFACE, or Nothing when no row matches.
    ''' Hashtable.Add throws ArgumentException on a repeated COUNTRY_CODE, so two rows for one
    ''' country make loading fail.
    ''' </summary>
    Private Shared Function GetCountriesWithAddressInterface() As Hashtable
        ' -------------------------------------------------------------------------------------------
        '  Declaration
        ' -------------------------------------------------------------------------------------------
        Dim so As SearchObject
        Dim sp As SearchProperty
        Dim countrieswithaddressinterface As Hashtable

        ' -------------------------------------------------------------------------------------------
        '  Defining Search Parameters.
        ' -------------------------------------------------------------------------------------------
        so = New SearchObject("STARTUP", "STARTUP")
        so.Target = GetCollection("STARTUP", "STARTUP", NamespaceEnum.ApplicationInfo, "ApplicationCountries")
        so.EnforceLimits = False
        ' When the target arrives with parameters already defined, the first one is kept out of
        ' the query, so the filter added below decides which rows come back.
        If so.Parameters.Count > 0 Then so.Parameters(0).UseInQuery = False

        sp = New SearchProperty("ADDRESS_INTERFACE")
        sp.UseInQuery = True
        sp.ShowInResults = True
        sp.Operator = QueryOperatorEnum.IsNotEmpty
        so.Parameters.Add(sp)

        ' COUNTRY_CODE is returned as a column for use as the table key but does not restrict the
        ' query.
        sp = New SearchProperty("COUNTRY_CODE")
        sp.UseInQuery = False
        sp.ShowInResults = True
        so.Parameters.Add(sp)

        ' ------------------------------------------------------------------------------------------
        '  Searching for Countries which have Address Interfaces
        ' ------------------------------------------------------------------------------------------
        so.Search()


        ' ------------------------------------------------------------------------------------------
        '  Fetching all the Countries which have Address Interfaces & Caching them
        ' ------------------------------------------------------------------------------------------
        If so.Results.Table.Rows.Count > 0 Then

            countrieswithaddressinterface = New Hashtable()

            For Each dr As DataRow In so.Results.Table.Rows
                ' Rows with a null ADDRESS_INTERFACE are skipped, as a second guard beside the
                ' IsNotEmpty filter.
                If dr.IsNull("ADDRESS_INTERFACE") = False Then
                    countrieswithaddressinterface.Add(dr("COUNTRY_CODE"), dr("ADDRESS_INTERFACE"))
                End If
            Next

            Return countrieswithaddressinterface

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' This failure shape is shared by every error path here: Status "F", StatusCode
    ''' "UnableToValidate" and the message as StatusDescription.
    ''' </summary>
    Private Shared Function CustomCDQPResponse(ByVal Message As String) As ValidateAddressResponse
        dim cdqpvalidateaddressresponse as new validateaddressresponse

        with cdqpvalidateaddressresponse
            .Status = "F"
            .StatusCode = "UnableToValidate"
            .StatusDescription = Message
        end with

        return cdqpvalidateaddressresponse
    End function
    ''' <summary>
    ''' Echoes the caller's address back as the validated result without contacting any service.
    ''' State is returned as StateProvince, and CompanyName is not copied.
    ''' </summary>
    Private Shared Function CDQPResponse_NoValidate(ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal AddressLine3 As String, ByVal AddressLine4 As String, _
                                                    ByVal City As String, ByVal State As String, ByVal PostalCode As String, _
                                                    ByVal Country As String, ByVal CompanyName As String) As ValidateAddressResponse
        dim cdqpvalidateaddressresponse as new validateaddressresponse

        with cdqpvalidateaddressresponse
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .AddressLine3 = AddressLine3
            .AddressLine4 = AddressLine4
            .City = City
            .StateProvince = State
            .PostalCode = PostalCode
            .Country = Country

            'not setting Addressstatuscode and AddressStatus
        end with

        return cdqpvalidateaddressresponse

    End Function
    Private Shared Function ProcessUniversalAddress_Validate(ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                              ByVal AddressLine3 As String, ByVal AddressLine4 As String, ByVal City As String, _
                                              ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal CompanyName As String) As ValidateAddressResponse

        Dim _validateaddressrequest As New ValidateAddressRequest
        Dim _validateaddressresponse As ValidateAddressResponse

        With _validateaddressrequest

            ' The setup comes from the UNIVERSAL_ADDRESS parameters on every request; the country
            ' table is the only thing this class caches.
            .CDQPSetupInfo = GetCDQPSetupInfo()
            .FirmName = CompanyName
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .AddressLine3 = AddressLine3
            .AddressLine4 = AddressLine4
            .City = City
            .State = State
            .PostalCode = PostalCode
            .Country = Country

        End With

        ' Returns the ProcessSync result unchanged. When the delivery strategy does not implement
        ' ISynchronousMessageProcessor, the InvalidCastException raised here is caught in
        ' ValidateAddress.
        _validateaddressresponse = CType(App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(_validateaddressrequest)

        Return _validateaddressresponse

    End Function

    ''' <summary>
    ''' Builds connection, account, output casing, USA strictness, DPV condition and USA_PERFORM*
    ''' settings from UNIVERSAL_ADDRESS, using the same keys the other address managers read.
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


#End Region

End Class
End Namespace

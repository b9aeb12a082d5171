' Sends a duplicate-matching request for one customer record through the application's synchronous
' message processor and returns the matches it gets back. DuplicateMatch is the public entry and
' hands every argument unchanged to ProcessDuplicateMatching_Validate. That method copies them
' into a DuplicateMatchingRequest, attaches connection settings from GetCDQPSetupInfo and calls
' ProcessSync. Any exception on that path is turned by CustomCDQPResponse into a response shaped
' like a single match, so callers get a response object rather than an exception. The settings are
' built from the ADVANCE_DUP_MATCH interface parameters for each request and are not kept between
' calls.
Imports CALNENIX.Server.CDQP.Messages.DuplicateMatching
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.Messaging
Imports CALNENIX.Enumerations

Namespace ThirdPartyInterfaces.CDQP
Public Class DuplicateMatchingManager

    ' ===========================================================================================
    ' Variable Declaration
    ' ===========================================================================================
    Shared _IsInitialized As Boolean
    Shared _DuplicateMatchingHandlers As Hashtable

    ' ===========================================================================================
    ' Constants.
    ' Only one interface is currently being used.
    ' ===========================================================================================
    Const Const_CDQP_DuplicateMatching_Interface_Code As String = "ADVANCE_DUP_MATCH"


#Region " +++ Account Address Generate Duplicate Match Key +++ "

    ''' <summary>
    ''' Returns whatever ProcessSync produces for the record. Errors from reading parameters, from
    ''' the cast to ISynchronousMessageProcessor or from the call itself all land in the Catch. For
    ''' example, a delivery strategy that does not implement that interface makes CType throw
    ''' InvalidCastException, and the caller gets a one-record response carrying that exception's
    ''' message.
    ''' </summary>
    Public Shared Function DuplicateMatch(ByVal MasterCustomerId As String, ByVal SubCustomerId As String, _
                                          ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                          ByVal AddressLine3 As String, ByVal AddressLine4 As String, _
                                          ByVal City As String, ByVal State As String, ByVal PostalCode As String, _
                                          ByVal Country As String, ByVal FirmName As String, ByVal EmailAddress As String, _
                                          ByVal JobTitle As String, ByVal PersonalLine As String, ByVal MailStop As String, _
                                          ByVal NamePrefix As String, ByVal FirstName As String, ByVal MiddleName As String, _
                                          ByVal LastName As String, ByVal NameSuffix As String, ByVal RecordType As String, ByVal Option1 As String, _
                                          ByVal Option2 As String, ByVal Option3 As String, ByVal Option4 As String, _
                                          ByVal Option5 As String) As DuplicateMatchingResponse
        Try
            'Initialize() not used, One Interface, see above comments
            Return ProcessDuplicateMatching_Validate(MasterCustomerId, SubCustomerId, _
                                                     AddressLine1, AddressLine2, AddressLine3, AddressLine4, _
                                                     City, State, PostalCode, Country, _
                                                     FirmName, EmailAddress, JobTitle, PersonalLine, MailStop, NamePrefix, _
                                                     FirstName, MiddleName, LastName, NameSuffix, RecordType, Option1, Option2, Option3, Option4, Option5)

        Catch ex As Exception
            ' A failure therefore looks like one match with MatchScore "0" and the exception
            ' message as its MatchRecordType; no other field of the response is set.
            Return CustomCDQPResponse(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the error shape described above. It runs inside the Catch of DuplicateMatch, so an
    ''' exception raised here is not caught and reaches the caller. It relies on a new
    ''' DuplicateMatchingResponse already holding a DuplicateRecords collection to add to.
    ''' </summary>
    Private Shared Function CustomCDQPResponse(ByVal Message As String) As DuplicateMatchingResponse
        Dim CDQPValidateAddressResponse As New DuplicateMatchingResponse
        Dim DuplicateRecord As New DuplicateRecord
        With DuplicateRecord
            .MatchScore = "0"
            .MatchRecordType = Message
        End With
        CDQPValidateAddressResponse.DuplicateRecords.Add(DuplicateRecord)
        Return CDQPValidateAddressResponse
    End Function
    ''' <summary>
    ''' Maps the arguments one-to-one onto the request properties of the same name, with no trimming
    ''' or validation, so empty or Nothing values pass through as they are. The ProcessSync result
    ''' is returned without inspection.
    ''' </summary>
    Private Shared Function ProcessDuplicateMatching_Validate(ByVal MasterCustomerId As String, ByVal SubCustomerId As String, _
                                            ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
                                            ByVal AddressLine3 As String, ByVal AddressLine4 As String, _
                                            ByVal City As String, ByVal State As String, ByVal PostalCode As String, _
                                            ByVal Country As String, ByVal FirmName As String, ByVal EmailAddress As String, _
                                            ByVal JobTitle As String, ByVal PersonalLine As String, ByVal MailStop As String, _
                                            ByVal NamePrefix As String, ByVal FirstName As String, ByVal MiddleName As String, _
                                            ByVal LastName As String, ByVal NameSuffix As String, ByVal RecordType As String, ByVal Option1 As String, ByVal Option2 As String, _
                                            ByVal Option3 As String, ByVal Option4 As String, ByVal Option5 As String) As DuplicateMatchingResponse

        Dim request As New DuplicateMatchingRequest
        Dim response As DuplicateMatchingResponse

        With request
            ' The setup is built anew for each request rather than kept in a field.
            .CDQPSetupInfo = GetCDQPSetupInfo()
            .MasterCustomerId = MasterCustomerId
            .SubCustomerId = SubCustomerId
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .AddressLine3 = AddressLine3
            .AddressLine4 = AddressLine4
            .City = City
            .State = State
            .PostalCode = PostalCode
            .Country = Country
            .FirmName = FirmName
            .EmailAddress = EmailAddress
            .JobTitle = JobTitle
            .PersonalLine = PersonalLine
            .MailStop = MailStop
            .NamePrefix = NamePrefix
            .FirstName = FirstName
            .MiddleName = MiddleName
            .LastName = LastName
            .NameSuffix = NameSuffix
            .RecordType = RecordType
            .Option1 = Option1
            .Option2 = Option2
            .Option3 = Option3
            .Option4 = Option4
            .Option5 = Option5
        End With

        ' The cast throws InvalidCastException when the current delivery strategy does not
        ' implement ISynchronousMessageProcessor; that exception reaches the Catch in
        ' DuplicateMatch.
        response = CType(App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(request)
        Return response

    End Function

    ''' <summary>
    ''' Collects host, port, connection type, timeout and account credentials from the
    ''' ADVANCE_DUP_MATCH parameter set. Unlike the address managers, it reads none of the USA_* or
    ''' OUTPUTCASING settings. Its only other value is the dedup service name from the application
    ''' runtime parameters.
    ''' </summary>
    Private Shared Function GetCDQPSetupInfo() As CDQPSetup
        Dim objSetupInfo As New CDQPSetup

        With objSetupInfo
            .Host = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "HOST")
            .Port = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "PORT")
            .ConnectionType = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "CONNECTION_TYPE")
            .ConnectionTimeout = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "CONNECTION_TIMEOUT")
            .AccountId = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "ACCOUNT_ID")
            .AccountPassword = InterfaceParameters.GetParamValue(Const_CDQP_DuplicateMatching_Interface_Code, "ACCOUNT_PASSWORD")

            .DedupCDQPServiceName = App.ApplicationRuntimeParameters.DedupCDQPService

        End With

        Return objSetupInfo
    End Function

#End Region
End Class
End Namespace

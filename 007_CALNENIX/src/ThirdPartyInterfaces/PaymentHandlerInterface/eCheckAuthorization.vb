' Collects the details of an electronic check payment into one authorization request, checks them,
' looks up the configured payment handler and merchant parameters, and sends the request
' synchronously through the application's current delivery strategy. Callers set the write-only
' properties, optionally add name/value pairs with AddToExtendData, and then call Process. Process
' returns a status text and hands back the response through its ByRef argument. Every write-only
' property writes straight into the one request object held per instance, so values stay in place
' across repeated Process calls. Validation gaps, configuration gaps and exceptions all come back
' as returned text rather than being thrown.
Imports CALNENIX.Server.UniversalPaymentHandler.Messages


Namespace ThirdPartyInterfaces.PaymentHandlerInterface
Public Class eCheckAuthorization

    ''' <summary>
    ''' The single request built up by the setters and sent by Process; Process also fills its
    ''' htPaymentHandler and htMerchant tables before sending.
    ''' </summary>
    Private oRequestMessage As eCheckAuthorizationRequest = New eCheckAuthorizationRequest()
    ''' <summary>
    ''' Stays Nothing until AddToExtendData is first called with a non-empty name, so a request with
    ''' no extra pairs is sent with ExtendedData set to Nothing.
    ''' </summary>
    Private _ExtendedData As IDictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Checks run in a fixed order: handler name present, input validation, merchant id present,
    ''' handler configured, merchant configured. Only the path that reaches the send returns exactly
    ''' "SUCCESS". Every other path returns an "Error"-prefixed text or the bare list of validation
    ''' messages. oResponseMessage is assigned only on that success path.
    ''' </summary>
    Public Function Process(ByRef oResponseMessage As Response) As String

        Dim strProcessStatus As String = ""

        Try

            ' Handler parameters are loaded before validation runs, so a handler name of " "
            ' (length 1) passes here and is looked up, then fails later with "Payment Handler is
            ' missing."
            If oRequestMessage.PaymentHandler.Length > 0 Then
                oRequestMessage.htPaymentHandler = [Global].InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
            Else
                strProcessStatus = "Error: Receipt type used is not associated with any payment handler"
                Return strProcessStatus
            End If

            ' strProcessStatus is still empty here, which ValidateParameterValues relies on to
            ' decide whether anything was appended.
            If Not ValidateParameterValues(strProcessStatus) Then
                Return strProcessStatus
            End If

            If oRequestMessage.MerchantID.Length > 0 Then
                ' Merchant details are looked up under the handler name, so the same merchant id
                ' can have different settings per handler.
                oRequestMessage.htMerchant = [Global].InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
            Else
                strProcessStatus = "Error: Receipt type used is not associated with any merchant logon"
                Return strProcessStatus
            End If

            ' An empty table means the handler name was set but has no parameters configured.
            If oRequestMessage.htPaymentHandler.Count < 1 Then
                strProcessStatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                Return strProcessStatus
            End If

            If oRequestMessage.htMerchant.Count < 1 Then
                strProcessStatus = "Error: Merchant logon/id associated with this receipt type  has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"
                Return strProcessStatus
            End If

            ' Extended data is attached only now, so pairs added after the setters but before
            ' Process are still included.
            oRequestMessage.ExtendedData = _ExtendedData
            ' If the delivery strategy does not implement ISynchronousMessageProcessor, or the
            ' reply is not a Response, the cast throws and the Catch below returns the cast error
            ' as text.
            oResponseMessage = CType(CType([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Response)
            ' "SUCCESS" means the request was sent and a reply came back; the authorization
            ' outcome itself is in oResponseMessage.
            strProcessStatus = "SUCCESS"

        Catch ex As Exception
            ' Uses "Error : " with a space before the colon, unlike the "Error: " texts returned
            ' above.
            strProcessStatus = "Error : " & ex.Message
        End Try

        Return strProcessStatus

    End Function

    ''' <summary>
    ''' Appends one newline-terminated message per problem to oStatus and returns True only when
    ''' nothing was appended. For example, a missing city and state give two lines and False.
    ''' </summary>
    Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean

        ' The name counts as missing only when both parts are empty; either one alone is enough.
        If String.IsNullOrEmpty(oRequestMessage.CustomerLastName) AndAlso String.IsNullOrEmpty(oRequestMessage.CustomerFirstName) Then
            oStatus = oStatus & "Account holder's name is missing." & Environment.NewLine
        End If
        ' Address fields are trimmed, so whitespace-only values count as missing.
        If oRequestMessage.CustomerStreetLine1.Trim() = "" Then oStatus = oStatus & "Account holder's street address is missing." & Environment.NewLine
        If oRequestMessage.CustomerCity.Trim() = "" Then oStatus = oStatus & "Account holder's city is missing." & Environment.NewLine
        If oRequestMessage.CustomerState.Trim() = "" Then oStatus = oStatus & "Account holder's state is missing." & Environment.NewLine
        If oRequestMessage.CustomerPostalCode.Trim() = "" Then oStatus = oStatus & "Account holder's postal code is missing." & Environment.NewLine
        If oRequestMessage.CustomerCountry.Trim() = "" Then oStatus = oStatus & "Account holder's country is missing." & Environment.NewLine

        If String.IsNullOrEmpty(oRequestMessage.RoutingNumber) Then oStatus = oStatus & "Bank routing number is missing." & Environment.NewLine
        If String.IsNullOrEmpty(oRequestMessage.AccountNumber) Then oStatus = oStatus & "Bank account number is missing." & Environment.NewLine

        ' Only this handler needs check number, check type and identity data.
        If oRequestMessage.PaymentHandler = "VERISIGN" Then

            If String.IsNullOrEmpty(oRequestMessage.CheckNumber) Then oStatus = oStatus & "Check number is missing." & Environment.NewLine
            If String.IsNullOrEmpty(oRequestMessage.CheckType) Then
                oStatus = oStatus & "Check type is missing." & Environment.NewLine
            Else
                ' For type "C" a tax id in SSN is required. For "P", an SSN suffices; without one,
                ' a license number is needed, plus its state code. For example, "P" with no SSN,
                ' license "X" and no state code gives only the state-code message. Other type
                ' values get no identity check.
                If oRequestMessage.CheckType = "C" Then
                    If String.IsNullOrEmpty(oRequestMessage.SSN) Then oStatus = oStatus & "Federal tax ID is missing." & Environment.NewLine
                Else
                    If oRequestMessage.CheckType = "P" Then
                        If String.IsNullOrEmpty(oRequestMessage.SSN) Then
                            If String.IsNullOrEmpty(oRequestMessage.DriverLicenseNumber) Then
                                oStatus = oStatus & "Driver license number is missing." & Environment.NewLine
                            Else
                                If String.IsNullOrEmpty(oRequestMessage.DriverLicenseStateCode) Then
                                    oStatus = oStatus & "Driver license state code is missing." & Environment.NewLine
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' An amount that was never set stays at the Decimal default of 0 and is rejected here.
        If oRequestMessage.TransactionAmount <= 0 Then oStatus = oStatus & "Transaction amount is missing or it has invalid amount." & Environment.NewLine
        If oRequestMessage.PaymentHandler.Trim() = "" Then oStatus = oStatus & "Payment Handler is missing." & Environment.NewLine
        If oRequestMessage.MerchantID.Trim() = "" Then oStatus = oStatus & "Merchant Id is missing." & Environment.NewLine
        If oRequestMessage.MerchantLogon.Trim() = "" Then oStatus = oStatus & "Merchant Logon is missing." & Environment.NewLine

        ' Any appended message makes validation fail, so no warning-only messages can be added
        ' here without blocking the send.
        If oStatus = "" Then
            Return True
        Else
            Return False
        End If

    End Function

#Region "Setters"

    Public WriteOnly Property CustomerFirstName As String
        Set(ByVal value As String)
            oRequestMessage.CustomerFirstName = value
        End Set
    End Property

    Public WriteOnly Property CustomerLastName As String
        Set(ByVal value As String)
            oRequestMessage.CustomerLastName = value
        End Set
    End Property

    Public WriteOnly Property CustomerStreetAddressLine1 As String
        Set(ByVal value As String)
            oRequestMessage.CustomerStreetLine1 = value
        End Set
    End Property

    Public WriteOnly Property CustomerStreetAddressLine2 As String
        Set(ByVal value As String)
            oRequestMessage.CustomerStreetLine2 = value
        End Set
    End Property

    Public WriteOnly Property CustomerCity As String
        Set(ByVal value As String)
            oRequestMessage.CustomerCity = value
        End Set
    End Property

    Public WriteOnly Property CustomerState As String
        Set(ByVal value As String)
            oRequestMessage.CustomerState = value
        End Set
    End Property

    Public WriteOnly Property CustomerPostalCode As String
        Set(ByVal value As String)
            oRequestMessage.CustomerPostalCode = value
        End Set
    End Property

    Public WriteOnly Property CustomerCountry As String
        Set(ByVal value As String)
            oRequestMessage.CustomerCountry = value
        End Set
    End Property

    Public WriteOnly Property CustomerEMail As String
        Set(ByVal value As String)
            oRequestMessage.CustomerEMail = value
        End Set
    End Property

    Public WriteOnly Property CustomerPhone As String
        Set(ByVal value As String)
            oRequestMessage.CustomerPhone = value
        End Set
    End Property

    Public WriteOnly Property CustomerIPAddress As String
        Set(ByVal value As String)
            oRequestMessage.CustomerIPAddress = value
        End Set
    End Property

    Public WriteOnly Property PaymentHandler As String
        Set(ByVal value As String)
            oRequestMessage.PaymentHandler() = value
        End Set
    End Property

    Public WriteOnly Property MerchantLogon As String
        Set(ByVal value As String)
            oRequestMessage.MerchantLogon = value
        End Set
    End Property

    Public WriteOnly Property MerchantID As String
        Set(ByVal value As String)
            oRequestMessage.MerchantID = value
        End Set
    End Property

    Public WriteOnly Property RoutingNumber As String
        Set(ByVal value As String)
            oRequestMessage.RoutingNumber = value
        End Set
    End Property

    Public WriteOnly Property AccountNumber As String
        Set(ByVal value As String)
            oRequestMessage.AccountNumber = value
        End Set
    End Property

    Public WriteOnly Property AccountType As String
        Set(ByVal value As String)
            oRequestMessage.AccountType = value
        End Set
    End Property

    Public WriteOnly Property CheckNumber As String
        Set(ByVal value As String)
            oRequestMessage.CheckNumber = value
        End Set
    End Property

    Public WriteOnly Property CheckType As String
        Set(ByVal value As String)
            oRequestMessage.CheckType = value
        End Set
    End Property

    Public WriteOnly Property DriverLicenseNumber As String
        Set(ByVal value As String)
            oRequestMessage.DriverLicenseNumber = value
        End Set
    End Property

    Public WriteOnly Property DriverLicenseStateCode As String
        Set(ByVal value As String)
            oRequestMessage.DriverLicenseStateCode = value
        End Set
    End Property

    Public WriteOnly Property SSN As String
        Set(ByVal value As String)
            oRequestMessage.SSN = value
        End Set
    End Property

    Public WriteOnly Property BirthDate As Date
        Set(ByVal value As Date)
            oRequestMessage.BirthDate = value
        End Set
    End Property

    Public WriteOnly Property TransactionAmount As Decimal
        Set(ByVal value As Decimal)
            oRequestMessage.TransactionAmount = value
        End Set
    End Property

    Public WriteOnly Property CalnenixReferenceCode As String
        Set(ByVal value As String)
            oRequestMessage.CalnenixReferenceCode = value
        End Set
    End Property

    Public WriteOnly Property CalnenixCustomerIDReference As String
        Set(ByVal value As String)
            oRequestMessage.CalnenixCustomerIDReference = value
        End Set
    End Property

    Public WriteOnly Property CalnenixOrderNoReference As String
        Set(ByVal value As String)
            oRequestMessage.CalnenixOrderNoReference = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the user id from the application context each time it is accessed.
    ''' </summary>
    Private ReadOnly Property CalnenixUser As String
        Get
            Return [Global].App.Context.UserId
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A null or empty name is silently ignored. The dictionary is created on first use.
    ''' </summary>
    Public Sub AddToExtendData(ParamName As String, ParamValue As String)

        If Not String.IsNullOrEmpty(ParamName) Then
            If _ExtendedData Is Nothing Then
                _ExtendedData = New Dictionary(Of String, String)
            End If

            ' Adding an existing name replaces its value, so the last call for a name wins.
            If _ExtendedData.ContainsKey(ParamName) Then
                _ExtendedData(ParamName) = ParamValue
            Else
                _ExtendedData.Add(ParamName, ParamValue)
            End If
        End If

    End Sub

End Class
End Namespace

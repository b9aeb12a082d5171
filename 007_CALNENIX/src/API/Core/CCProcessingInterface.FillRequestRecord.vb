' Fills a credit card request/answer business object with customer, address, card, amount and
' status values. The single method writes every field through late binding on the object passed
' in, normalising input on the way: it shortens the address, strips dashes from the postal code,
' stores masked and partial card numbers, fills a default currency and payor details, and splits
' the cardholder name into first and last names. It also supplies a default status and client IP
' address, and briefly unlocks two insert-read-only schema columns to write answer data.
Imports System.Data.SqlClient
Imports CALNENIX.Common
Imports CALNENIX.CustomerLib
Imports System.Linq
Imports System.Net

Namespace API.Core
    Partial Public Class CCProcessingInterface
        Implements ICCProcessingInterface

        ''' <summary>
        ''' Mutates the object passed in rather than returning a new one. Empty or zero optional
        ''' inputs leave the matching properties untouched. Several parameters are reassigned
        ''' locally as defaults are resolved, so later steps see the resolved values.
        ''' </summary>
        Private Sub FillCreditCardRequestRecord(ByRef CreditCardReqAnswer As IBusinessObject, ByVal OrgID As String,
                                                ByVal OrgUnitID As String,
                                                ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer,
                                                ByVal AddressLine1 As String,
                                                ByVal City As String, ByVal State As String, ByVal Zip As String,
                                                ByVal Country As String,
                                                ByVal Batch As String, ByVal ReceiptNumber As Long,
                                                ByVal OriginalReceiptNumber As Long, ByVal VoucherNumber As Long,
                                                ByVal CCNumber As String, ByVal CCExpirationDate As DateTime,
                                                ByVal CCName As String,
                                                ByVal CCStartDate As DateTime, ByVal CCIssuerNumber As Integer,
                                                ByVal ActualAmount As Double, ByVal BaseAmount As Double,
                                                ByVal CurrencyCode As String, ByVal PaymentHandler As String,
                                                ByVal MerchantId As String, ByVal ReqTypeCode As String,
                                                ByVal ReqStatusCode As String, ByVal SettlementNumber As Integer,
                                                ByVal ApprovedFlag As Boolean,
                                                ByVal LogMessage As String, ByVal CCAuthorization As String,
                                                ByVal OriginalAuthReference As String, ByVal OriginalAuthToken As String,
                                                ByVal OriginalCCAuthRequestType As String, ByVal Application As String,
                                                ByVal CustomerIpAddress As String, ByVal SessionID As String,
                                                ByVal CusCreditCardProfile As Long, ByVal LabelName As String,
                                                ByVal FirstName As String, ByVal LastName As String,
                                                ByVal Email As String, ByVal PhoneNumber As String,
                                                ByVal AnsTimeStamp As DateTime, ByVal AuthReference As String, ByVal CardType As String)
            Dim uclCustomer As IBusinessObject = Nothing


            ' Casting to Object makes every member access below late-bound, so property names are
            ' resolved at run time on the actual business object type.
            With CType(CreditCardReqAnswer, Object)
                .OrganizationId = OrgID
                .OrganizationUnitId = OrgUnitID
                .MasterCustomerId = MasterCustomerId
                .SubCustomerId = SubCustomerId
                .Requester = .AddModOperatorAlias
                ' Only the first 30 characters are kept; a 42-character street line is stored as
                ' its first 30 characters, and null or empty values pass through unchanged.
                If Not String.IsNullOrEmpty(AddressLine1) Then
                    If AddressLine1.Length > 30 Then
                        AddressLine1 = AddressLine1.Substring(0, 30)
                    End If
                End If
                .Address1 = AddressLine1
                .City = City
                .State = State
                ' A ZIP+4 value such as "12345-6789" is stored as "123456789".
                If Not String.IsNullOrEmpty(Zip) Then
                    Zip = Zip.Replace("-", String.Empty)
                End If
                .PostalCode = Zip
                .CountryCode = Country
                .CountryDescription = Country
                .Batch = Batch
                ' Receipt, original receipt and voucher numbers of zero or below are treated as
                ' absent, leaving whatever the object already holds.
                If (ReceiptNumber > 0) Then
                    .ReceiptNumber = ReceiptNumber
                End If
                If Not String.IsNullOrEmpty(SessionID) Then
                    .SessionID = SessionID
                End If
                If OriginalReceiptNumber > 0 Then
                    .OriginalReceiptNumber = OriginalReceiptNumber
                End If
                If VoucherNumber > 0 Then
                    .VoucherNumber = VoucherNumber
                End If
                ' Card fields are written only when a number is supplied, and only the outputs of
                ' the masking and partial helpers are stored, never the raw number.
                If Not String.IsNullOrEmpty(CCNumber) Then
                    .CCAcctNumber = GetMaskedCreditCardNo(CCNumber)
                    .CCExpirationDate = CCExpirationDate
                    .PartialCCAccountNumber = GetPartialCreditCardNo(CCNumber)
                    ' DateTime.MinValue marks "no start date", so the property is left unset.
                    If CCStartDate > DateTime.MinValue Then
                        .CCStartDate = CCStartDate
                    End If
                    .CCIssuerNumber = CCIssuerNumber
                End If
                .CCName = CCName
                .ActualAmount = ActualAmount
                .BaseAmount = BaseAmount
                ' With no currency passed, the CURRENCY parameter configured for this payment
                ' handler and merchant is used.
                If String.IsNullOrEmpty(CurrencyCode) Then
                    .currencycode = InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "CURRENCY")
                Else
                    .CurrencyCode = CurrencyCode
                End If
                .PaymentHandler = PaymentHandler
                .MerchantId = MerchantId
                ' The payor lookup runs only when no label name is given, and then replaces the
                ' passed first name, last name, phone and email with the customer record's values.
                If String.IsNullOrEmpty(LabelName) Then
                    uclCustomer = Payor(OrgID, OrgUnitID, MasterCustomerId, SubCustomerId)
                    If uclCustomer IsNot Nothing Then
                        LabelName = CType(uclCustomer.GetPropertyValue("LabelName"), String)
                        FirstName = CType(uclCustomer.GetPropertyValue("FirstName"), String)
                        LastName = CType(uclCustomer.GetPropertyValue("LastName"), String)
                        PhoneNumber = CType(uclCustomer.GetPropertyValue("HomePhone"), String)
                        Email = CType(uclCustomer.GetPropertyValue("PrimaryEmailAddress"), String)
                    End If
                End If
                ' An empty cardholder name falls back to the label name, which the name splitting
                ' below depends on.
                If String.IsNullOrEmpty(CCName) Then
                    CCName = LabelName
                    .CCName = CCName
                End If
                .HomePhone = PhoneNumber
                .EmailAddress = Email
                ' A supplied last name is used only if it appears in the cardholder name, compared
                ' case-insensitively; otherwise the last word of the name is taken.
                If (LastName.Length > 0) AndAlso (CCName.ToUpper().Contains(LastName.ToUpper())) Then
                    .LastName = LastName
                Else
                    ' For "John A Smith" the last space is at index 6, the substring of length 12
                    ' - 6 is " Smith", and trimming gives "Smith"; a single-word name becomes the
                    ' whole last name.
                    If CCName.Trim().Contains(" ") Then
                        .LastName = CCName.Trim().Substring(CCName.Trim().LastIndexOf(" "),
                                                            CCName.Trim().Length - CCName.Trim().LastIndexOf(" ")).Trim()
                    Else
                        .LastName = CCName.Trim()
                    End If
                End If
                ' The first name follows the same rule; failing a match, the text before the first
                ' space is used ("John" from "John A Smith") unless the derived last name is the
                ' whole name.
                If (FirstName.Length > 0) AndAlso (CCName.ToUpper().Contains(FirstName.ToUpper())) Then
                    .FirstName = FirstName
                ElseIf (.LastName <> CCName.Trim()) AndAlso (CCName.Trim().Contains(" ")) AndAlso
                       (CCName.Trim().Length > CCName.Trim().IndexOf(" ")) Then
                    .FirstName = CCName.Trim().Substring(0, CCName.Trim().IndexOf(" ")).Trim()
                Else
                    ' When no first name can be derived, the full cardholder name is used, except
                    ' for the VERISIGN handler, which leaves the first name unset.
                    If PaymentHandler <> "VERISIGN" Then
                        .FirstName = CCName
                    End If
                End If
                .ReqTypeCode = ReqTypeCode
                .ReqTimestamp = App.ServerDateTime
                ' A missing status marks a new request and overwrites any passed log message with
                ' the matching default text.
                If String.IsNullOrEmpty(ReqStatusCode) Then
                    ReqStatusCode = "NEW REQUEST"
                    LogMessage = "New Request Submitted."
                End If
                .ReqStatusCode = ReqStatusCode
                .LogMessage = LogMessage
                .ApprovedFlag = ApprovedFlag

                ' The insert-time read-only flag is lifted only around this assignment and then
                ' set to True, not to its prior value, so later inserts see the column as
                ' read-only again.
                If AnsTimeStamp <> DateTime.MinValue Then
                    .Schema.Schema("AnswerTimestamp").IsReadOnly.OnInsert = False 'making write enabled while inserting value.
                    .AnswerTimestamp = AnsTimeStamp
                    .Schema.Schema("AnswerTimestamp").IsReadOnly.OnInsert = True
                End If

                ' Same unlock-write-relock sequence, applied only when an auth reference is
                ' supplied.
                If (Not String.IsNullOrEmpty(AuthReference)) Then
                    .Schema.Schema("AuthReference").IsReadOnly.OnInsert = False 'making write enabled while inserting value.
                    .AuthReference = AuthReference
                    .Schema.Schema("AuthReference").IsReadOnly.OnInsert = True
                End If

                If SettlementNumber <> 0 Then .SettlementNumber = SettlementNumber
                .CCAuthorization = CCAuthorization

                .OriginalAuthReference = OriginalAuthReference
                .OriginalRequestToken = OriginalAuthToken
                .OriginalReqType = OriginalCCAuthRequestType
                .Application = Application
                ' The record's own CreditCardReqAnswerId value is copied into Comments.
                .Comments = .GetPropertyValue("CreditCardReqAnswerId")

                ' Without a client address, the last IPv4 address of the local host is recorded,
                ' falling back to the first address of the host name's entry, so the server's own
                ' address is stored.
                If String.IsNullOrEmpty(CustomerIpAddress) Then
                    Dim ipEntry As System.Net.IPAddress = Array.FindLast(Dns.GetHostEntry(String.Empty).AddressList, Function(address) address.AddressFamily = Sockets.AddressFamily.InterNetwork)
                    If ipEntry IsNot Nothing Then
                        CustomerIpAddress = ipEntry.ToString()
                    Else
                        CustomerIpAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString()
                    End If
                End If
                .CustomerIpAddress = CustomerIpAddress
                .CustomerCreditCardProfileId = CusCreditCardProfile
                ' For pre-sale and pre-auth requests this overrides the original request type set
                ' earlier with the current type and records the amount as the original amount; the
                ' order matters, as this assignment must come last.
                If ReqTypeCode = "PRE-SALE" OrElse ReqTypeCode = "PRE-AUTH" Then
                    .OriginalAcutalAmount = ActualAmount
                    .OriginalReqType = ReqTypeCode
                End If

                .CardType = CardType
            End With
        End Sub
    End Class
End Namespace

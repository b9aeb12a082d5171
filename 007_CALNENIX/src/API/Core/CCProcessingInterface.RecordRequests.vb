' Turns a receipt business object into a credit card or eCheck payment request record, filling the
' record passed in by reference. RecordCreditCardRequest reads the receipt's values first. It then
' picks amounts, status and approval by request type and looks up a primary phone. It hands
' everything to FillCreditCardRequestRecord, using a reduced argument set for CyberSource
' preauthorizations. RecordEcheckRequest sets the record's properties directly through late
' binding. It also masks the federal tax ID and, unless an interface parameter says "N", puts the
' check number in front of the bank account number.
Imports System.Text
Imports System.Net.Mail
Imports CALNENIX.CommunicationLayer
Imports System.Text.RegularExpressions
Imports BusObj = CALNENIX.API.Core

Namespace API.Core
Partial Public Class CCProcessingInterface
    Implements ICCProcessingInterface

#Region " Private methods "

    ''' <summary>
    ''' Used to record credit card requests
    ''' </summary>
    ''' <param name="CreditCardReqAnswer">The credit card request record to fill.</param>
    Private Sub RecordCreditCardRequest(ByRef CreditCardReqAnswer As BusObj.IBusinessObject, ByVal RequestType As Enumerations.CreditCardInfo.RequestType, ByVal PreSettledFlag As Boolean, ByVal Application As String, ByVal FARReceipt As BusObj.IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal AuthReference As String, ByVal CreditCardType As String)

        ' Every receipt value is read and converted before any branching, so a value that CInt,
        ' CLng or CDate cannot convert fails here, before FillCreditCardRequestRecord is reached.
        Dim OrgId As String = (CStr(FARReceipt.GetPropertyValue("OrganizationId")))
        Dim OrgUnitId As String = (CStr(FARReceipt.GetPropertyValue("OrganizationUnitId")))
        Dim MasterCustId As String = (CStr(FARReceipt.GetPropertyValue("MasterCustomerId")))
        Dim SubCustId As Integer = (CInt(FARReceipt.GetPropertyValue("SubCustomerId")))

        Dim Address1 As String = CStr(FARReceipt.GetPropertyValue("CCAddress1"))
        Dim City As String = (CStr(FARReceipt.GetPropertyValue("CCCity")))
        Dim State As String = (CStr(FARReceipt.GetPropertyValue("CCState")))
        Dim PostalCode As String = (CStr(FARReceipt.GetPropertyValue("CCPostalCode")))
        Dim CountryCode As String = (CStr(FARReceipt.GetPropertyValue("CCCountryCode")))

        Dim Batch As String = (CStr(FARReceipt.GetPropertyValue("Batch")))
        Dim ReceiptNumber As Long = (CLng(FARReceipt.GetPropertyValue("ReceiptNumber")))
        Dim SessionNumber As String = (CStr(FARReceipt.GetPropertyValue("SessionID")))
        Dim OrigReceiptNumber As Long = (CLng(FARReceipt.GetPropertyValue("OriginalReceiptNumber")))
        ' InstNumber is never assigned in this method, so the record always receives 0 for it.
        Dim InstNumber As Long

        Dim CCReference As String = (CStr(FARReceipt.GetPropertyValue("CCReferenceDecrypted")))
        Dim CCexpDate As Date = (CDate(FARReceipt.GetPropertyValue("CCExpirationDate")))
        Dim CCountName As String = (CStr(FARReceipt.GetPropertyValue("CCName")))
        Dim CCstartDate As Date = (CDate(FARReceipt.GetPropertyValue("CCStartDate")))
        Dim CCIssueNumber As Integer = (CInt(FARReceipt.GetPropertyValue("CCIssuerNumber")))
        Dim IPAddress As String = (CStr(FARReceipt.GetPropertyValue("IPAddress")))

        Dim CurrencyCode As String = (CStr(FARReceipt.GetPropertyValue("CurrencyCode")))

        Dim Comment As String = String.Empty
        Dim Status As String = String.Empty
        Dim LogMessage As String = String.Empty
        Dim AuthorizationCode As String = String.Empty
        Dim ReceiptReference As String = String.Empty

        Dim AuthorizationReference As String = AuthReference

        ' ExpDate, ApprovedCode and ApprovedFlag keep their defaults (an empty Date, 0, False)
        ' unless the pre-settled charge branch sets them.
        Dim ExpDate As Date
        Dim ActualAmount As Double
        Dim BaseAmount As Double

        Dim ApprovedCode As Integer
        Dim ApprovedFlag As Boolean


        ' The default comment comes from the request type; only the pre-settled charge path
        ' replaces it with the settled-charge string.
        Comment = GetRequestTypeString(RequestType)

        'Determine Request type for field values 
        Select Case RequestType

            Case Enumerations.CreditCardInfo.RequestType.Charge

                ' A pre-settled charge is recorded as already complete: approved, code -1, with
                ' the receipt's existing authorization code and the receipt date in ExpDate. An
                ' unsettled charge keeps an empty status and is not approved.
                If PreSettledFlag = True Then
                    Comment = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.SettledCharge)
                    Status = "COMPLETE"
                    ApprovedCode = -1
                    LogMessage = "Receipt Charge (Settled) recorded"
                    AuthorizationCode = CStr(FARReceipt.GetPropertyValue("CCAuthorization"))
                    ExpDate = CDate(FARReceipt.GetPropertyValue("ReceiptDate"))
                    ApprovedFlag = True

                    ' This tests the receipt's own Application property, not the Application
                    ' argument; only LCK001 receipts carry their ReceiptReference into the record.
                    If FARReceipt.GetPropertyValue("Application") = "LCK001" Then
                        ReceiptReference = CStr(FARReceipt.GetPropertyValue("ReceiptReference"))
                    End If

                End If

                ' Both settled and unsettled charges record the deposit amounts.
                ActualAmount = CDbl(FARReceipt.GetPropertyValue("ActualDepositAmount"))
                BaseAmount = CDbl(FARReceipt.GetPropertyValue("BaseDepositAmount"))

            Case Enumerations.CreditCardInfo.RequestType.Deferred

                ActualAmount = CDbl(FARReceipt.GetPropertyValue("ActualDeferredAmount"))
                BaseAmount = CDbl(FARReceipt.GetPropertyValue("BaseDeferredAmount"))

            ' A void records zero amounts. Request types with no Case here, such as Preauthorize,
            ' also leave both amounts at 0.
            Case Enumerations.CreditCardInfo.RequestType.Void

                ActualAmount = 0
                BaseAmount = 0

            ' A refund carries the receipt's authorization code and its deposit amounts.
            Case Enumerations.CreditCardInfo.RequestType.Refund

                AuthorizationCode = CStr(FARReceipt.GetPropertyValue("CCAuthorization"))
                ActualAmount = CDbl(FARReceipt.GetPropertyValue("ActualDepositAmount"))
                BaseAmount = CDbl(FARReceipt.GetPropertyValue("BaseDepositAmount"))

        End Select

        Dim CommString1 As String = String.Empty
        Dim Phone As String = String.Empty
        Dim CustComms As BusObj.IBusinessObjectCollection
        ' Looks up the customer's primary, active PHONE communication rows; only the first row
        ' found is used below.
        CustComms = GetCollectionReadOnly(OrgId, OrgUnitId, Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunications")
        CustComms.Filter.Add("MasterCustomerId", MasterCustId)
        CustComms.Filter.Add("SubCustomerId", CStr(SubCustId))
        CustComms.Filter.Add("PrimaryFlag", "Y")
        CustComms.Filter.Add("ActiveFlag", "Y")
        CustComms.Filter.Add("CommTypeCode", "PHONE")
        CustComms.Fill()

        ' A USA number is kept only if it is exactly 10 characters long, and any other country's
        ' only if it is at least 12. For example, "61755512" (8 characters) on a USA row leaves
        ' Phone empty. With no matching row, Phone also stays empty.
        If CustComms.Count > 0 Then
            ' CObj forces late binding, so CountryCode and SearchPhoneAddress are resolved on the
            ' row's runtime type.
            If CObj(CustComms(0)).CountryCode = "USA" Then
                CommString1 = CStr(CObj(CustComms(0)).SearchPhoneAddress)
                If CommString1.Length = 10 Then Phone = CommString1
            Else
                CommString1 = CStr(CObj(CustComms(0)).SearchPhoneAddress)
                If CommString1.Length >= 12 Then Phone = CommString1
            End If
        End If

        ' CyberSource preauthorizations get a reduced record. Batch, receipt numbers, amounts,
        ' status, approval, authorization, payer names, email, phone, IP address and session are
        ' left empty or zero, and the date argument is Nothing.
        If RequestType = Enumerations.CreditCardInfo.RequestType.Preauthorize AndAlso PaymentHandler = "CYBERSOURCE" Then
            FillCreditCardRequestRecord(CreditCardReqAnswer, OrgId, OrgUnitId, MasterCustId, SubCustId, Address1, City, State, PostalCode, CountryCode, String.Empty, 0, 0, 0, CCReference, CCexpDate,
                                        CCountName, CCstartDate, CCIssueNumber, 0, 0, CurrencyCode, PaymentHandler, MerchantId, Comment, String.Empty, 0, False, String.Empty, String.Empty, String.Empty,
                                        String.Empty, String.Empty, Application, String.Empty, String.Empty, 0, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Nothing, String.Empty, CreditCardType)
        Else
            ' Every other case passes the full set of values. The payer's label name, first and
            ' last name and email are read through the receipt's PayorCustomer by late binding.
            FillCreditCardRequestRecord(CreditCardReqAnswer, OrgId, OrgUnitId, MasterCustId, SubCustId, Address1, City, State, PostalCode, CountryCode, Batch, ReceiptNumber, OrigReceiptNumber, InstNumber, CCReference, CCexpDate,
                                        CCountName, CCstartDate, CCIssueNumber, ActualAmount, BaseAmount, CurrencyCode, PaymentHandler, MerchantId, Comment, Status, ApprovedCode, ApprovedFlag, LogMessage, AuthorizationCode, AuthorizationReference,
                                        String.Empty, String.Empty, Application, IPAddress, SessionNumber, 0, CStr(CObj(FARReceipt).PayorCustomer.GetPropertyValue("LabelName")), CStr(CObj(FARReceipt).PayorCustomer.GetPropertyValue("FirstName")), CStr(CObj(FARReceipt).PayorCustomer.GetPropertyValue("LastName")), CStr(CObj(FARReceipt).PayorCustomer.GetPropertyValue("PrimaryEmailAddress")), Phone, ExpDate, ReceiptReference, CreditCardType)
        End If

    End Sub

    ''' <summary>
    ''' Fills the eCheck record as a new, unapproved settled-charge request built from the receipt's
    ''' customer, address, amount, bank and identity fields.
    ''' </summary>
    Private Sub RecordEcheckRequest(ByRef eCheckReqAnswer As BusObj.IBusinessObject,
                                  ByVal Application As String,
                                  ByVal FARReceipt As BusObj.IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal AuthReference As String)

        Dim federalTaxId As String = String.Empty

        ' A missing or empty application code falls back to FAR002, which is written to the record
        ' at the end.
        If String.IsNullOrEmpty(Application) Then
            Application = "FAR002"
        End If

        ' Every assignment in this block is late bound; a property the record's runtime type lacks
        ' raises MissingMemberException.
        With CObj(eCheckReqAnswer)
            '==================================
            '   Step 1 - Load customer info
            '----------------------------------
            .OrganizationId = FARReceipt.GetPropertyValue("OrganizationId")
            .OrganizationUnitId = FARReceipt.GetPropertyValue("OrganizationUnitId")
            .MasterCustomerId = FARReceipt.GetPropertyValue("MasterCustomerId")
            .SubCustomerId = FARReceipt.GetPropertyValue("SubCustomerId")
            .Requester = FARReceipt.AddModOperatorAlias
            .Name = FARReceipt.GetPropertyValue("CCName")
            .PhoneNumber = FARReceipt.GetPropertyValue("PhoneNumber")
            .EmailAddress = FARReceipt.GetPropertyValue("EmailAddress")

            .Address1 = FARReceipt.GetPropertyValue("CCAddress1")
            .City = FARReceipt.GetPropertyValue("CCCity")
            .State = FARReceipt.GetPropertyValue("CCState")
            .PostalCode = FARReceipt.GetPropertyValue("CCPostalCode")
            ' Hyphens are stripped from the postal code, so "12345-6789" becomes "123456789"; an
            ' empty code is left as it is.
            If Not String.IsNullOrEmpty(CStr(.PostalCode)) Then .PostalCode = .PostalCode.Replace("-", String.Empty)
            .CountryCode = FARReceipt.GetPropertyValue("CCCountryCode")
            .Batch = FARReceipt.GetPropertyValue("Batch")
            .ReceiptNumber = FARReceipt.GetPropertyValue("ReceiptNumber")
            .RequesterIpAddress = FARReceipt.GetPropertyValue("IPAddress")
            .CurrencyCode = FARReceipt.GetPropertyValue("CurrencyCode")

            ' The request type is always SettledCharge, whatever the receipt holds, and the status
            ' starts as NEW-REQUEST with the server time stamp.
            .ReqTypeCode = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.SettledCharge)
            .ReqStatusCode = "NEW-REQUEST"
            .ReqTimestamp = App.ServerDateTime
            .LogMessage = "New Request Submitted."
            .ApprovedFlag = False

            .ActualAmount = FARReceipt.GetPropertyValue("ActualDepositAmount")
            .BaseAmount = FARReceipt.GetPropertyValue("BaseDepositAmount")

            .PaymentHandler = PaymentHandler
            .MerchantId = MerchantId
            .BankRoutingNumber = FARReceipt.GetPropertyValue("BankRoutingNumber")
            .BankAccountNumber = FARReceipt.GetPropertyValue("BankAccountNumber")

            .CheckNumber = FARReceipt.GetPropertyValue("CheckReference")
            .CheckTypeCode = FARReceipt.GetPropertyValue("CheckTypeCodeString")
            .DriversLicenseNumber = FARReceipt.GetPropertyValue("DriversLicenseNumber")
            .DriversLicenseStateCode = FARReceipt.GetPropertyValue("DriversLicenseStateCode")

            If (Not String.IsNullOrEmpty(CStr(FARReceipt.GetPropertyValue("FederalTaxId")))) Then
                ' Splitting on every character that is not a digit or dot, then joining the
                ' pieces, keeps only digits and dots. For example, "12-3456789" becomes
                ' "123456789".
                federalTaxId = String.Join(String.Empty, System.Text.RegularExpressions.Regex.Split(CStr(FARReceipt.GetPropertyValue("FederalTaxId")), "[^\d.]"))
                ' Only the last four characters stay visible: "123456789" (9 characters) becomes
                ' "*****6789". Values of four or fewer characters are kept unmasked. The mask
                ' source holds 12 asterisks, so this covers cleaned lengths up to 16.
                If federalTaxId.Length > 4 Then
                    federalTaxId = "************".Substring(0, federalTaxId.Length - 4) & federalTaxId.Substring(federalTaxId.Length - 4, 4)
                End If
            End If
            ' An empty or missing tax ID on the receipt leaves this as an empty string.
            .FederalTaxId = federalTaxId
            .BirthDate = FARReceipt.GetPropertyValue("BirthDate")
            .Application = Application

            Dim prefixChkNbrToBankAcctNbr As String

            ' The setting is read from the VERISIGN parameter group.
            prefixChkNbrToBankAcctNbr = InterfaceParameters.GetParamValue("VERISIGN", "PREFIX_CHECK_NUMBER_TO_BANK_ACCOUNT_NUMBER")

            ' The account number is prefixed unless the parameter is exactly "N"
            ' (case-insensitive); a missing parameter also prefixes. For example, check 1001 and
            ' account 123456 give "1001123456". This must follow the CheckNumber and
            ' BankAccountNumber assignments above.
            If String.IsNullOrEmpty(prefixChkNbrToBankAcctNbr) OrElse prefixChkNbrToBankAcctNbr.ToUpper <> "N" Then
                .BankAccountNumber = String.Concat(.CheckNumber, .BankAccountNumber)
            End If

        End With
    End Sub

#End Region

End Class
End Namespace

' Runs secondary credit card transactions that follow an earlier request answer (settlement sale,
' credit, void of an authorization, and pre-sale or pre-capture reference transactions), along
' with the lookups and card checks the processing interface uses. PerformSecondaryTransaction
' loads the original answer and adds a new request answer record. It builds that record from the
' customer credit card profile when the profile is at least as recent as the original, and
' otherwise copies the original row column by column. It then saves the record, dispatches it by
' request type, writes the response back and saves again. Failures are reported through the ByRef
' Message string together with a 0 or Nothing result. CheckCard and CheckCCLength test a card
' number against comma-separated lists of single values and low-high ranges.
Imports CALNENIX.Server.UniversalPaymentHandler.Delegates
Imports CALNENIX.Server.UniversalPaymentHandler.Abstract
Imports CALNENIX.Server.UniversalPaymentHandler.messages.request
Imports CALNENIX.Server.UniversalPaymentHandler.messages.response
Imports CALNENIX.Server.UniversalPaymentHandler
Imports System.Data.OleDb
Imports System.Net
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace API.Core
    Partial Public Class CCProcessingInterface
        Implements CALNENIX.API.Core.ICCProcessingInterface

#Region "Authorization Request Processing Methods"
        ''' <summary>
        ''' Returns the CreditCardReqAnswerId of the new secondary record, or 0 with Message set
        ''' when the original answer, the profile, the new record or the processor response cannot
        ''' be obtained. SecondaryTransactionType decides both the ReqTypeCode stored on the new
        ''' record and which processing routine receives it.
        ''' </summary>
        Public Function PerformSecondaryTransaction(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal OriginalCreditCardReqAnswerId As Long, ByVal CustomerCreditCardProfileId As Long, ByVal SecondaryTransactionType As Enumerations.CreditCardInfo.RequestType,
                                                    ByVal ActualAmount As Decimal, ByVal BaseAmount As Decimal, ByVal Batch As String, ByVal ReceiptNumber As Long, ByVal OriginalReceiptNumber As Long, ByVal VoucherNumber As Long, ByVal Application As String,
                                                    ByRef Message As String, ByVal pDeferredTaxAmount As Decimal, Optional ByVal ApprovedFlag As String = "Y") As Long Implements ICCProcessingInterface.PerformSecondaryTransaction

            Dim CCPResponse As CALNENIX.Server.UniversalPaymentHandler.Messages.Response = Nothing
            Dim CustomerCreditCardProfile As IBusinessObject = Nothing
            ' Stays empty unless a profile exists that is older than the original answer. When it
            ' stays empty, the original answer's AuthReference is used as the original auth
            ' reference instead.
            Dim CustomerProfileReference As String = String.Empty

            'Get original creditcard request answer record
            Dim CreditCardReqAnswers As IBusinessObjectCollection = [Global].GetCollection(OrgId, OrgUnitId, NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
            ' Only the id and ApprovedFlag filters are active here, because the other arguments
            ' are zero or empty and GetCreditCardRequestAnswer skips them. With the default "Y",
            ' an original answer that was not approved is not found, and the call fails with
            ' Message set.
            Dim OriginalCreditCardReqAnswer As IBusinessObject = Me.GetCreditCardRequestAnswer(OrgId, OrgUnitId, OriginalCreditCardReqAnswerId, 0, String.Empty, String.Empty, ApprovedFlag, String.Empty, String.Empty, 0)
            If OriginalCreditCardReqAnswer Is Nothing Then
                Message = "Could not fill original creditcard request answer record"
                Return 0
            End If
            ' A profile id of 0 or less skips the profile path entirely, so the new record is
            ' copied from the original answer.
            If CustomerCreditCardProfileId > 0 Then
                'Get customer credit card profile object
                CustomerCreditCardProfile = GetCustomerCreditCardProfile(OrgId, OrgUnitId, CustomerCreditCardProfileId)
                If CustomerCreditCardProfile Is Nothing Then
                    Message = "Could not fill customer credit card profile"
                    Return 0
                End If
                ' A profile dated at or after the original answer's timestamp supplies fresh card
                ' and address details for a new record. An older profile only contributes its
                ' ProfileReference, which is passed on as the original auth reference.
                If CustomerCreditCardProfile.GetPropertyValue("ProfileDate") >= OriginalCreditCardReqAnswer.GetPropertyValue("AnswerTimestamp") Then
                    With CustomerCreditCardProfile
                        ' Card holder, address, card and profile reference data come from the
                        ' profile. Currency, payment handler and merchant come from the original
                        ' answer, and the amounts, batch and numbers come from the caller. The
                        ' record is added through AddNew, so it sits at index 0 of the still-empty
                        ' collection.
                        Me.FillCreditCardRequestRecord(CreditCardReqAnswers.AddNew, OrgId, OrgUnitId, .GetPropertyValue("MasterCustomerId"), .GetPropertyValue("SubCustomerId"), .GetPropertyValue("CCAddress1"),
                            .GetPropertyValue("CCCity"), .GetPropertyValue("CCState"), .GetPropertyValue("CCPostalCode"), .GetPropertyValue("CCCountryCodeString"), Batch, ReceiptNumber, OriginalReceiptNumber, VoucherNumber, .GetPropertyValue("CCReference"), .GetPropertyValue("CCExpirationDate"), .GetPropertyValue("CCName"), .GetPropertyValue("CCStartDate"),
                            .GetPropertyValue("CCIssuerNumber"), ActualAmount, BaseAmount, OriginalCreditCardReqAnswer.GetPropertyValue("CurrencyCode"), OriginalCreditCardReqAnswer.GetPropertyValue("PaymentHandler"), OriginalCreditCardReqAnswer.GetPropertyValue("MerchantId"),
                            Me.GetRequestTypeString(SecondaryTransactionType), String.Empty, 0, False, String.Empty, String.Empty, .GetPropertyValue("ProfileReference"), String.Empty, .GetPropertyValue("ProfileReferenceType"), Application,
                            String.Empty, String.Empty, 0, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Date.MinValue, String.Empty, String.Empty)
                    End With
                    ' Copies the custom billing description and extra handler information from the
                    ' original answer onto the new record, using the original's PaymentHandler.
                    If CreditCardReqAnswers.Count > 0 Then
                        Me.SetCustomBillingDescriptionToCCPReqAns(OriginalCreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswers(0), OriginalCreditCardReqAnswer)
                        Me.SetPayPalInformationToCCPReqAns(OriginalCreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswers(0), OriginalCreditCardReqAnswer)
                    End If
                    ' A Message already set by the earlier calls is kept. The generic text is used
                    ' only when nothing more specific was reported.
                    If Not CreditCardReqAnswers.Save() Then
                        If String.IsNullOrEmpty(Message) Then Message = "Unable to save secondary creditcard request answer record"
                        Return 0
                    End If
                Else
                    ' Remembered for the copy path below, where it becomes the new record's
                    ' ORIGINAL_AUTH_REFERENCE.
                    CustomerProfileReference = CustomerCreditCardProfile.GetPropertyValue("ProfileReference")
                End If
            End If

            ' Count is 0 when no profile id was given or the profile was older than the original
            ' answer. In both cases the record has to be built by copying the original.
            If CreditCardReqAnswers.Count = 0 Then

                If String.IsNullOrEmpty(CustomerProfileReference) Then
                    CustomerProfileReference = OriginalCreditCardReqAnswer.GetPropertyValue("AuthReference")
                End If

                ' Replaces the local collection with the one created and saved inside
                ' CreateSecondaryCreditCardRequestRecord. Index 0 below therefore refers to that
                ' newly saved record.
                CreditCardReqAnswers = CreateSecondaryCreditCardRequestRecord(OriginalCreditCardReqAnswer, CustomerProfileReference, SecondaryTransactionType, ActualAmount, BaseAmount, Batch, ReceiptNumber, VoucherNumber, Application, Message)
                If CreditCardReqAnswers Is Nothing Then
                    If String.IsNullOrEmpty(Message) Then Message = "Unable to create secondary creditcard request answer record"
                    Return 0
                End If
            End If

            ' PRE_CAPTURE and PRE_SALE share the reference transaction route. Any type not listed
            ' here leaves CCPResponse as Nothing, which ends with "Unable to perform secondary
            ' transaction" when no Message was set.
            Select Case SecondaryTransactionType
                Case Enumerations.CreditCardInfo.RequestType.SALE
                    CCPResponse = ProcessSettlement(CreditCardReqAnswers(0), Message)
                Case Enumerations.CreditCardInfo.RequestType.CREDIT
                    CCPResponse = ProcessCredit(CreditCardReqAnswers(0), Nothing, String.Empty, Application, String.Empty, Message)
                Case Enumerations.CreditCardInfo.RequestType.VOID_AUTH
                    CCPResponse = ProcessVoidAuthorization(CreditCardReqAnswers(0), Message)
                Case Enumerations.CreditCardInfo.RequestType.PRE_CAPTURE, Enumerations.CreditCardInfo.RequestType.PRE_SALE
                    ' Stored on the instance right before the reference transaction call, and only
                    ' on this branch.
                    DeferredTaxAmount = pDeferredTaxAmount
                    CCPResponse = ProcessReferenceTransaction(CreditCardReqAnswers(0), Message)
            End Select

            If CCPResponse Is Nothing AndAlso String.IsNullOrEmpty(Message) Then
                Message = "Unable to perform secondary transaction"
                Return 0
            End If

            ' Writes the processor response into the new record before the second save. A save
            ' failure does not stop the method; Message then holds the validation issues, one per
            ' line.
            Me.UpdateCCPRequestAnswer(CCPResponse, CreditCardReqAnswers(0), Message)
            If Not CreditCardReqAnswers.Save() Then
                Message = String.Empty
                For Each Issue As CALNENIX.API.Core.Validation.IIssue In CreditCardReqAnswers.ValidationIssues
                    Message &= Issue.Message & Environment.NewLine
                Next
                If String.IsNullOrEmpty(Message) Then Message = "Unable to update secondary creditcard request answer with response: " & CCPResponse.ResponseCode & " Authorization reference: " & CCPResponse.TransactionReference
            End If

            ' The id is returned even when the update save above failed, so callers must check
            ' Message to detect that case.
            Return CType(CreditCardReqAnswers(0).GetPropertyValue("CreditCardReqAnswerId"), Long)

        End Function
        ''' <summary>
        ''' Reads CCP_AUTH_HOLD_PERIOD for the given handler and merchant. A missing, non-numeric or
        ''' zero value leaves HoldPeriod at 0 and yields the default of 8. For example, "" gives 8
        ''' and "30" gives 30.
        ''' </summary>
        Public ReadOnly Property AuthorizationHoldPeriod(ByVal PaymentHandler As String, ByVal MerchantId As String) As Integer Implements ICCProcessingInterface.AuthorizationHoldPeriod
            Get
                Dim HoldPeriod As Integer
                Integer.TryParse([Global].InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "CCP_AUTH_HOLD_PERIOD"), HoldPeriod)
                If HoldPeriod = 0 Then
                    HoldPeriod = 8
                End If
                Return HoldPeriod
            End Get
        End Property
        ''' <summary>
        ''' True when the card number's leading digits fall inside any entry of a comma-separated
        ''' list such as "4,51-55". The first matching entry ends the search. For example, "51-55"
        ''' with card "5412…" compares a prefix of 2 digits, 54, against 51..55 and returns True.
        ''' </summary>
        Private Function CheckCard(ByVal CCStartDigits As String, ByVal pstrCCNo As String) As Boolean
            Dim StartDigitRanges() As String
            Dim UpperBound As Integer
            Dim CardPrefix As Long
            Dim Index As Integer, PrefixLength As Integer, DashPosition As Integer
            Dim LowValue As Long, HighValue As Long
            Dim Part As String

            StartDigitRanges = CCStartDigits.Split(","c)
            UpperBound = StartDigitRanges.Length - 1
            If UpperBound < 0 Then
                Return False
            End If
            For Index = 0 To UpperBound
                If StartDigitRanges(Index).Trim <> "" Then
                    DashPosition = StartDigitRanges(Index).Trim.IndexOf("-")
                    ' A dash at position 0, as in "-5", is not treated as a range. That entry goes
                    ' to the numeric branch, where Math.Abs turns it into 5.
                    If DashPosition > 0 Then
                        Part = StartDigitRanges(Index).Trim.Substring(0, DashPosition)
                        PrefixLength = Part.Length
                        LowValue = Integer.Parse(Part)
                        ' LastIndexOf takes the high bound from the text after the last dash in
                        ' the entry.
                        DashPosition = StartDigitRanges(Index).Trim.LastIndexOf("-")
                        Part = StartDigitRanges(Index).Trim.Substring(DashPosition + 1)
                        ' The number of card digits compared is the longer of the two bound
                        ' lengths. For "4-49" that is 2 digits, so card "45…" gives 45, which lies
                        ' within 4..49.
                        If Part.Length > PrefixLength Then
                            PrefixLength = Part.Length
                        End If
                        HighValue = CInt(Part)
                    ElseIf CALNENIX.Common.Functions.IsNumeric(StartDigitRanges(Index).Trim) Then
                        PrefixLength = StartDigitRanges(Index).Trim.Length
                        LowValue = Math.Abs(CInt(StartDigitRanges(Index).Trim))
                        HighValue = Math.Abs(CInt(StartDigitRanges(Index).Trim))
                    End If
                    ' The card number must have at least PrefixLength characters, or Substring
                    ' throws. A prefix that is not numeric simply fails this entry.
                    Part = pstrCCNo.Substring(0, PrefixLength).Trim
                    If CALNENIX.Common.Functions.IsNumeric(Part) Then
                        CardPrefix = CLng(Part)
                        ' Both bounds are inclusive. For "37" the low and high values are both 37,
                        ' so only an exact prefix match passes.
                        If CardPrefix >= LowValue And CardPrefix <= HighValue Then
                            Return True
                        End If
                    End If
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' An empty CCLength accepts any length. Otherwise the length must fall inside one of the
        ''' comma-separated values or inclusive ranges. For example, "13-16,19" accepts 15 and 19
        ''' but rejects 17.
        ''' </summary>
        Private Function CheckCCLength(ByVal CCLength As String, ByVal pintCCLength As Integer) As Boolean
            If CCLength = "" Then
                Return True
            End If
            Dim LengthRanges() As String
            Dim UpperBound As Integer, Index As Integer, DashPosition As Integer, MinLength As Integer, MaxLength As Integer
            Dim IsValid As Boolean

            LengthRanges = CCLength.Split(","c)
            UpperBound = LengthRanges.Length - 1
            If UpperBound < 0 Then
                Return False
            End If
            For Index = 0 To UpperBound
                If LengthRanges(Index).Trim <> "" Then
                    DashPosition = LengthRanges(Index).Trim.IndexOf("-")
                    If DashPosition > 0 Then
                        MinLength = CInt(LengthRanges(Index).Trim.Substring(0, DashPosition))
                        DashPosition = LengthRanges(Index).Trim.LastIndexOf("-")
                        MaxLength = CInt(LengthRanges(Index).Trim.Substring(DashPosition + 1))
                    ElseIf CALNENIX.Common.Functions.IsNumeric(LengthRanges(Index).Trim) Then
                        MinLength = Math.Abs(CInt(LengthRanges(Index).Trim))
                        MaxLength = Math.Abs(CInt(LengthRanges(Index).Trim))
                    End If
                    ' A match stops the loop with True. Each entry that does not match resets
                    ' IsValid to False, so the result is True only when some entry matched.
                    If pintCCLength >= MinLength And pintCCLength <= MaxLength Then
                        IsValid = True
                        Exit For
                    End If
                    IsValid = False
                End If
            Next
            Return IsValid
        End Function
        ''' <summary>
        ''' Codes that are empty or shorter than 3 characters are returned unchanged. "USA" and
        ''' "CAN" are cut to their first two letters without a lookup, so "USA" gives "US". Other
        ''' codes are looked up in ApplicationCountries, and an empty string comes back when no
        ''' country matches.
        ''' </summary>
        Private ReadOnly Property ISO2CountryCode(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal countryCode As String) As String
            Get
                If String.IsNullOrEmpty(OrgID) OrElse String.IsNullOrEmpty(OrgID) OrElse String.IsNullOrEmpty(countryCode) OrElse countryCode.Length < 3 Then
                    Return countryCode
                End If
                If countryCode = "USA" OrElse countryCode = "CAN" Then
                    Return countryCode.Substring(0, 2)
                End If
                Dim ISO2Code As String = String.Empty
                Dim ApplicationCountries As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.ApplicationInfo, "ApplicationCountries")
                If countryCode.Length > 0 Then
                    With ApplicationCountries
                        .Filter.Add("CountryCode", countryCode)
                        .Fill()
                        If .Count > 0 Then
                            ISO2Code = .Item(0).GetPropertyValue("ISO2CountryCode")
                        End If
                    End With
                End If
                Return ISO2Code
            End Get
        End Property
        ''' <summary>
        ''' Returns the CountryDescription of the first matching ApplicationCountries row, or the
        ''' code itself when none matches. countryCode must not be Nothing, because its Length is
        ''' read directly.
        ''' </summary>
        Private Function GetCountryDescription(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal countryCode As String) As String
            Dim ApplicationCountries As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.ApplicationInfo, "ApplicationCountries")
            If countryCode.Length > 0 Then
                With ApplicationCountries
                    .Filter.Add("CountryCode", countryCode)
                    .Fill()
                    If .Count > 0 Then
                        Return .Item(0).GetPropertyValue("CountryDescription")
                    End If
                End With
            End If
            Return countryCode
        End Function
        ''' <summary>
        ''' Builds a filter on a read-only collection where each criterion applies only when it is
        ''' positive or non-empty. It returns the first filled row, or Nothing when no row matches.
        ''' An exact creditCardReqAnswerId takes precedence over maxCreditCardReqAnswerId.
        ''' </summary>
        Public Function GetCreditCardRequestAnswer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal creditCardReqAnswerId As Long, ByVal receiptNumber As Long, ByVal requestType As String,
                                                   ByVal settlementNumber As String, ByVal approvedFlag As String, ByVal SessionID As String, ByVal CCBatch As String, ByVal maxCreditCardReqAnswerId As Long) As IBusinessObject Implements ICCProcessingInterface.GetCreditCardRequestAnswer
            Dim CreditCardReqAnswers As IBusinessObjectCollection = [Global].GetCollectionReadOnly(OrgId, OrgUnitId, NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
            With CreditCardReqAnswers
                If creditCardReqAnswerId > 0 Then
                    .Filter.Add("creditCardReqAnswerId", creditCardReqAnswerId)
                ElseIf maxCreditCardReqAnswerId > 0 Then
                    ' Used only when no exact id is given; it limits the search to answers whose
                    ' id is at or below the maximum.
                    .Filter.Add("creditCardReqAnswerId", QueryOperatorEnum.LessThanOrEqual, maxCreditCardReqAnswerId)
                End If
                If receiptNumber > 0 Then .Filter.Add("ReceiptNumber", receiptNumber)
                If Not String.IsNullOrEmpty(SessionID) Then .Filter.Add("SessionID", SessionID)
                If Not String.IsNullOrEmpty(CCBatch) Then .Filter.Add("Batch", CCBatch)
                If Not requestType Is Nothing AndAlso requestType.Length > 0 Then
                    ' A comma-separated list such as "SALE,CREDIT" becomes an In filter, while a
                    ' single code is matched by equality.
                    If requestType.Contains(",") Then
                        .Filter.Add("ReqTypeCode", QueryOperatorEnum.In, requestType)
                    Else
                        .Filter.Add("ReqTypeCode", requestType)
                    End If
                End If
                If Not settlementNumber Is Nothing AndAlso settlementNumber.Length > 0 Then
                    ' "Null" in any letter case selects answers not settled yet.
                    If String.Compare(settlementNumber, "Null", True) = 0 Then
                        .Filter.Add("SettlementNumber", QueryOperatorEnum.Null, "")
                    Else
                        .Filter.Add("SettlementNumber", settlementNumber)
                    End If
                End If
                ' An empty or Nothing approvedFlag matches answers regardless of approval.
                If Not approvedFlag Is Nothing AndAlso approvedFlag.Length > 0 Then .Filter.Add("ApprovedFlag", approvedFlag)
                .Fill()
                If .Count > 0 Then
                    Return .Item(0)
                End If
            End With

            Return Nothing
        End Function
        ''' <summary>
        ''' Loads the profile through an editable collection filtered by id. Returns the first
        ''' match, or Nothing when the id does not exist.
        ''' </summary>
        Public Function GetCustomerCreditCardProfile(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal CustomerCreditCardProfileId As Long) As IBusinessObject
            Dim CustomerCreditCardProfiles As IBusinessObjectCollection = [Global].GetCollection(OrgId, OrgUnitId, NamespaceEnum.CustomerInfo, "CustomerCreditCardProfiles")
            CustomerCreditCardProfiles.Filter.Add("CustomerCreditCardProfileId", CustomerCreditCardProfileId)
            CustomerCreditCardProfiles.Fill()
            If CustomerCreditCardProfiles.Count > 0 Then
                Return CustomerCreditCardProfiles(0)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Looks up a customer by both master and sub customer id on a read-only collection,
        ''' returning Nothing when no customer matches.
        ''' </summary>
        Private ReadOnly Property Payor(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal masterCustomerId As String, ByVal subCustomerId As Integer) As IBusinessObject
            Get
                Dim Customers As IBusinessObjectCollection = [Global].GetCollectionReadOnly(OrgID, OrgUnitID, NamespaceEnum.CustomerInfo, "Customers")
                With Customers
                    .Filter.Add("MasterCustomerId", masterCustomerId)
                    .Filter.Add("SubCustomerId", subCustomerId)
                    .Fill()
                    If .Count > 0 Then
                        Return .Item(0)
                    End If
                End With
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Produces the ReqTypeCode strings stored on request answer records and matched by
        ''' GetCreditCardRequestAnswer's filter, so the spellings here must stay exactly as they
        ''' are. PRE_CAPTURE and PRE_SALE both map to "PRE-SALE". Any unlisted enum value throws
        ''' ArgumentException.
        ''' </summary>
        Private Function GetRequestTypeString(ByVal RequestTypeEnum As Enumerations.CreditCardInfo.RequestType) As String
            Select Case RequestTypeEnum
                Case Enumerations.CreditCardInfo.RequestType.ACCT_VERIF
                    Return "ACCOUNT-VERIFICATION"
                Case Enumerations.CreditCardInfo.RequestType.CREDIT
                    Return "CREDIT"
                Case Enumerations.CreditCardInfo.RequestType.INQUIRE
                    Return "INQUIRE"
                Case Enumerations.CreditCardInfo.RequestType.MANUAL
                    Return "MANUL-AUTH"
                Case Enumerations.CreditCardInfo.RequestType.NEW_CUSTOMER_PROFILE
                    Return "NEW-CUSTOMER-PROFILE"
                Case Enumerations.CreditCardInfo.RequestType.SALE
                    Return "SALE"
                Case Enumerations.CreditCardInfo.RequestType.PRE_AUTH
                    Return "PRE-AUTH"
                Case Enumerations.CreditCardInfo.RequestType.PRE_CREDIT
                    Return "PRE-CREDIT"
                Case Enumerations.CreditCardInfo.RequestType.PRE_CAPTURE, Enumerations.CreditCardInfo.RequestType.PRE_SALE
                    Return "PRE-SALE"
                Case Enumerations.CreditCardInfo.RequestType.REFERENCE
                    Return "REFERENCE"
                Case Enumerations.CreditCardInfo.RequestType.UPDATE_CUSTOMER_PROFILE
                    Return "UPDATE-CUSTOMER-PROFILE"
                Case Enumerations.CreditCardInfo.RequestType.VOID_AUTH
                    Return "VOID-AUTH"
                Case Enumerations.CreditCardInfo.RequestType.VOID_CREDIT
                    Return "VOID-CREDIT"
                Case Else
                    Throw New ArgumentException("Unknow credit card authorization request type", "RequestType")
            End Select
        End Function
        ''' <summary>
        ''' Adds a new record that copies every writable, non-auto-numbered column of the original
        ''' answer except the ones overridden below. It then saves the record and returns the saved
        ''' collection. Any failure returns Nothing with Message holding either the validation
        ''' issues or the exception text.
        ''' </summary>
        Private Function CreateSecondaryCreditCardRequestRecord(ByVal OriginalCreditCardReqAnswer As IBusinessObject, ByVal AuthReference As String, ByVal NewRequestType As Enumerations.CreditCardInfo.RequestType,
                                                                ByVal ActualAmount As Decimal, ByVal BaseAmount As Decimal, ByVal Batch As String, ByVal ReceiptNumber As Long, ByVal VoucherNumber As Long, ByVal Application As String, ByRef Message As String) As IBusinessObjectCollection
            Try
                Dim CreditCardReqAnswers As IBusinessObjectCollection = [Global].GetCollection(OriginalCreditCardReqAnswer.GetPropertyValue("OrganizationId"), OriginalCreditCardReqAnswer.GetPropertyValue("OrganizationUnitId"), NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
                If Not OriginalCreditCardReqAnswer Is Nothing Then
                    ' Carries the original's operator alias onto the collection, and the REQUESTER
                    ' column below uses the same alias.
                    CreditCardReqAnswers.AddModOperatorAlias = OriginalCreditCardReqAnswer.AddModOperatorAlias
                End If
                Dim CreditCardReqAnswer As IBusinessObject = CreditCardReqAnswers.AddNew
                Me.SetCustomBillingDescriptionToCCPReqAns(OriginalCreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswer, OriginalCreditCardReqAnswer)
                '' add the paypal merchantid is not nothing
                Me.SetPayPalInformationToCCPReqAns(OriginalCreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswer, OriginalCreditCardReqAnswer)
                ' Columns with no column name, auto-numbered columns and columns read-only on
                ' insert are left to the new row's defaults.
                For Each ValuePropInfo As IValuePropertyInfo In CreditCardReqAnswer.Schema.ValueProperties
                    If Not String.IsNullOrEmpty(ValuePropInfo.ColumnName) AndAlso Not ValuePropInfo.IsAutoNumbered AndAlso Not ValuePropInfo.IsReadOnly.OnInsert Then
                        Select Case ValuePropInfo.ColumnName.ToUpper
                            Case "BATCH"
                                ' Because these cases match, Case Else never runs for them. An
                                ' empty Batch or a zero receipt or voucher number leaves the new
                                ' row's default instead of copying the original's value.
                                If Not String.IsNullOrEmpty(Batch) Then CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, Batch)
                            Case "RECEIPT_NO"
                                If ReceiptNumber > 0 Then CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, ReceiptNumber)
                            Case "VOUCHER_NO"
                                If VoucherNumber > 0 Then CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, VoucherNumber)
                            Case "ACTUAL_AMOUNT"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, ActualAmount)
                            Case "BASE_AMOUNT"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, BaseAmount)
                            Case "REQ_TYPE_CODE"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, GetRequestTypeString(NewRequestType))
                            Case "REQUESTER"
                                If Not OriginalCreditCardReqAnswer Is Nothing Then
                                    CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, OriginalCreditCardReqAnswer.AddModOperatorAlias)
                                Else
                                    CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, [Global].App.Context.UserId)
                                End If
                            Case "APPLICATION"
                                If Not String.IsNullOrEmpty(Application) Then
                                    CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, Application)
                                End If
                            Case "COMMENTS"
                                ' Stores the new row's own CreditCardReqAnswerId as it stands
                                ' before the save.
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, CreditCardReqAnswer.GetPropertyValue("CreditCardReqAnswerId"))
                            Case "REQ_TIMESTAMP", "REQ_STATUS_DATE"
                                ' Both timestamps are written straight to the source row by column
                                ' name rather than through SetPropertyValue.
                                CreditCardReqAnswer.SourceRow.Item(ValuePropInfo.ColumnName) = [Global].App.ServerDateTime
                            Case "REQ_STATUS_CODE"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, "NEW-REQUEST")
                            Case "LOG_MESSAGE"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, "New Request Submitted.")
                            ' Holds either the profile reference or the original's AuthReference,
                            ' depending on which path PerformSecondaryTransaction took.
                            Case "ORIGINAL_AUTH_REFERENCE"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, AuthReference)
                            Case "ORIGINAL_REQUEST_TOKEN"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, OriginalCreditCardReqAnswer.GetPropertyValue("RequestToken"))
                            Case "ORIGINAL_REQ_TYPE_CODE"
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, OriginalCreditCardReqAnswer.GetPropertyValue("ReqTypeCode"))
                            Case "CUSTOMER_IP_ADDRESS"
                                ' Fills the column with the first address DNS returns for the
                                ' machine running this code.
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString)
                            ' These empty cases stop approval, authorization and settlement values
                            ' from being copied from the original, so the new request starts
                            ' without them.
                            Case "APPROVED_FLAG"
                            Case "CC_AUTHORIZATION"
                            Case "SETTLEMENT_NO"
                            ' Copies by property Name, not column name, reading the same property
                            ' from the original answer.
                            Case Else
                                CreditCardReqAnswer.SetPropertyValue(ValuePropInfo, OriginalCreditCardReqAnswer.GetPropertyValue(ValuePropInfo.Name))
                        End Select
                    End If
                Next
                ' On a failed save, Message is rebuilt from the collection's validation issues,
                ' one per line.
                If Not CreditCardReqAnswers.Save() Then
                    Message = String.Empty
                    For Each Issue As CALNENIX.API.Core.Validation.IIssue In CreditCardReqAnswers.ValidationIssues
                        Message &= Issue.Message & Environment.NewLine
                    Next
                    Return Nothing
                End If
                Return CreditCardReqAnswers
            Catch ex As Exception
                ' Any exception, including DNS lookup or property access errors, is reported only
                ' through Message and a Nothing result.
                Message = ex.Message
                Return Nothing
            End Try
        End Function
#End Region
    End Class
End Namespace

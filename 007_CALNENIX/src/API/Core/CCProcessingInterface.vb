' Records and sends credit card, refund, stored-profile and eCheck requests, and provides the
' validators and date helpers those flows rely on. Authorize, Credit, CustomerProfile and
' AuthorizeECheck first add a request-answer business object and save it. Unless the payment is
' already settled or recorded as complete, they then send a request through the payment handler
' interface, write the response back to the same record and save again. ProcessResponse then fills
' the caller's ByRef AuthCode, AuthReference and Message. A failed first save stops the flow and
' reports the first validation issue, and VoidCredit only records, never contacting a handler.
' Per-handler switches come from [Global].InterfaceParameters and count as on only when their
' value is "Y".
Imports Milerel.DataServices.Common
Imports Milerel.Core
Imports System.Text.RegularExpressions
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.CommunicationLayer.Messages
Imports CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface
Imports CALNENIX.Server.UniversalPaymentHandler.Messages
Namespace API.Core
<Serializable()> _
Partial Public Class CCProcessingInterface
  Implements ICCProcessingInterface
  Private DeferredTaxAmount As Decimal = 0
  ''' <summary>
  ''' Shared, so one value is held for all instances of the type and is not part of an instance when
  ''' it is serialized.
  ''' </summary>
  Private Shared _Currency As Hashtable = Nothing
  Private Shared _CreditCardLicense As String = String.Empty
  ''' <summary>
  ''' Records a card request for a receipt and, unless PreSettledFlag is set, dispatches it to the
  ''' handler by RequestType. The incoming Message is kept as OriginalMessage and stored on the
  ''' record, and on return Message holds the outcome. If the first save fails, no handler call is
  ''' made.
  ''' </summary>
  Public Sub Authorize(ByVal RequestType As Enumerations.CreditCardInfo.RequestType, _
                         ByVal FARReceipt As IBusinessObject, _
                         ByVal PreSettledFlag As Boolean, _
                         ByVal PaymentHandler As String, _
                         ByVal MerchantId As String, _
                         ByVal Application As String, _
                         ByRef AuthCode As String, _
                         ByRef AuthReference As String, _
                         ByRef Message As String) Implements ICCProcessingInterface.Authorize

    Dim CCAuthBOC As IBusinessObjectCollection
    Dim CCAuthBO As IBusinessObject
    Dim OriginalMessage As String
    Dim sPaymentResponse As Response = Nothing

    'Initialize the global variables passed in
    OriginalMessage = Message
    ' Cleared so any text left on return comes from this call, not from the caller's input.
    Message = String.Empty

    'Get required information from the farReceipt
    CCAuthBOC = [Global].GetCollection(FARReceipt.Container.BusinessContext.OrgId, FARReceipt.Container.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")

    ' Copies the receipt's operator alias to the collection before the record is added, so the new
    ' record is stamped with it.
    CCAuthBOC.AddModOperatorAlias = FARReceipt.AddModOperatorAlias
    CCAuthBO = CCAuthBOC.AddNew
    ' The Set... helpers copy handler-specific fields from the receipt onto the new record; they
    ' run before the first save, so the persisted request already carries them.
    SetCustomBillingDescriptionToCCPReqAns(PaymentHandler, CCAuthBO, FARReceipt)
    'Set up the PayPal Values(EID and PayPal account ID) for DMP Request. DE8982
    SetPayPalInformationToCCPReqAns(PaymentHandler, CCAuthBO, FARReceipt)
    'Set up the POS values (StoreNumber, Register) for DMP Request. US1212.US5246.US5657.US5951.US6837
    SetPOSToCCPReqAns(PaymentHandler, CCAuthBO, FARReceipt)
    ' The caller's AuthReference and original message go into the record here, before it is saved.
    RecordCreditCardRequest(CCAuthBO, RequestType, PreSettledFlag, Application, FARReceipt, PaymentHandler, MerchantId, AuthReference, OriginalMessage)

    Dim dCaptureNewCCDetails As Boolean
    ' The request must be persisted before any handler call, so a save failure means the card is
    ' never contacted.
    If CCAuthBOC.Save Then

      ' Settled payments are only recorded: Message becomes Approved while AuthCode and
      ' AuthReference stay as passed in.
      If PreSettledFlag Then
        Message = "Approved"
      Else

        ' A RequestType not listed here leaves sPaymentResponse as Nothing, and that Nothing is
        ' still handed to the update and ProcessResponse calls below.
        Select Case RequestType
          Case Enumerations.CreditCardInfo.RequestType.PreSale, Enumerations.CreditCardInfo.RequestType.Sale
            sPaymentResponse = ProcessPreSale(CCAuthBO, FARReceipt, PaymentHandler, MerchantId, Application, AuthReference, OriginalMessage, Message)

          Case Enumerations.CreditCardInfo.RequestType.ManualAuth
            sPaymentResponse = ProcessManualAuth(CCAuthBO, FARReceipt, PaymentHandler, MerchantId, Application, Message, AuthCode)

          ' dCaptureNewCCDetails starts False; only a True result from the verification path skips
          ' the profile request, so with another handler code or verification off the profile is
          ' always requested.
          Case Enumerations.CreditCardInfo.RequestType.Profile
            'First check if Account Verification is being performed on an Receipt charge.
            'If this interfaces account verification is enabled, perform that prior to getting the Profile.
            If PaymentHandler = "VERISIGN" AndAlso IsAccountVerificationEnabled(PaymentHandler, MerchantId) Then
              dCaptureNewCCDetails = PerformAccountVerificationFromReceipt(RequestType, FARReceipt, CCAuthBOC, CCAuthBO, sPaymentResponse, PreSettledFlag, PaymentHandler, MerchantId, Application, AuthCode, AuthReference, Message)
            End If
            If Not dCaptureNewCCDetails Then
              sPaymentResponse = CreateCustomerProfileFromReceipt(CCAuthBO, FARReceipt, PaymentHandler, MerchantId, Application, OriginalMessage, AuthReference, Message)
            End If

          Case Enumerations.CreditCardInfo.RequestType.AccountVerification
            sPaymentResponse = AccountVerificationFromReceipt(CCAuthBO, FARReceipt, PaymentHandler, MerchantId, Application, AuthReference, Message)

        End Select
        ' Cleared after the handler call, so the reference returned stays empty unless
        ' ProcessResponse sets one from the response.
        AuthReference = String.Empty
        ' The response is written onto the record and saved a second time before ProcessResponse
        ' fills the ByRef outputs.
        UpdateCCPRequestAnswer(sPaymentResponse, CCAuthBO, Message)
        CCAuthBOC.Save()
        ProcessResponse(sPaymentResponse, AuthCode, AuthReference, Message)

      End If

    Else

      ' Only the first validation issue is reported; with none, a fixed message is used.
      If CCAuthBOC.ValidationIssues.Count > 0 Then
        Message = CCAuthBOC.ValidationIssues(0).Message
      Else
        Message = "Could not save credit card request answer"
      End If
    End If
  End Sub

  ''' <summary>
  ''' Records a refund against a voucher and returns the new CreditCardReqAnswerId, or 0 when the
  ''' record is not saved or the handler does not approve. A pre-settled voucher gives a Credit
  ''' record, COMPLETE, RefundType -1, with AuthRef taken from the voucher's CCAuthorization. An
  ''' unsettled voucher with no original reference gives a Credit record marked NEW-REQUEST that is
  ''' sent through ProcessCredit. An unsettled voucher with an original reference gives a completed
  ''' PreCredit with a fixed AuthRef. Only the second case contacts the handler.
  ''' </summary>
  Public Function Credit(ByVal Voucher As IBusinessObject, ByVal CreditCardInfo As ICCProcessingInterface.ICreditCard, ByVal Currency As String, _
                         ByVal ReceiptNumber As Long, ByVal OriginalReceiptNumber As Long, ByVal Batch As String, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String) As Long Implements ICCProcessingInterface.Credit

    Dim RefundBO As IBusinessObject
    Dim RefundBOC As IBusinessObjectCollection
    Dim RequestType As String
    Dim AuthRef As String
    Dim Complete As Boolean
    Dim Status As String
    Dim RequestMessage As String
    Dim OriginalMessage As String
    Dim OrgId As String
    Dim OrgUnitId As String
    Dim PreSettledFlag As Boolean
    ' Assigning Nothing to a Long gives 0, the value returned on every path that does not reach a
    ' saved, approved record.
    Dim CreditCardReqAnswerId As Long = Nothing
    Dim sPaymentResponse As Response = Nothing
    Dim RefundType As Integer


    OrgId = CStr(Voucher.GetPropertyValue("OrganizationId"))
    OrgUnitId = CStr(Voucher.GetPropertyValue("OrganizationUnitId"))

    ' Without card data nothing is recorded and 0 is returned.
    If CreditCardInfo Is Nothing Then
      Message = "Missing Credit Card Information"
    Else
      'Save the original message for the logger call
      OriginalMessage = Message
      Message = String.Empty
      RefundBOC = [Global].GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
      RefundBO = RefundBOC.AddNew

      ''check if 3pp is advantages
      PreSettledFlag = CBool(Voucher.GetPropertyValue("PreSettledFlag"))
      ''check if payment handler is vantiv or advantage
      If PreSettledFlag = False AndAlso PaymentHandler = "VANTIV" Then
        'US4653,US1212,StCh1,T3, added chart of account detail lines
        Dim arrecieptBOC As IBusinessObjectCollection = [Global].GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts")
        ' For one handler code on unsettled refunds, the billing description is copied only when
        ' exactly one receipt matches ReceiptNumber; zero or several matches skip it.
        arrecieptBOC.Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
        arrecieptBOC.Fill()
        If arrecieptBOC.Count = 1 Then
          SetCustomBillingDescriptionToCCPReqAns(PaymentHandler, RefundBO, arrecieptBOC.Item(0))
        End If
      End If
      ' These defaults describe the third case: a completed PreCredit against an existing
      ' authorization.
      RequestType = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.PreCredit)
      Status = "COMPLETE"
      RequestMessage = "Pre-Credit Recorded"
      Complete = True
      ' Either condition turns the request into a Credit; PreSettledFlag then chooses between a
      ' recorded settled refund and a new request sent to the handler.
      If PreSettledFlag = True OrElse _
         String.IsNullOrEmpty(CreditCardInfo.OriginalCCAuthReference) Then
        'This is an advantage refund
        'Credit Card will never be able to auth the refund. Change the request type to credit
        'and set the Auth Reference to the default reference so everything looks right
        RequestType = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.Credit)

        If PreSettledFlag = True Then
          ' RefundType stays at its default 0 on the other two paths.
          RefundType = -1
          RequestMessage = "Settled Refund Recorded"
          'for ERF sale transaction, the authrefernece is PF-Ref Number
          AuthRef = CStr(Voucher.GetPropertyValue("CCAuthorization"))
        Else
          ''Mark the request as new with no approval code in the culture such that it can be picked up from Third party batch job
          Status = "NEW-REQUEST"
          RequestMessage = "New Request Submitted."
          ' Complete = False is what routes this record to ProcessCredit after the save.
          Complete = False
          AuthRef = String.Empty
        End If
      Else
        AuthRef = "Personify"
      End If
      ' Amounts are converted with CDbl from the voucher; the trailing empty strings, zero and
      ' Nothing fill the remaining parameters with empty values, and OriginalMessage goes last for
      ' logging.
      FillCreditCardRequestRecord(RefundBO, OrgId, OrgUnitId, CStr(Voucher.GetPropertyValue("MasterCustomerId")), _
                                  CInt(Voucher.GetPropertyValue("SubCustomerId")), CreditCardInfo.Address, CreditCardInfo.City, CreditCardInfo.State, _
                                  CreditCardInfo.Zip, CreditCardInfo.CountryCode, Batch, ReceiptNumber, OriginalReceiptNumber, _
                                  CLng(Voucher.GetPropertyValue("VoucherNumber")), CreditCardInfo.CardNumber, _
                                  CreditCardInfo.ExpirationDate, CreditCardInfo.NameOnCard, CreditCardInfo.StartDate, _
                                  CreditCardInfo.IssuerNumber, CDbl(Voucher.GetPropertyValue("ActualRefundAmount")), CDbl(Voucher.GetPropertyValue("RefundAmount")), _
                                  Currency, PaymentHandler, MerchantId, RequestType, Status, RefundType, Complete, RequestMessage, AuthRef, _
                                  CreditCardInfo.OriginalCCAuthReference, CreditCardInfo.OriginalCCAuthToken, _
                                  CreditCardInfo.OriginalCCAuthRequestType, Application, String.Empty, String.Empty, 0, String.Empty, _
                                  String.Empty, String.Empty, String.Empty, String.Empty, Nothing, String.Empty, OriginalMessage)

      If RefundBOC.Save Then
        ' Completed records need no handler call, and AuthCode and AuthReference are cleared so no
        ' incoming values are returned.
        If Complete = True Then
          Message = "Approved"
          AuthCode = String.Empty
          AuthReference = String.Empty
          'Return the Credit Card Request Answer Id to the caller
          CreditCardReqAnswerId = CLng(RefundBO.GetPropertyValue("CreditCardReqAnswerId"))
        Else
          ' Only the NEW-REQUEST case reaches this handler call.
          sPaymentResponse = ProcessCredit(RefundBO, Voucher, CreditCardInfo.CardNumber, Application, OriginalMessage, Message)

          AuthReference = String.Empty
          UpdateCCPRequestAnswer(sPaymentResponse, RefundBO, Message)
          RefundBOC.Save()
          'NOTE: Since the return of the function is the CCReqAnsId, set the return AuthRef to nothing
          ProcessResponse(sPaymentResponse, AuthCode, AuthReference, Message)
          ' The approval check ignores case; any other Message, including empty, leaves the return
          ' value 0 even though the record was saved.
          If Not String.IsNullOrEmpty(Message) AndAlso Message.ToUpper = "APPROVED" Then
            'Return the Credit Card Request Answer Id to the caller
            CreditCardReqAnswerId = CLng(RefundBO.GetPropertyValue("CreditCardReqAnswerId"))
          End If
        End If
      Else
        If RefundBOC.ValidationIssues.Count > 0 Then
          Message = RefundBOC.ValidationIssues(0).Message
        Else
          Message = "Could not save credit card request answer"
        End If
      End If
    End If
    Return CreditCardReqAnswerId
  End Function
  ''' <summary>
  ''' Accepts only a PreCreditReversal, recording it as a completed request with RefundType -1 and
  ''' no handler call, and returns the new record's id. Any other RequestType is refused with a
  ''' message and returns 0, as do missing card data and a failed save.
  ''' </summary>
  Public Function VoidCredit(ByVal RequestType As Enumerations.CreditCardInfo.RequestType, _
                             ByVal Voucher As IBusinessObject, _
                             ByVal CreditCardInfo As ICCProcessingInterface.ICreditCard, _
                             ByVal Currency As String, _
                             ByVal ReceiptNumber As Long, _
                             ByVal OriginalReceiptNumber As Long, _
                             ByVal Batch As String, _
                             ByVal PaymentHandler As String, _
                             ByVal MerchantId As String, _
                             ByRef Message As String) As Long Implements ICCProcessingInterface.VoidCredit
    Dim RefundBO As IBusinessObject
    Dim RefundBOC As IBusinessObjectCollection
    Dim CreditCardReqAnswerId As Long


    Dim RequestTypeString As String
    Dim OriginalMessage As String
    Dim sPaymentResponse As Response = Nothing

    If CreditCardInfo Is Nothing Then
      Message = "Missing Credit Card Information"
    Else
      If RequestType = Enumerations.CreditCardInfo.RequestType.PreCreditReversal Then
        RequestTypeString = GetRequestTypeString(RequestType)
        ' Passed in the request-message slot of FillCreditCardRequestRecord, where Credit passes
        ' its status text; the caller's Message is not stored.
        OriginalMessage = "Request Completed"
        ' The collection is opened with the voucher container's context, while the record's org
        ' fields come from the voucher's own properties.
        RefundBOC = [Global].GetCollection(Voucher.Container.BusinessContext.OrgId, Voucher.Container.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
        RefundBO = RefundBOC.AddNew
        FillCreditCardRequestRecord(RefundBO, CStr(Voucher.GetPropertyValue("OrganizationId")), _
                                 CStr(Voucher.GetPropertyValue("OrganizationUnitId")), _
                                 CStr(Voucher.GetPropertyValue("MasterCustomerId")), _
                                 CInt(Voucher.GetPropertyValue("SubCustomerId")), _
                                 CreditCardInfo.Address, CreditCardInfo.City, CreditCardInfo.State, _
                                 CreditCardInfo.Zip, CreditCardInfo.CountryCode, _
                                 Batch, ReceiptNumber, OriginalReceiptNumber, _
                                 CLng(Voucher.GetPropertyValue("VoucherNumber")), _
                                 CreditCardInfo.CardNumber, _
                                 CreditCardInfo.ExpirationDate, CreditCardInfo.NameOnCard, _
                                 CreditCardInfo.StartDate, CreditCardInfo.IssuerNumber, _
                                 CDbl(Voucher.GetPropertyValue("ActualRefundAmount")), CDbl(Voucher.GetPropertyValue("RefundAmount")), _
                                 Currency, PaymentHandler, MerchantId, RequestTypeString, "COMPLETE", -1, True, _
                                 OriginalMessage, "Personify", _
                                 CreditCardInfo.OriginalCCAuthReference, CreditCardInfo.OriginalCCAuthToken, _
                                 CreditCardInfo.OriginalCCAuthRequestType, "FAR003D", "", "", 0, "", "", "", "", "", Nothing, "", "")
        ' Approved here only means the reversal record was saved.
        If RefundBOC.Save Then
          Message = "Approved"
          CreditCardReqAnswerId = CLng(RefundBO.GetPropertyValue("CreditCardReqAnswerId"))
        Else
          If RefundBOC.ValidationIssues.Count > 0 Then
            Message = RefundBOC.ValidationIssues(0).Message
          Else
            Message = "Could not save credit card request answer"
          End If
        End If
      Else
        Message = "Refund cannot be reversed as it has already settled, please create another receipt to charge the Credit Card."
      End If

    End If
    Return CreditCardReqAnswerId

  End Function

  ''' <summary>
  ''' Creates or deletes a stored card profile. The request is recorded first. For two handler codes
  ''' with account verification enabled, verification may replace the profile request; otherwise a
  ''' CustomerProfile request built from the record is sent. CustomerCreditCardProfileId is both
  ''' stored on the record and returned.
  ''' </summary>
  Public Sub CustomerProfile(ByVal RequestType As Enumerations.CreditCardInfo.RequestType, _
                             ByVal OrgID As String, _
                             ByVal OrgUnitID As String, _
                             ByVal MasterCustomerId As String, _
                             ByVal SubCustomerId As Integer, _
                             ByVal CCNumber As String, _
                             ByVal CCExpirationDate As Date, _
                             ByVal Cvv2Number As String, _
                             ByVal CreditCardType As String, _
                             ByVal CCName As String, _
                             ByVal AddressLine1 As String, _
                             ByVal City As String, _
                             ByVal State As String, _
                             ByVal Zip As String, _
                             ByVal Country As String, _
                             ByVal CCStartDate As Date, _
                             ByVal CCIssuerNumber As Integer, _
                             ByVal OriginalToken As String, _
                             ByVal Currency As String, _
                             ByVal PaymentHandler As String, _
                             ByVal MerchantId As String, _
                             ByVal Application As String, _
                             ByRef AuthCode As String, _
                             ByRef AuthReference As String, _
                             ByRef Message As String, _
                             ByRef CustomerCreditCardProfileId As Long) Implements ICCProcessingInterface.CustomerProfile

    Dim CCAuthBOC As IBusinessObjectCollection
    Dim CCAuthBO As IBusinessObject
    Dim RequestTypeString As String
    Dim sPaymentResponse As Response = Nothing

    'Initialize the global variables passed in
    RequestTypeString = String.Empty
    'Get required information from the farReceipt
    CCAuthBOC = [Global].GetCollection(OrgID, OrgUnitID, Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
    CCAuthBO = CCAuthBOC.AddNew
    ' A delete needs an existing token; ProfileDelete with an empty OriginalToken is recorded and
    ' sent as a Profile request instead.
    If RequestType = Enumerations.CreditCardInfo.RequestType.ProfileDelete AndAlso Not String.IsNullOrEmpty(OriginalToken) Then
      'The profile is being deleting. Add the profile delete to the queue
      RequestTypeString = GetRequestTypeString(RequestType)
    Else
      RequestTypeString = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.Profile)
    End If

    ' Status is left empty here, unlike the refund paths, and the caller's
    ' CustomerCreditCardProfileId is stored on the record.
    FillCreditCardRequestRecord(CCAuthBO, OrgID, OrgUnitID, MasterCustomerId, SubCustomerId, AddressLine1, City, State, Zip, Country, String.Empty, _
                                0, 0, 0, CCNumber, _
                                CCExpirationDate, CCName, CCStartDate, CCIssuerNumber, 0, 0, Currency, PaymentHandler, MerchantId, RequestTypeString, String.Empty, _
                                0, False, String.Empty, _
                                String.Empty, OriginalToken, String.Empty, String.Empty, Application, String.Empty, String.Empty, _
                                CustomerCreditCardProfileId, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Nothing, String.Empty, CreditCardType)

    Dim dCaptureNewCCDetails As Boolean
    If CCAuthBOC.Save Then

      ' Verification is tried for these two handler codes only, and only when the interface
      ' parameter enables it.
      If PaymentHandler = "VERISIGN" OrElse PaymentHandler = "VANTIV" Then
        'US2197-Fill the authorization reference field with the message response
        'if the account verification is turned turned on for this interface. 
        'This function will also update the CC request answer table.
        If IsAccountVerificationEnabled(PaymentHandler, MerchantId) Then
          dCaptureNewCCDetails = PerformAccountVerification(CCAuthBOC, CCAuthBO, sPaymentResponse, RequestTypeString, OrgID, OrgUnitID, MasterCustomerId, SubCustomerId, _
                                                            CCNumber, CCExpirationDate, Cvv2Number, _
                                                            CreditCardType, CCName, AddressLine1, City, State, Zip, Country, _
                                                             CCStartDate, CCIssuerNumber, OriginalToken, Currency, PaymentHandler, _
                                                             MerchantId, Application, AuthCode, AuthReference, Message)
        End If
      End If

      ' When verification did not take over, the request is built from the saved record plus the
      ' CVV2 and card type passed in directly.
      If Not dCaptureNewCCDetails Then
        Dim csRequest As New ThirdPartyInterfaces.PaymentHandlerInterface.CustomerProfile
        SetCreditCardRequestProperties(csRequest, CCAuthBO, Application, CCNumber, Cvv2Number)
        csRequest.CardType = CreditCardType
        ' Matching the delete type string detects the delete case chosen above, and the original
        ' token is then sent with the fixed prefix PROFILE.
        If RequestTypeString = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.ProfileDelete) Then
          csRequest.OriginalTransactionReference = "PROFILE" & OriginalToken
        Else
          csRequest.OriginalTransactionReference = String.Empty
        End If

        Message = String.Empty
        Message = csRequest.Process(sPaymentResponse)

      End If
      ' Runs on both paths with whatever sPaymentResponse holds, so the record is updated and
      ' saved whether verification or the profile request produced the response.
      UpdateCCPRequestAnswer(sPaymentResponse, CCAuthBO, Message)
      CCAuthBOC.Save()
      ProcessResponse(sPaymentResponse, AuthCode, AuthReference, Message)

      'return the profile number if a profile was created and the credit card request answer is approved
      If Not CustomerCreditCardProfileId = 0 AndAlso CBool(CCAuthBO.GetPropertyValue("ApprovedFlag")) Then
        ' Overwritten only when the caller passed a nonzero id and the record is approved; a
        ' caller passing 0 gets 0 back.
        CustomerCreditCardProfileId = CLng(CCAuthBO.GetPropertyValue("CustomerCreditCardProfileId"))
      End If
    Else
      If CCAuthBOC.ValidationIssues.Count > 0 Then
        Message = CCAuthBOC.ValidationIssues(0).Message
      Else
        Message = "Could not save credit card request answer"
      End If
    End If
  End Sub

  ''' <summary>
  ''' Looks up an earlier transaction by reference and reduces the result to ERROR, APPROVED or
  ''' DECLINED. No request record is written.
  ''' </summary>
  Public Sub Inquire(ByVal PaymentHandler As String, _
                     ByVal MerchantId As String, _
                     ByVal TransactionReference As String, _
                     ByRef AuthCode As String, _
                     ByRef Message As String) Implements ICCProcessingInterface.Inquire

    Dim InquireReq As New ThirdPartyInterfaces.PaymentHandlerInterface.Inquire()
    InquireReq.OriginalTransactionReference = TransactionReference
    InquireReq.PaymentHandler = PaymentHandler
    InquireReq.MerchantID = MerchantId
    ' The logon comes from MerchantLogon, which may differ from MerchantId.
    InquireReq.MerchantLogon = MerchantLogon(PaymentHandler, MerchantId)
    'See the Actumn copy of paymet handler interface for allowed values
    Dim InquireResponse As Response = Nothing
    ' An empty handler message means ERROR. APPROVED needs a handler message of SUCCESS, a
    ' response status of SUCCESS and a non-empty authorization code. Everything else, including a
    ' null response, is DECLINED. AuthCode changes only on APPROVED.
    Message = InquireReq.Process(InquireResponse)

    'Check for success
    If String.IsNullOrEmpty(Message) Then
      Message = "ERROR"
    ElseIf Message = "SUCCESS" AndAlso (Not InquireResponse Is Nothing) AndAlso Not (InquireResponse.TransactionStatus Is Nothing) AndAlso InquireResponse.TransactionStatus = "SUCCESS" AndAlso Not String.IsNullOrEmpty(InquireResponse.AuthorizationCode) Then
      Message = "APPROVED"
      AuthCode = InquireResponse.AuthorizationCode
    Else
      Message = "DECLINED"
    End If
  End Sub

  ''' <summary>
  ''' Records an eCheck request for a receipt, sends it with the receipt's FederalTaxId and writes
  ''' back the response. It returns the eCheck request-answer id.
  ''' </summary>
  Public Function AuthorizeECheck(ByVal FARReceipt As IBusinessObject, _
                           ByVal PaymentHandler As String, _
                           ByVal MerchantId As String, _
                           ByVal Application As String, _
                           ByRef AuthCode As String, _
                           ByRef AuthReference As String, _
                           ByRef Message As String) As Long Implements ICCProcessingInterface.AuthorizeECheck
    'US1672-RRK
    Dim ECheckAuthorizationRequest As New eCheckAuthorization
    Dim ECheckBOC As IBusinessObjectCollection
    Dim ECheckBO As IBusinessObject
    Dim ECheckAuthorizationResponse As Response = Nothing

    'Get required information from the farReceipt 
    'US3542,US1212,StCh1,T3, Added the AREcheckReqAnswersEx BOC 
    ECheckBOC = [Global].GetCollection(FARReceipt.Container.BusinessContext.OrgId, FARReceipt.Container.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "AREcheckReqAnswers")

    ECheckBO = ECheckBOC.AddNew
    RecordEcheckRequest(ECheckBO, Application, FARReceipt, PaymentHandler, MerchantId, AuthReference)

    Dim eCheckReqAnswerId As Long = 0
    ' The id is read right after this first save, so it is nonzero whenever the record saved,
    ' approved or not; 0 means the save failed and nothing was sent.
    If ECheckBOC.Save Then
      'Return the eCheck Request Answer Id to the caller
      eCheckReqAnswerId = CLng(ECheckBO.GetPropertyValue("EcheckReqAnswerId"))

      'Set up the payment handler interface object properties 
      SetECheckRequestProperties(ECheckAuthorizationRequest, ECheckBO, CStr(FARReceipt.GetPropertyValue("FederalTaxId")))

      Message = ECheckAuthorizationRequest.Process(ECheckAuthorizationResponse)

      'Update the Echeck Request Answer record
      UpdateEcheckRequestAnswer(ECheckAuthorizationResponse, ECheckBO, Message)
      ECheckBOC.Save()
      'process response
      ProcessResponse(ECheckAuthorizationResponse, AuthCode, AuthReference, Message)

    Else
      If ECheckBOC.ValidationIssues.Count > 0 Then
        Message = ECheckBOC.ValidationIssues(0).Message
      Else
        Message = "Could not save credit card request answer"
      End If
    End If

    Return eCheckReqAnswerId
  End Function

  ''' <summary>
  ''' Returns the last day of the given month, or MinValue when month is null or empty or year is
  ''' not four characters. The month must be two digits, since a one-digit month does not fit the
  ''' ddMMyyyy format and ParseExact throws FormatException. For month "04" the steps give the 1st
  ''' of April, then the 1st of May, then April 30; for "02" in a leap year the result is the 29th.
  ''' </summary>
  Public ReadOnly Property ExpirationDateFromMonthAndYear(ByVal month As String, ByVal year As String) As Date Implements ICCProcessingInterface.ExpirationDateFromMonthAndYear
    Get
      Dim rtn As DateTime = DateTime.MinValue
      If (Not (month) Is Nothing) AndAlso (month.Length > 0) AndAlso (Not (year) Is Nothing) AndAlso (year.Length = 4) Then
        rtn = DateTime.ParseExact("01" + month + year, "ddMMyyyy", Nothing)
        rtn = rtn.AddMonths(1)
        rtn = rtn.AddDays(-1)
      End If

      Return rtn

    End Get

  End Property

  ''' <summary>
  ''' Two-digit month text such as 07; MinValue gives an empty string.
  ''' </summary>
  Public ReadOnly Property ExpirationMonth(ByVal ExpirationDate As Date) As String
    Get

      Dim rtn As String = String.Empty
      If (ExpirationDate > DateTime.MinValue) Then
        rtn = ExpirationDate.Month.ToString
        If rtn.Length = 1 Then
          rtn = "0" & rtn
        End If
      End If

      Return rtn

    End Get

  End Property

  ''' <summary>
  ''' Four-digit year text; MinValue gives an empty string.
  ''' </summary>
  Public ReadOnly Property ExpirationYear(ByVal ExpirationDate As Date) As String Implements ICCProcessingInterface.ExpirationYear
    Get

      Dim rtn As String = String.Empty
      If (ExpirationDate > DateTime.MinValue) Then
        rtn = ExpirationDate.Year.ToString
      End If

      Return rtn

    End Get

  End Property

  ''' <summary>
  ''' Checks digits and length, then optionally the Luhn check digit and the start-digit rule via
  ''' CheckCard.
  ''' </summary>
  Public Function IsCreditCardNumberValid(ByVal CreditCardNumber As String, ByVal CCLength As String, _
                                          ByVal CCStartDigits As String, ByVal ValidateCheckDigit As Boolean) As Boolean Implements ICCProcessingInterface.IsCreditCardNumberValid
    Dim sum As Integer = 0
    Dim digit As Char
    Dim addend As Integer
    Dim timesTwo As Boolean
    Dim rtn As Boolean = False
    ' Null, empty, non-digit or wrong-length input fails before any checksum work; length rules
    ' come from CheckCCLength.
    If (Not String.IsNullOrEmpty(CreditCardNumber)) AndAlso Regex.IsMatch(CreditCardNumber, "^\d+$") AndAlso _
      CheckCCLength(CCLength, CreditCardNumber.Length) Then
      If ValidateCheckDigit Then
        ' Doubling starts on the first digit when the length is even, so it always lands on every
        ' second digit counted from the right and never on the last (check) digit. For "18": 1
        ' doubles to 2, plus 8 gives 10, so the number passes.
        timesTwo = ((CreditCardNumber.Length Mod 2) = 0)
        For Each digit In CreditCardNumber
          ' \d also matches non-ASCII decimal digits, which TryParse rejects, so such input
          ' returns False here.
          If Not Int32.TryParse(digit, addend) Then
            Return False
          End If
          If timesTwo Then
            addend *= 2
            ' Subtracting 9 equals adding the two digits of the doubled value, for example 7
            ' becomes 14 and then 5.
            If (addend > 9) Then
              addend -= 9
            End If
          End If
          sum += addend

          timesTwo = Not timesTwo
        Next
        rtn = ((sum Mod 10) = 0)
        ' Start digits are checked only after the checksum passes.
        If rtn Then
          rtn = CheckCard(CCStartDigits, CreditCardNumber)
        End If

      Else
        ' Without check-digit validation the start digits are not checked either; only digit
        ' content and length apply.
        rtn = True
      End If

    End If
    Return rtn
  End Function

  ''' <summary>
  ''' Returns True for a nine-digit string whose weighted checksum is a nonzero multiple of ten. The
  ''' checks applied are length, digit-only content and that checksum.
  ''' </summary>
  Public Function IsRoutingNumberValid(ByVal RoutingNumber As String) As Boolean Implements ICCProcessingInterface.IsRoutingNumberValid
    'The RoutingNumber (the nine-digit number which may start with two zeros, and which is at the beginning of the bottom row of numbers at the bottom of the check) must have nine digits.
    'The first two digits must be between "00" and "12" or "21" and "32". (Actually, according to the numbering scheme mentioned in the Wikipedia article referenced below, the first two digits should be 01 - 12 or 21 - 32. However, as it turns out, a routing number that begins with 00 has been assigned to someone. 00 is not a valid Federal Reserve routing prefix. However, is it possible that 00 might be a legitimate prefix for other financial institutions, like State Street Bank? http://en.wikipedia.org/wiki/ABA_routing_transit_number.
    '-The last digit must be the correct check digit, as explained here: http://www.moneyinstructions.com/routing-numbers/routing-number-check-digit.html.

    '10 validation and implementation for eCheck using RegEx
    Dim position As Integer
    Dim checksum As Integer
    Dim rtn As Boolean
    ' Length is tested on the trimmed text but the pattern on the raw text, so surrounding spaces
    ' fail the pattern and the later Trim changes nothing for accepted input.
    If Not (RoutingNumber Is Nothing) AndAlso RoutingNumber.Trim.Length = 9 _
    AndAlso Text.RegularExpressions.Regex.Match(RoutingNumber, "^[0-9]*$").Success Then
      RoutingNumber = RoutingNumber.Trim
      ' Digits are weighted 3, 7, 1 in each group of three. For 123456780:
      ' (3+14+3)+(12+35+6)+(21+56+0) = 150, a multiple of ten, so it is valid.
      For position = 0 To RoutingNumber.Length - 1 Step 3
        checksum += Integer.Parse(RoutingNumber(position)) * 3 + Integer.Parse(RoutingNumber(position + 1)) * 7 + Integer.Parse(RoutingNumber(position + 2)) * 1
      Next
      ' The nonzero condition rejects 000000000, whose checksum is 0.
      rtn = (((checksum > 0) AndAlso ((checksum Mod 10) = 0)))
    End If

    Return rtn

  End Function

  ''' <summary>
  ''' A card counts as valid through its whole expiry month, because only year and month are
  ''' compared with the server date and the day is ignored. MinValue is invalid.
  ''' </summary>
  Public Function IsExpirationDateValid(ByVal ExpirationDate As Date) As Boolean Implements ICCProcessingInterface.IsExpirationDateValid
    Dim rtn As Boolean = False
    If (ExpirationDate > DateTime.MinValue) Then
      If (ExpirationDate.Year > [Global].App.ServerDateTime.Date.Year) OrElse _
        ((ExpirationDate.Year = [Global].App.ServerDateTime.Date.Year) AndAlso (ExpirationDate.Month >= [Global].App.ServerDateTime.Date.Month)) Then
        rtn = True
      End If
    End If

    Return rtn

  End Function

  ''' <summary>
  ''' True only when the FORCED REFUND parameter equals "Y"; a missing, empty or any other value
  ''' gives False.
  ''' </summary>
  Public ReadOnly Property IsForcedRefundAllowed(PaymentHandler As String, MerchantId As String) As Boolean Implements ICCProcessingInterface.IsForcedRefundAllowed
    Get
      Dim ForcedRefundAllowed As String
      ForcedRefundAllowed = [Global].InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "FORCED REFUND")
      Return Not (String.IsNullOrEmpty(ForcedRefundAllowed) OrElse ForcedRefundAllowed <> "Y")

    End Get
  End Property

  ''' <summary>
  ''' Same "Y" rule as IsForcedRefundAllowed, read from the CC_PROFILE_NON_INV_ORDS parameter.
  ''' </summary>
  Public ReadOnly Property IsCCProfileAlwaysCreate(ByVal PaymentHandler As String, ByVal MerchantId As String) As Boolean Implements ICCProcessingInterface.IsCCProfileAlwaysCreate
    Get

      Dim CCProfileAlwaysCreate As String
      CCProfileAlwaysCreate = [Global].InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "CC_PROFILE_NON_INV_ORDS")
      Return Not (String.IsNullOrEmpty(CCProfileAlwaysCreate) OrElse CCProfileAlwaysCreate <> "Y")

    End Get
  End Property

  ''' <summary>
  ''' Resolves the logon in order: the MERCHANT LOGON parameter, else the MERCHANT ID parameter,
  ''' else the MerchantId argument.
  ''' </summary>
  Public ReadOnly Property MerchantLogon(PaymentHandler As String, MerchantId As String) As String Implements ICCProcessingInterface.MerchantLogon
    Get
      'B-40764:Merchant Logon will already be defined as a Name/Value pair in the INT_INTERFACE_DTL table for each Merchant. 
      'If the MerchantId is set to be the Log On (VI logs on by their MerchantID),this column is simply returning the field that SmartCOM needs to be correct.
      'However, business needs vary from SmartCOM :MerchantId and Merchant Logon could be set to different values. (BA Support scenario)
      Dim params As System.Collections.Hashtable
      Dim rtn As String = String.Empty
      params = [Global].InterfaceParameters.GetParamDetailValues(PaymentHandler, MerchantId)
      If params IsNot Nothing Then
        If params.ContainsKey("MERCHANT LOGON") Then
          rtn = params("MERCHANT LOGON").ToString
        ElseIf params.ContainsKey("MERCHANT ID") Then
          rtn = params("MERCHANT ID").ToString()
        End If
      End If
      ' A MERCHANT LOGON key with an empty value lands here directly without trying MERCHANT ID,
      ' and the result is empty only if MerchantId is.
      If String.IsNullOrEmpty(rtn) Then
        rtn = MerchantId
      End If
      Return rtn

    End Get
  End Property

  ''' <summary>
  ''' Same "Y" rule, read from USE ACCOUNT VERIFICATION; Authorize and CustomerProfile check it
  ''' before calling verification.
  ''' </summary>
  Public ReadOnly Property IsAccountVerificationEnabled(ByVal PaymentHandler As String, ByVal MerchantId As String) As Boolean Implements ICCProcessingInterface.IsAccountVerificationEnabled
    Get

      Dim AccountVerificationEnabled As String
      AccountVerificationEnabled = [Global].InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "USE ACCOUNT VERIFICATION")
      Return Not (String.IsNullOrEmpty(AccountVerificationEnabled) OrElse AccountVerificationEnabled <> "Y")

    End Get
  End Property

End Class
End Namespace

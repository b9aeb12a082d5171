' Holds one speed donation entry session for an accounts receivable batch: master defaults, the
' donor detail rows built from them, running totals, and the processing that turns pending rows
' into order records. AddNextDonor copies the master's solicitor, gift, product, marketing and
' fund/campaign/appeal defaults onto a new numbered detail. ProcessUnprocessedCreditCards groups
' pending and rejected rows by donor and authorizes each card once for its combined amount, unless
' cards are presettled. It then builds one order master async record per donor, card and check
' combination, with one line per approved row, and saves them all together. Setters that change
' many rows raise a Reset list change on the owning container so bound views reload.
Imports System.ComponentModel
Imports System.Collections
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.Base.CreditCardInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' Marked bindable and serializable so a master can sit in data-bound lists. Changes to the
    ''' three read-only flags reach the UI through PropertyChanged; broader changes go through the
    ''' container's Reset list event.
    ''' </summary>
    <Serializable()> _
    <Bindable(True)> _
    <ListBindable(True)> _
    <ToolboxItem(False)> _
    Public Class SpeedDonationEntryMaster
        Implements ISpeedDonationEntryMaster, INotifyPropertyChanged

        ''' <summary>
        ''' Raised only through NotifyPropertyChanged. Within this class it is raised only for
        ''' IsFundReadOnly, IsCampaignReadOnly and IsAppealReadOnly.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Copies the batch id and organization ids from the batch and keeps the batch object, so
        ''' BatchInfo needs no database lookup afterwards. oBatch must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal oBatch As IARBatch)
            _BatchId = oBatch.Batch
            _BatchInfo = oBatch
            _OrgId = oBatch.OrganizationId
            _OrgUnitId = oBatch.OrganizationUnitId
        End Sub

#Region " Public Methods "
        ''' <summary>
        ''' This method will add a new detail record and will set default values from the master record
        ''' </summary>
        Public Function AddNextDonor() As ISpeedDonationEntryDetail Implements ISpeedDonationEntryMaster.AddNextDonor
            ' The detail is created with a reference back to this master before any defaults are
            ' applied.
            Dim oDetail As New SpeedDonationEntryDetail(Me)
            ' Defaults are applied before the row joins the list, so it already has its UniqueID
            ' and PENDING status when bound views see it.
            SetDefaultFromMaster(oDetail)
            Details.Add(oDetail)

            ' A Reset with index 0 makes bound grids reload everything, because the master's
            ' totals and counts change as well. Container must be a SpeedDonationEntryMasters at
            ' runtime for this cast to succeed.
            If Container IsNot Nothing Then
                CType(Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If
            Return oDetail
        End Function

        Public Property SolicitorName() As String Implements ISpeedDonationEntryMaster.SolicitorName
            Get
                Return _SolicitorName
            End Get
            Set(ByVal value As String)
                _SolicitorName = value
            End Set
        End Property

        Public Property SolicitorMastCust() As String Implements ISpeedDonationEntryMaster.SolicitorMastCust
            Get
                Return _SolicitorMastCust
            End Get
            Set(ByVal value As String)
                _SolicitorMastCust = value
            End Set
        End Property

        Public Property SolicitorSubCust() As Integer Implements ISpeedDonationEntryMaster.SolicitorSubCust
            Get
                Return _SolicitorSubCust
            End Get
            Set(ByVal value As Integer)
                _SolicitorSubCust = value
            End Set
        End Property

        ''' <summary>
        ''' Has no public setter. It changes only in the DefaultProductID setter, which copies it
        ''' from the product's AppealExclusiveFlag.
        ''' </summary>
        Public ReadOnly Property IsAppealReadOnly() As Boolean Implements ISpeedDonationEntryMaster.IsAppealReadOnly
            Get
                Return _IsAppealReadOnly
            End Get
        End Property

        Public Property Appeal() As String Implements ISpeedDonationEntryMaster.Appeal
            Get
                Return _Appeal
            End Get
            Set(ByVal value As String)
                ' While the flag is set, assignments are silently dropped with no error, so a
                ' caller cannot tell whether the value took.
                If Not IsAppealReadOnly Then
                    _Appeal = value
                End If
            End Set
        End Property

        Public Property BatchId() As String Implements ISpeedDonationEntryMaster.BatchId
            Get
                Return _BatchId
            End Get
            Set(ByVal value As String)
                _BatchId = value
            End Set
        End Property

        Public ReadOnly Property BatchTotal() As Decimal Implements ISpeedDonationEntryMaster.BatchTotal
            Get
                ' Includes amounts already held in the batch's order async views. Example: rows of
                ' 10 and 20 plus 100 already recorded give 130.
                Return GetBatchTotal("ALL")
            End Get
        End Property

        Public ReadOnly Property IsCampaignReadOnly() As Boolean Implements ISpeedDonationEntryMaster.IsCampaignReadOnly
            Get
                Return _IsCampaignReadOnly
            End Get
        End Property

        Public Property Campaign() As String Implements ISpeedDonationEntryMaster.Campaign
            Get
                Return _Campaign
            End Get
            Set(ByVal value As String)
                ' As with Appeal, a locked campaign silently ignores new values.
                If Not IsCampaignReadOnly Then
                    _Campaign = value
                End If
            End Set
        End Property

        Public Function ClearSpeedEntryInfo() As Boolean Implements ISpeedDonationEntryMaster.ClearSpeedEntryInfo

        End Function

        Public Property Container() As ISpeedDonationEntryMasters Implements ISpeedDonationEntryMaster.Container
            Get
                Return _Container
            End Get
            Set(ByVal value As ISpeedDonationEntryMasters)
                _Container = value
            End Set
        End Property

        Public Property ExistingPledgePaymentFlag() As Boolean Implements ISpeedDonationEntryMaster.ExistingPledgePaymentFlag
            Get
                Return _ExistingPledgePaymentFlag
            End Get
            Set(ByVal value As Boolean)
                _ExistingPledgePaymentFlag = value
                ' Only switching the flag on clears the gift defaults; switching it off leaves
                ' them empty until they are set again. Because DefaultProductID is assigned
                ' through its setter, a changed value also resets the read-only flags and repeats
                ' the product lookup.
                If _ExistingPledgePaymentFlag = True Then
                    DefaultGiftCode = String.Empty
                    DefaultGiftType = String.Empty
                    DefaultProductID = 0
                    DefaultGiftName = String.Empty
                    If Me.Container IsNot Nothing Then
                        ' The cleared defaults affect the rows that AddNextDonor creates next, so
                        ' bound views are told to reload.
                        CType(Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
                    End If
                End If
            End Set
        End Property

        Public Property DefaultGiftAmount() As Decimal Implements ISpeedDonationEntryMaster.DefaultGiftAmount
            Get
                Return _DefaultGiftAmount
            End Get
            Set(ByVal value As Decimal)
                _DefaultGiftAmount = value
            End Set
        End Property

        Public Property DefaultGiftType() As String Implements ISpeedDonationEntryMaster.DefaultGiftType
            Get
                Return _DefaultGiftType
            End Get
            Set(ByVal value As String)
                _DefaultGiftType = value
            End Set
        End Property

        Public Property DefaultGiftCode() As String Implements ISpeedDonationEntryMaster.DefaultGiftCode
            Get
                Return _DefaultGiftCode
            End Get
            Set(ByVal value As String)
                _DefaultGiftCode = value
            End Set
        End Property

        Public Property DefaultGiftName() As String Implements ISpeedDonationEntryMaster.DefaultGiftName
            Get
                Return _DefaultGiftName
            End Get
            Set(ByVal value As String)
                _DefaultGiftName = value
            End Set
        End Property

        ''' <summary>
        ''' Held as a string but converted with CLng both here and in SetDefaultFromMaster, so any
        ''' value assigned must be numeric.
        ''' </summary>
        Public Property DefaultProductID() As String Implements ISpeedDonationEntryMaster.DefaultProductID
            Get
                Return _DefaultProductID
            End Get
            Set(ByVal value As String)
                ' Assigning the same value again does nothing, which avoids a repeat product query
                ' and a reset of the flags.
                If _DefaultProductID <> value Then
                    _DefaultProductID = value
                    ' The three flags are cleared before the lookup so the Fund, Campaign and
                    ' Appeal setters below accept the new product's values. If the flags were left
                    ' as they were, the previous product's locked values would stay in place.
                    _IsFundReadOnly = False
                    NotifyPropertyChanged("IsFundReadOnly")
                    _IsCampaignReadOnly = False
                    NotifyPropertyChanged("IsCampaignReadOnly")
                    _IsAppealReadOnly = False
                    NotifyPropertyChanged("IsAppealReadOnly")
                    Dim oProduct As IProduct
                    ' Products are loaded into a read-only collection filled for this single
                    ' product id, and only the first item is used.
                    Dim oProducts As IProducts = CType([Global].GetCollectionReadOnly(OrgId, OrgUnitId, NamespaceEnum.ProductInfo, "Products"), IProducts)
                    oProducts.Fill(CLng(value))
                    oProduct = oProducts(0)
                    ' If no product comes back, Fund, Campaign and Appeal keep their old values
                    ' and all three stay editable.
                    If oProduct IsNot Nothing Then
                        Fund = oProduct.FundString
                        Campaign = oProduct.CampaignString
                        Appeal = oProduct.AppealString
                        ' The exclusive flags are applied only after the values are copied, so the
                        ' values that end up locked are this product's.
                        _IsFundReadOnly = oProduct.FundExclusiveFlag
                        NotifyPropertyChanged("IsFundReadOnly")
                        _IsCampaignReadOnly = oProduct.CampaignExclusiveFlag
                        NotifyPropertyChanged("IsCampaignReadOnly")
                        _IsAppealReadOnly = oProduct.AppealExclusiveFlag
                        NotifyPropertyChanged("IsAppealReadOnly")
                    End If
                End If
            End Set
        End Property

        Public Property DefaultReceiptType() As String Implements ISpeedDonationEntryMaster.DefaultReceiptType
            Get
                Return _DefaultReceiptType
            End Get
            Set(ByVal value As String)
                _DefaultReceiptType = value
            End Set
        End Property

        Public ReadOnly Property Details() As ISpeedDonationEntryDetails Implements ISpeedDonationEntryMaster.Details
            Get
                ' Created on first access with the master's organization ids and reused after
                ' that.
                If _Details Is Nothing Then
                    _Details = New SpeedDonationEntryDetails(OrgId, OrgUnitId)
                End If
                Return _Details
            End Get
        End Property

        Public ReadOnly Property IsFundReadOnly() As Boolean Implements ISpeedDonationEntryMaster.IsFundReadOnly
            Get
                Return _IsFundReadOnly
            End Get
        End Property

        Public Property Fund() As String Implements ISpeedDonationEntryMaster.Fund
            Get
                Return _Fund
            End Get
            Set(ByVal value As String)
                If Not IsFundReadOnly Then
                    _Fund = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' When True, CreateMasterAndDetailAsyncRecords skips card authorization and approves card
        ''' rows directly.
        ''' </summary>
        Public Property IsPresettledCreditCards() As Boolean Implements ISpeedDonationEntryMaster.IsPresettledCreditCards
            Get
                Return _IsPresettledCreditCards
            End Get
            Set(ByVal value As Boolean)
                _IsPresettledCreditCards = value
            End Set
        End Property

        Public Property KeyCode() As String Implements ISpeedDonationEntryMaster.KeyCode
            Get
                Return _KeyCode
            End Get
            Set(ByVal value As String)
                ' The key code is stored before the lookup because OnKeyCodeChange reads the
                ' field, and it may blank the field again when no mailing matches.
                _KeyCode = value
                'Default values based on keycode
                OnKeyCodeChange()
                If Me.Container IsNot Nothing Then
                    ' A key code can change market, list, campaign, fund and appeal defaults, so
                    ' bound views are told to reload.
                    CType(Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
                End If

            End Set
        End Property

        Public Property IsSuccessfullyProcessed() As Boolean Implements ISpeedDonationEntryMaster.IsSuccessfullyProcessed
            Get
                Return _IsSuccessfullyProcessed
            End Get
            Set(ByVal value As Boolean)
                _IsSuccessfullyProcessed = value
            End Set
        End Property

        Public Property MarketCode() As String Implements ISpeedDonationEntryMaster.MarketCode
            Get
                Return _MarketCode
            End Get
            Set(ByVal value As String)
                _MarketCode = value
            End Set
        End Property

        Public ReadOnly Property PaymentFrequencyList() As ICodeList Implements ISpeedDonationEntryMaster.PaymentFrequencyList
            Get
                ' Built once from the FND PAYOUT_FREQUENCY application codes and cached. Codes
                ' that change in the application cache later are not picked up.
                If _PaymentFrequencyList Is Nothing Then
                    _PaymentFrequencyList = New CodeList()
                    Dim oApplicationCodes As IApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("FND", "PAYOUT_FREQUENCY")
                    For Each oApplicationCode As IApplicationCode In oApplicationCodes
                        _PaymentFrequencyList.Add(oApplicationCode.Code, oApplicationCode.Description)
                    Next
                End If
                Return _PaymentFrequencyList
            End Get
        End Property

        ''' <summary>
        ''' This will return the valid receipt list for the batch. Batch receipt type codes will be setup as the user codes
        ''' </summary>
        Public ReadOnly Property ReceiptTypeList() As ICodeList Implements ISpeedDonationEntryMaster.ReceiptTypeList
            Get
                ' One entry is added per batch detail, using its receipt type code. The list is
                ' cached, so batch details changed afterwards are not reflected.
                If _ReceiptTypeList Is Nothing Then
                    _ReceiptTypeList = New CodeList
                    For Each oBatchDetail As IARBatchDetail In BatchInfo.Details
                        _ReceiptTypeList.Add(oBatchDetail.ReceiptTypeCodeString)
                    Next
                End If
                Return _ReceiptTypeList
            End Get
        End Property

        Public Sub NotifyPropertyChanged(ByVal propertyName As String) Implements ISpeedDonationEntryMaster.NotifyPropertyChanged
            ' The catch only rethrows, so exceptions from handlers reach the caller unchanged.
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Property OrgId() As String Implements ISpeedDonationEntryMaster.OrgId
            Get
                Return _OrgId
            End Get
            Set(ByVal value As String)
                _OrgId = value
            End Set
        End Property

        Public Property OrgUnitId() As String Implements ISpeedDonationEntryMaster.OrgUnitId
            Get
                Return _OrgUnitId
            End Get
            Set(ByVal value As String)
                _OrgUnitId = value
            End Set
        End Property

        Public Property ListCode() As String Implements ISpeedDonationEntryMaster.ListCode
            Get
                Return _ListCode
            End Get
            Set(ByVal value As String)
                _ListCode = value
            End Set
        End Property
#End Region

#Region " Private Methods "
        Public ReadOnly Property ApprovedTotal() As Decimal Implements ISpeedDonationEntryMaster.ApprovedTotal
            Get
                ' Reads only rows in Details. Unlike BatchTotal, it leaves out amounts already in
                ' the batch's order async views.
                Return GetBatchTotal("APPROVED")
            End Get
        End Property

        Public ReadOnly Property RejectedTotal() As Decimal Implements ISpeedDonationEntryMaster.RejectedTotal
            Get
                ' Passing PENDING sums both PENDING and REJECTED rows. Example: rows of 10
                ' APPROVED, 20 PENDING and 30 REJECTED give 50 here and 10 for ApprovedTotal.
                Return GetBatchTotal("PENDING")
            End Get
        End Property

        Public ReadOnly Property ReceiptsCount() As Integer Implements ISpeedDonationEntryMaster.ReceiptsCount
            Get
                ' Counts current detail rows plus order async detail views already recorded for
                ' the batch.
                Return GetReciptCounts()
            End Get
        End Property

        Public ReadOnly Property UnprocessedRecordsExists() As Boolean Implements ISpeedDonationEntryMaster.UnprocessedRecordsExists
            Get
                ' Any status other than APPROVED counts, including PENDING and REJECTED. An empty
                ' list gives False.
                For Each oDetail As SpeedDonationEntryDetail In Details
                    If oDetail.ProcessStatus <> "APPROVED" Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' This method will check the total of credit card gift amounts per donor and if that ammount is less then the CC thrhold then and creates a 
        ''' master and one detail record in the order master async tables.
        ''' </summary>
        Public Function ProcessUnprocessedCreditCards() As Boolean Implements ISpeedDonationEntryMaster.ProcessUnprocessedCreditCards

            ' strPreviousDonorId holds the donor whose group is being collected. bNewCustomer
            ' records that at least one change of donor was seen. bLastRec records that the final
            ' row in the list qualified.
            Dim strPreviousDonorId As String = String.Empty
            Dim bLastRec As Boolean = False
            Dim bNewCustomer As Boolean = False
            Dim bRecordsExists As Boolean = False
            Dim bfailedToSubmitAtLeastOneRecord As Boolean = False

            'get a list of all detail records that do not have a complete master record in the async tables
            Details.Sort("DonorId", System.ComponentModel.ListSortDirection.Ascending)
            ' Details was sorted by DonorId just before this loop, so each donor's rows sit next
            ' to each other and a change of DonorId marks the end of a group.
            For index As Integer = 0 To Details.Count - 1
                Dim oDetail As ISpeedDonationEntryDetail = Details(index)
                ' Only PENDING and REJECTED rows take part in grouping. APPROVED rows are skipped,
                ' so a donor whose rows are all approved is not sent again.
                If oDetail.ProcessStatus = "PENDING" OrElse oDetail.ProcessStatus = "REJECTED" Then
                    bRecordsExists = True
                    ' The first qualifying row opens the first group without processing anything.
                    If strPreviousDonorId.Length = 0 Then
                        strPreviousDonorId = oDetail.DonorId
                        bNewCustomer = False
                    End If
                    ' Example with sorted qualifying donors A, A, B: row 0 opens A, row 1
                    ' continues it, and row 2 sends A for processing and opens B.
                    If strPreviousDonorId <> oDetail.DonorId Then
                        bfailedToSubmitAtLeastOneRecord = CreateMasterAndDetailAsyncRecords(strPreviousDonorId)
                        strPreviousDonorId = oDetail.DonorId
                        bNewCustomer = True
                    End If
                    'reached to last detail record in collection then set to flag to process existing detail records.

                    If index = Details.Count - 1 Then
                        ' Continuing the example, row 2 is the last index, so bLastRec is set and
                        ' B is left for the call after the loop.
                        strPreviousDonorId = oDetail.DonorId
                        bLastRec = True
                    End If
                End If

            Next
            ' The closing call handles the donor still held in strPreviousDonorId when the last
            ' row qualified or no donor change was seen. When no row qualifies at all, the call
            ' still runs, with an empty donor id.
            If bLastRec OrElse bNewCustomer = False Then
                bfailedToSubmitAtLeastOneRecord = CreateMasterAndDetailAsyncRecords(strPreviousDonorId)
            End If
            ' Takes the inverse of the value returned by the most recent
            ' CreateMasterAndDetailAsyncRecords call.
            IsSuccessfullyProcessed = Not bfailedToSubmitAtLeastOneRecord
            ' Order masters built for all donors sit in the one shared oOrderMasterAsyncs
            ' collection and are saved in a single call. A failed save marks the run unsuccessful
            ' even when every authorization passed.
            If bRecordsExists AndAlso oOrderMasterAsyncs IsNot Nothing AndAlso oOrderMasterAsyncs.Count > 0 Then
                If Not oOrderMasterAsyncs.Save Then
                    Me.IsSuccessfullyProcessed = False
                End If
            End If

            If Container IsNot Nothing Then
                ' Row statuses and totals have changed, so bound views are told to reload.
                CType(Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If
            Return Me.IsSuccessfullyProcessed
        End Function ' Public Function ProcessUnprocessedCreditCards() As Boolean

        ''' <summary>
        ''' Returns detail reciptcount plus order masterasync view object count
        ''' </summary>
        Private Function GetReciptCounts() As Integer
            ' Example: 3 rows in Details and 5 recorded order async views give 7. The views are
            ' skipped when no batch can be found.
            Dim ReceiptCount As Integer = 0
            ReceiptCount = Me.Details.Count
            If Me.BatchInfo IsNot Nothing Then
                ReceiptCount += Me.BatchInfo.OrderMasterAsyncDetailsViewList.Count
            End If

            Return ReceiptCount


        End Function ' Private Function GetReciptCounts() As Integer

        ''' <summary>
        ''' Returns APPROVED or REJECTED from AutorizeCreditCard. It returns an empty string when no
        ''' row has this donor and card number.
        ''' </summary>
        Private Function ValidateCreditCard(ByVal DonorCustomerId As String, ByVal strCreditCardNo As String) As String
            Dim bCardFound As Boolean = False
            Dim ConsolidatedGiftAmout As Decimal = 0
            Dim oCCDetail As SpeedDonationEntryDetail
            Dim oRecDetail As SpeedDonationEntryDetail = Nothing
            Dim strReturn As String = String.Empty
            oCCDetail = Nothing
            oRecDetail = Nothing
            For Each oRecDetail In Details
                ' Sums every row in Details with this donor and card, whatever its status, so the
                ' card is authorized once for the combined amount. Example: gifts of 25 and 50 on
                ' the same card are authorized together as 75.
                If oRecDetail.DonorId = DonorCustomerId AndAlso oRecDetail.CreditCardNo = strCreditCardNo Then
                    ConsolidatedGiftAmout += oRecDetail.GiftAmount
                    oCCDetail = oRecDetail
                    bCardFound = True
                End If
            Next
            ' The last matching row supplies the cardholder name, address, expiry, security number
            ' and receipt type used for the authorization.
            If bCardFound AndAlso oCCDetail IsNot Nothing Then
                strReturn = AutorizeCreditCard(oCCDetail, ConsolidatedGiftAmout)
            End If
            Return strReturn
        End Function

        ''' <summary>
        ''' Builds a temporary receipt in a new ARReceipts collection only so
        ''' PreValidateCreditAndAuthorize can run against it. Matching rows are updated through
        ''' SetStatusToMatchingCustomerRecord. The result is always APPROVED or REJECTED.
        ''' </summary>
        Private Function AutorizeCreditCard(ByVal oSpeedDetail As SpeedDonationEntryDetail, ByVal ConsolidatedGiftAmout As Decimal) As String
            Dim strReturn As String = String.Empty
            Dim oTmpReciept As IARReceipt
            Dim oTmpReciepts As IARReceipts
            oTmpReciepts = CType([Global].GetCollection(Me.OrgId, Me.OrgUnitId, NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
            oTmpReciept = oTmpReciepts.AddNew
            'Populate Receipt properties
            With oTmpReciept
                ' Base and actual amounts are both the combined total for the card, and the
                ' currency comes from the organization.
                .BaseAmount = ConsolidatedGiftAmout
                .ActualAmount = ConsolidatedGiftAmout
                .CurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.OrgId).CurrencyCodeString
                .BillMasterCustomerId = oSpeedDetail.DonorId
                .BillSubCustomerId = 0
                .MasterCustomerId = oSpeedDetail.DonorId
                .SubCustomerId = 0
                .CreditCardFlag = True
                .CCName = oSpeedDetail.CCName
                .CCAddress1 = oSpeedDetail.CCAddress
                .CCCity = oSpeedDetail.CCCity
                .CCState = oSpeedDetail.CCState
                .CCPostalCode = oSpeedDetail.CCPostalCode
                .CCCountryCode = oSpeedDetail.CCCountryCode
                ' Both properties are unlocked so the card number and expiry can be assigned on
                ' the next lines.
                .ReadOnly("CCReferenceDecrypted") = False
                .ReadOnly("CCExpirationDate") = False
                .CCReferenceDecrypted = oSpeedDetail.CreditCardNo
                .CCExpirationDate = oSpeedDetail.CCExpDate
                .Cvv2Number = oSpeedDetail.CCSecurityNumber
                .CCStartDate = oSpeedDetail.CCStartDate
                .CCBatch = Me.BatchId
                .ReceiptTypeCode.Code = oSpeedDetail.ReceiptType
                ' Validation events are switched off during authorization, so issues only collect
                ' in ValidationIssues. The trigger is switched back on before the With block ends.
                .ValidationIssues.TriggerValidationIssueEvent = False
                If Not .PreValidateCreditAndAuthorize Then
                    strReturn = "REJECTED"
                    ' Rows are rejected only when exactly one issue is raised and it is an
                    ' authorization failure or an invalid card number. Any other failure returns
                    ' REJECTED without touching the rows, so they keep their current status.
                    If .ValidationIssues.Count = 1 Then
                        If TypeOf (.ValidationIssues(0)) Is CreditCardAuthorizationFailedIssue OrElse _
                         TypeOf (.ValidationIssues(0)) Is InvalidCreditCardNumberIssue Then
                            ' The check number is passed but not used for matching: rows that
                            ' carry a card are matched by card number, and the message becomes
                            ' their reject reason.
                            SetStatusToMatchingCustomerRecord(oSpeedDetail.DonorId, oSpeedDetail.CreditCardNo, oSpeedDetail.CheckNumber, 0, .ValidationIssues(0).Message)
                            ' The handled issue is cleared from the temporary receipt once it has
                            ' been recorded on the rows.
                            .ValidationIssues.ClearResponseNotRequiredIssues()
                        End If
                    End If
                Else
                    Dim oCCPI As ICCProcessingInterface = New CCProcessingInterface
                    ' Records a PRE-SALE request tied to the receipt's session and batch. Its
                    ' answer id is stored on the approved rows as CCTransactionID and later copied
                    ' to the order master.
                    Dim oAuthResp As ICreditCardReqAnswer = CType(oCCPI.GetCreditCardRequestAnswer(Me.OrgId, Me.OrgUnitId, 0, 0, "PRE-SALE", "Null", "Y", oTmpReciept.SessionID, oTmpReciept.Batch, 0), ICreditCardReqAnswer)

                    If oAuthResp IsNot Nothing Then
                        SetStatusToMatchingCustomerRecord(oSpeedDetail.DonorId, oSpeedDetail.CreditCardNo, oSpeedDetail.CheckNumber, oAuthResp.CreditCardReqAnswerId)
                        strReturn = "APPROVED"
                    Else
                        strReturn = "REJECTED"
                        ' No row status changes on this path. Only the row used for the
                        ' authorization gets a reject reason.
                        oSpeedDetail.CCRejectReason = "Failed to create CCP Request record"
                    End If

                End If
                .ValidationIssues.TriggerValidationIssueEvent = True
            End With ' With oTmpReciept
            Return strReturn

        End Function

        ''' <summary>
        ''' Updates every row for the donor that matches: rows with a card number match by card, and
        ''' rows without one match by check number. A non-empty RejectReason rejects the matched
        ''' rows; an empty one approves them.
        ''' </summary>
        Private Sub SetStatusToMatchingCustomerRecord(ByVal DonorCustomerID As String, ByVal strCCNumber As String, ByVal strCheckNumber As String, ByVal CreditCardReqAnswerId As Long, Optional ByVal RejectReason As String = "")
            For index As Integer = 0 To Me.Details.Count - 1
                If Me.Details(index).DonorId = DonorCustomerID Then
                    ' Because card rows match only by card number, a call made for a check-only
                    ' combination, with an empty card number, never touches them.
                    If Not Me.Details(index).CreditCardNo Is Nothing AndAlso Me.Details(index).CreditCardNo.Length > 0 Then
                        If Me.Details(index).CreditCardNo = strCCNumber Then
                            If RejectReason.Length > 0 Then
                                ' The declined flag is set only for card rows. On approval the
                                ' answer id is stored so the order master can carry it.
                                Me.Details(index).IsCreditCardDeclined = True
                                Me.Details(index).CCRejectReason = RejectReason
                                Me.Details(index).ProcessStatus = "REJECTED"
                            Else
                                Me.Details(index).IsCreditCardDeclined = False
                                Me.Details(index).CCTransactionID = CreditCardReqAnswerId
                                Me.Details(index).ProcessStatus = "APPROVED"
                            End If

                        End If
                    Else
                        ' The reason is always overwritten here, so approving a check row clears
                        ' any earlier rejection message.
                        If Me.Details(index).CheckNumber = strCheckNumber Then
                            Me.Details(index).CCRejectReason = RejectReason
                            If RejectReason.Length > 0 Then
                                Me.Details(index).ProcessStatus = "REJECTED"
                            Else
                                Me.Details(index).ProcessStatus = "APPROVED"
                            End If
                        End If
                    End If

                End If

            Next

        End Sub

        ''' <summary>
        ''' Returns detached copies of the donor's rows that are not yet APPROVED. Solicitor fields
        ''' come from the master, not from the row, and only the id, donor, card, check, amount and
        ''' gift type are copied.
        ''' </summary>
        Private Function GetDetailRecordsForDonor(ByVal DonorCustomerID As String) As SpeedDonationEntryDetails
            Dim oNewDetailRecord As SpeedDonationEntryDetail
            Dim oFilteredDetails As New SpeedDonationEntryDetails(Me.OrgId, Me.OrgUnitId)
            oNewDetailRecord = Nothing
            For Each oDetailRecord As SpeedDonationEntryDetail In Details
                If oDetailRecord.DonorId = DonorCustomerID AndAlso oDetailRecord.ProcessStatus <> "APPROVED" Then
                    oNewDetailRecord = New SpeedDonationEntryDetail(Me)
                    With oNewDetailRecord
                        .UniqueID = oDetailRecord.UniqueID
                        .SolicitorMastCust = Me.SolicitorMastCust
                        .SolicitorSubCust = Me.SolicitorSubCust
                        .SolicitorName = Me.SolicitorName
                        .DonorId = oDetailRecord.DonorId
                        ' Starting from String.Empty turns a Nothing card or check number into an
                        ' empty string. This keeps the keys built by GetDistinctListForDonor and
                        ' the comparisons in CreateMasterAndDetailAsyncRecords consistent.
                        .CheckNumber = String.Empty
                        .CreditCardNo = String.Empty
                        If Not (oDetailRecord.CreditCardNo Is Nothing) AndAlso oDetailRecord.CreditCardNo.Length > 0 Then
                            .CreditCardNo = oDetailRecord.CreditCardNo
                        End If
                        If Not (oDetailRecord.CheckNumber Is Nothing) AndAlso oDetailRecord.CheckNumber.Length > 0 Then
                            .CheckNumber = oDetailRecord.CheckNumber
                        End If
                        .GiftAmount = oDetailRecord.GiftAmount
                        .GiftType = oDetailRecord.GiftType
                    End With ' With oNewDetailRecord
                    oFilteredDetails.Add(oNewDetailRecord)
                End If
            Next
            Return oFilteredDetails
        End Function ' Private Function GetDetailRecordsForDonor(ByVal DonorCustomerID As String) As SpeedDonationEntryDetails

        ''' <summary>
        ''' Runs in two passes over the donor's distinct donor, card and check combinations. The
        ''' first pass authorizes or approves each combination, and the second builds one order
        ''' master per combination from the rows that ended up APPROVED.
        ''' </summary>
        Private Function CreateMasterAndDetailAsyncRecords(ByVal DonorCustomerID As String) As Boolean
            Dim oFilteredDetails As SpeedDonationEntryDetails
            Dim oOrderMasterSync As IOrderMasterAsync = Nothing
            Dim bEMFlag As Boolean = False
            Dim lDetail As Integer = 0
            Dim slSortedList As SortedList = Nothing
            Dim arrNew As String() = Nothing
            Dim lDistinctIndex As Integer
            Dim oCurrentDetail As SpeedDonationEntryDetail
            Dim oDetailToUpdate As SpeedDonationEntryDetail
            Dim strTmp As String = String.Empty
            Dim listDict As New System.Collections.Specialized.ListDictionary
            Dim bFailedToCreateMasterRec As Boolean
            Dim strRejectReason As String = String.Empty

            oFilteredDetails = Me.GetDetailRecordsForDonor(DonorCustomerID)
            ' The combinations come back in first-seen order, for example "A:C1:" before "A::101".
            slSortedList = GetDistinctListForDonor(oFilteredDetails)

            'validate/verify CCno if this is not presetteled credit card
            For lDistinctIndex = 0 To slSortedList.Count - 1
                strTmp = String.Empty
                Dim strNewComp As String = CStr(slSortedList.GetByIndex(lDistinctIndex))
                arrNew = strNewComp.Split(":"c)
                ' Split gives donor, card and check at indexes 0, 1 and 2. This assumes none of
                ' the three values contains a colon.
                If Not IsPresettledCreditCards AndAlso arrNew(1).Length > 0 Then
                    ' When cards are not presettled, each distinct card is authorized once, and
                    ' rows with that card become APPROVED or REJECTED.
                    strTmp = ValidateCreditCard(DonorCustomerID, arrNew(1))
                Else
                    ' Check-only combinations, and every combination when cards are presettled,
                    ' are approved outright. strTmp is empty here, which
                    ' SetStatusToMatchingCustomerRecord reads as no reject reason.
                    Me.SetStatusToMatchingCustomerRecord(DonorCustomerID, arrNew(1), arrNew(2), 0, strTmp)
                End If
            Next

            'create a new order master/detail record for each Dist:CCNO:CkNO combination

            For lDistinctIndex = 0 To slSortedList.Count - 1
                ' Reset for each combination, so each combination gets at most one master and its
                ' line numbers start at 1.
                lDetail = 0
                bEMFlag = False
                Dim strComp As String = CStr(slSortedList.GetByIndex(lDistinctIndex))
                arrNew = strComp.Split(":"c)
                For Each oCurrentDetail In oFilteredDetails

                    ' Status is read from the live row found by UniqueID, because the first pass
                    ' updated the rows in Details, not these copies.
                    oDetailToUpdate = GetDetailToUpdate(oCurrentDetail.UniqueID)
                    ' Card and check are compared on the copies, whose missing values were turned
                    ' into empty strings, so they match the split key parts exactly.
                    If oDetailToUpdate.ProcessStatus = "APPROVED" AndAlso oCurrentDetail.CreditCardNo = arrNew(1) AndAlso oCurrentDetail.CheckNumber = arrNew(2) Then
                        ' The shared collection is created on first use and keeps the container's
                        ' operator alias for the records it saves.
                        If oOrderMasterAsyncs Is Nothing Then
                            oOrderMasterAsyncs = CType([Global].GetCollection(OrgId, OrgUnitId, NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs)
                            If Me.Container IsNot Nothing Then
                                oOrderMasterAsyncs.AddModOperatorAlias = Me.Container.AddModOperatorAlias
                            End If
                        End If
                        'create order master and save complete record
                        'create one detail record
                        If Not bEMFlag Then
                            ' The first approved row of a combination creates the master and fills
                            ' it from the live row. Later rows of that combination only add lines.
                            oOrderMasterSync = oOrderMasterAsyncs.AddNew()
                            SetOrderSyncValues(oDetailToUpdate, oOrderMasterSync)
                            bEMFlag = True
                            oDetailToUpdate.ProcessStatus = "APPROVED"
                        End If
                        ' Lines are numbered 1, 2, 3 within each master.
                        lDetail += 1
                        CreateDetailRecord(oDetailToUpdate, oOrderMasterSync, lDetail)
                    End If
                Next
            Next
            Return bFailedToCreateMasterRec
        End Function ' Private Function CreateMasterAndDetailAsyncRecords(ByVal DonorCustomerID As String) As Boolean

        ''' <summary>
        ''' The SortedList is keyed by insertion index 0, 1, 2 and so on, so GetByIndex returns
        ''' combinations in first-seen order. ContainsValue drops repeats, so rows (A,C1,""),
        ''' (A,C1,"") and (A,"",101) give two entries.
        ''' </summary>
        Private Function GetDistinctListForDonor(ByVal oDonorSpeedDetails As SpeedDonationEntryDetails) As SortedList
            Dim slDistinctDetail As New SortedList
            Dim lIndex As Integer
            Dim strDonorCCCk As String
            Dim oDetailTmp As SpeedDonationEntryDetail
            For Each oDetailTmp In oDonorSpeedDetails
                strDonorCCCk = oDetailTmp.DonorId & ":" & oDetailTmp.CreditCardNo & ":" & oDetailTmp.CheckNumber
                If Not slDistinctDetail.ContainsValue(strDonorCCCk) Then
                    slDistinctDetail.Add(lIndex, strDonorCCCk)
                    lIndex += 1
                End If
            Next

            Return slDistinctDetail
        End Function

        ''' <summary>
        ''' Returns Nothing when no row has the id. Ids are unique within a master because
        ''' SetDefaultFromMaster only ever increments the counter.
        ''' </summary>
        Private Function GetDetailToUpdate(ByVal intUniqueId As Integer) As SpeedDonationEntryDetail
            For Each oDetail As SpeedDonationEntryDetail In Me.Details
                If oDetail.UniqueID = intUniqueId Then
                    Return oDetail
                End If
            Next
            Return Nothing
        End Function

        Private Sub SetOrderSyncValues(ByVal oSpeedDetail As SpeedDonationEntryDetail, ByVal oMasterSync As IOrderMasterAsync)
            ' The currency comes from the batch detail whose ReceiptTypeCode matches the row's
            ' receipt type.
            Dim oBatchDetailObj As IARBatchDetail = CType(Me.BatchInfo.Details.FindObject("ReceiptTypeCode", oSpeedDetail.ReceiptType), IARBatchDetail)
            With oMasterSync
                .Batch = Me.BatchId
                .OrganizationId = Me.OrgId
                .OrganizationUnitId = Me.OrgUnitId
                ' Order date and production date both use the server's date, without the time.
                .OrderDate = [Global].App.ServerDateTime.Date
                .CurrencyCode = oBatchDetailObj.CurrencyCodeString
                .ProcessedToProductionDate = [Global].App.ServerDateTime.Date
                .ShipMasterCustomerId = oSpeedDetail.DonorId
                .ShipSubCustomerId = 0
                .BillMasterCustomerId = oSpeedDetail.DonorId
                .BillSubCustomerId = 0
                .ProcessedToProductionFlag = False
                ' Code validation is switched off before the code is assigned, so the value is
                ' stored without being checked against its code list.
                .ReceiptTypeCode.ValidateCode = False
                .ReceiptTypeCode.Code = oSpeedDetail.ReceiptType
                .CheckReference = oSpeedDetail.CheckNumber
                .CCTransactionId = CStr(oSpeedDetail.CCTransactionID)
                .PayorMasterCustomerId = oSpeedDetail.DonorId
                .PayorSubCustomerId = 0
                .ProcessingStatusCode.ValidateCode = False
                ' New masters start PENDING with ProcessedToProductionFlag False, leaving later
                ' processing to move them on.
                .ProcessingStatusCode.Code = "PENDING"
            End With 'With oMasterSync
        End Sub ' Private Sub SetOrderSyncValues(ByVal oSpeedDetail As SpeedDonationEntryDetail, ByVal oMasterSync As IOrderMasterAsync)

        ''' <summary>
        ''' Adds one order detail line to the given master and copies the gift, product, pledge,
        ''' solicitor, marketing and recurring settings from the row.
        ''' </summary>
        Private Sub CreateDetailRecord(ByVal oSpeedDetail As SpeedDonationEntryDetail, ByVal oMasterSync As IOrderMasterAsync, ByVal LineNo As Integer)
            Dim oTmpOdrDetail As IOrderDetailAsync = oMasterSync.Details().AddNew
            With oTmpOdrDetail
                .OnsiteOrderLineNumber = LineNo
                ' Every line created here gets line status A.
                .LineStatusCode.Code = "A"
                .ReceivedAtSiteFlag = False
                .MappedApproachFlag = False
                .AnonymousFlag = oSpeedDetail.AnonymousFlag
                .Amount = oSpeedDetail.GiftAmount
                .ExistingPledgePaymentFlag = oSpeedDetail.ExistingPledgePaymentFlag
                .ProductId = oSpeedDetail.ProductId
                .Description = oSpeedDetail.GiftName
                ' Pledge fields are filled only for a positive product id whose product is a
                ' pledge and that is not a payment on an existing pledge.
                If Not oSpeedDetail.ProductId <= 0 Then
                    If oSpeedDetail.IsPledgeProduct AndAlso Not .ExistingPledgePaymentFlag Then
                        .TotalPledgeAmount = oSpeedDetail.TotalPledgeAmount
                        .PledgePaymentFrequencyCode.Code = oSpeedDetail.PledgeFrequencyCode
                        .PledgePeriod = CDec(oSpeedDetail.PledgePeriods)
                    End If
                End If
                ' Solicitor and ListDonorAs are copied only when non-empty. The marketing and fund
                ' fields below are copied whenever they are not Nothing, so an empty string still
                ' overwrites.
                If Not oSpeedDetail.SolicitorMastCust Is Nothing AndAlso oSpeedDetail.SolicitorMastCust.Length > 0 Then
                    .SolicitorMastCust = oSpeedDetail.SolicitorMastCust
                    .SolicitorSubCust = oSpeedDetail.SolicitorSubCust
                End If
                If oSpeedDetail.ListDonorAs IsNot Nothing AndAlso oSpeedDetail.ListDonorAs.Length > 0 Then
                    .ListDonorAs = oSpeedDetail.ListDonorAs
                End If
                If oSpeedDetail.MarketCode IsNot Nothing Then
                    .MarketCode = oSpeedDetail.MarketCode
                End If
                If oSpeedDetail.ListCode IsNot Nothing Then
                    .ListCode = oSpeedDetail.ListCode
                End If
                If oSpeedDetail.KeyCode IsNot Nothing Then
                    .KeyCode = oSpeedDetail.KeyCode
                End If
                If oSpeedDetail.Campaign IsNot Nothing Then
                    .Campaign = oSpeedDetail.Campaign
                End If
                If oSpeedDetail.Fund IsNot Nothing Then
                    .Fund = oSpeedDetail.Fund
                End If
                If oSpeedDetail.Appeal IsNot Nothing Then
                    .Appeal = oSpeedDetail.Appeal
                End If
                ' Recurring settings are copied only for recurring gifts; otherwise the line keeps
                ' its own defaults.
                If oSpeedDetail.RecurringGiftFlag Then
                    .RecurringGiftFlag = oSpeedDetail.RecurringGiftFlag
                    ' Status and frequency codes are turned into code objects by looking them up
                    ' in each property's code list.
                    .RecurringGiftStatusCode = .RecurringGiftStatusCode.List(oSpeedDetail.RecurringGiftStatusCode).ToCodeObject
                    .GiftFrequencyCode = .GiftFrequencyCode.List(oSpeedDetail.GiftFrequencyCode).ToCodeObject
                    .NextRecurringGiftDate = oSpeedDetail.NextRecurringGiftDate
                End If
            End With ' With oTmpOdrDetail
        End Sub ' Private Sub CreateDetailRecord(ByVal oSpeedDetail As SpeedDonationEntryDetail, ByVal oMasterSync As IOrderMasterAsync, ByVal LineNo As Integer)


#End Region

#Region " Private Properties "
        ''' <summary>
        ''' The constructor already sets _BatchInfo. This fallback loads the batch by BatchId if the
        ''' field is ever Nothing.
        ''' </summary>
        Private ReadOnly Property BatchInfo() As IARBatch
            Get
                If _BatchInfo Is Nothing Then
                    _BatchInfo = GetBatchInfo()
                End If
                Return _BatchInfo
            End Get
        End Property 'Private ReadOnly Property BatchInfo() As IARBatch

        ''' <summary>
        ''' Stamps the master's current defaults onto a new row. Rows created earlier are not
        ''' updated when the defaults change later.
        ''' </summary>
        Private Sub SetDefaultFromMaster(ByVal oSpeedDetail As SpeedDonationEntryDetail)
            With oSpeedDetail

                ' The counter lives on the master and only increases, so rows are numbered 1, 2, 3
                ' and so on, and GetDetailToUpdate can find each one by id.
                _UniqueDetailId = _UniqueDetailId + 1
                .UniqueID = _UniqueDetailId
                .SolicitorMastCust = Me.SolicitorMastCust
                .SolicitorSubCust = Me.SolicitorSubCust
                .SolicitorName = Me.SolicitorName
                .GiftAmount = Me.DefaultGiftAmount
                .ReceiptType = Me.DefaultReceiptType
                .GiftType = Me.DefaultGiftType
                .GiftCode = Me.DefaultGiftCode
                .GiftName = Me.DefaultGiftName
                .ProductId = CLng(Me.DefaultProductID)
                ' Example for a pledge product with a default of 12 periods and a gift amount of
                ' 20: TotalPledgeAmount becomes 240.
                If Not .ProductId <= 0 Then 'set default pledge fields
                    If .IsPledgeProduct Then
                        .PledgeFrequencyCode = [Global].App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
                        .PledgePeriods = [Global].App.ApplicationRuntimeParameters.DefaultPledgePeriod
                        .TotalPledgeAmount = .GiftAmount * CDec(.PledgePeriods)
                    End If
                End If

                .KeyCode = Me.KeyCode
                .ListCode = Me.ListCode
                .MarketCode = Me.MarketCode
                .Campaign = Me.Campaign
                .Fund = Me.Fund
                .Appeal = Me.Appeal
                ' Every new row starts PENDING, so the next ProcessUnprocessedCreditCards run
                ' picks it up.
                .ProcessStatus = "PENDING"
                .ExistingPledgePaymentFlag = Me.ExistingPledgePaymentFlag

            End With
        End Sub ' Private Sub SetDefaultFromMaster(ByVal oSpeedDetail As SpeedDonationEntryDetail)

        ''' <summary>
        ''' Looks up the marketing mailing for the key code and takes its defaults from it. A key
        ''' code with no match is blanked.
        ''' </summary>
        Private Sub OnKeyCodeChange()
            Dim oMarketingMailMasters As IMarketingMailMasters
            oMarketingMailMasters = CType([Global].GetCollection(OrgId, OrgUnitId, NamespaceEnum.MarketingInfo, "MarketingMailMasters"), IMarketingMailMasters)
            oMarketingMailMasters.Fill(OrgId, OrgUnitId, Me._KeyCode)
            If oMarketingMailMasters.Count = 0 Then
                ' The field is written directly so the KeyCode setter, and with it this lookup,
                ' does not run again.
                Me._KeyCode = ""
            Else
                Dim oMarketingMailMaster As IMarketingMailMaster = oMarketingMailMasters(0)
                ' Market and list codes are always replaced. Campaign, fund and appeal are filled
                ' only when they are blank and the mailing has a value.
                Me.MarketCode = oMarketingMailMaster.MarketCode
                Me.ListCode = oMarketingMailMaster.ListCode
                If Me.Campaign Is Nothing OrElse Me.Campaign.Length = 0 Then
                    If oMarketingMailMaster.CampaignString.Length > 0 Then
                        ' Assigned through the setter, so a campaign locked by the current product
                        ' is left unchanged.
                        Me.Campaign = oMarketingMailMaster.CampaignString
                    End If
                End If
                If Me.Fund Is Nothing OrElse Me.Fund.Length = 0 Then
                    If oMarketingMailMaster.FundString.Length > 0 Then
                        Me.Fund = oMarketingMailMaster.FundString
                    End If
                End If
                If Me.Appeal Is Nothing OrElse Me.Appeal.Length = 0 Then
                    If oMarketingMailMaster.AppealString.Length > 0 Then
                        Me.Appeal = oMarketingMailMaster.AppealString
                    End If
                End If
            End If
        End Sub ' Private Sub OnKeyCodeChange()

        ''' <summary>
        ''' TotalType ALL sums every row, APPROVED sums approved rows only, and PENDING sums pending
        ''' and rejected rows. Any other value gives 0.
        ''' </summary>
        Private Function GetBatchTotal(ByVal TotalType As String) As Decimal
            GetBatchTotal = 0
            For Each oDetailRec As SpeedDonationEntryDetail In Details
                Select Case TotalType
                    Case "ALL"
                        GetBatchTotal += oDetailRec.GiftAmount
                    Case "APPROVED"
                        If oDetailRec.ProcessStatus = "APPROVED" Then
                            GetBatchTotal += oDetailRec.GiftAmount
                        End If
                    Case "PENDING"
                        If oDetailRec.ProcessStatus = "PENDING" OrElse oDetailRec.ProcessStatus = "REJECTED" Then
                            GetBatchTotal += oDetailRec.GiftAmount
                        End If
                End Select

            Next
            If TotalType = "ALL" Then
                ' Only the ALL total adds amounts already recorded in the batch's order async
                ' views.
                GetBatchTotal += Me.GetPreviouslyAuthorizedTotal
            End If
        End Function

        Private Function GetPreviouslyAuthorizedTotal() As Decimal
            Dim TotalAmt As Decimal
            If Me.BatchInfo IsNot Nothing Then
                ' Sums the Amount of every recorded view. The total is 0 when no batch is found.
                For index As Integer = 0 To Me.BatchInfo.OrderMasterAsyncDetailsViewList.Count - 1
                    Dim oOrdMstAsyncView As IOrderMasterAsyncDetailsView = Me.BatchInfo.OrderMasterAsyncDetailsViewList(index)
                    TotalAmt += oOrdMstAsyncView.Amount
                Next
            End If
            Return TotalAmt
        End Function

        ''' <summary>
        ''' This function returns the batch info object that corresponds to the current Batch
        ''' </summary>
        Private Function GetBatchInfo() As IARBatch
            ' An empty BatchId gives Nothing. Otherwise the batch is filled by organization, unit
            ' and batch id, and the first result is returned.
            If Me.BatchId.Length > 0 Then
                Dim oARBatches As IARBatches = CType([Global].GetCollection(Me.OrgId, Me.OrgUnitId, NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)
                oARBatches.Fill(Me.OrgId, Me.OrgUnitId, Me.BatchId)
                Return oARBatches(0)
            Else
                Return Nothing
            End If
        End Function

#End Region

#Region " Private Class Variable "

        Private _OrgId As String
        Private _OrgUnitId As String
        Private _BatchId As String
        Private _ExistingPledgePaymentFlag As Boolean
        Private _DefaultGiftType As String
        Private _DefaultGiftCode As String
        Private _DefaultGiftName As String
        ''' <summary>
        ''' Kept as a string; SetDefaultFromMaster converts it with CLng.
        ''' </summary>
        Private _DefaultProductID As String
        Private _DefaultGiftAmount As Decimal
        Private _DefaultReceiptType As String
        Private _ListCode As String
        Private _KeyCode As String
        Private _MarketCode As String
        Private _Campaign As String
        Private _Fund As String
        Private _Appeal As String
        Private _SolicitorName As String
        Private _SolicitorMastCust As String
        Private _SolicitorSubCust As Integer
        Private _IsPresettledCreditCards As Boolean
        Private _IsSuccessfullyProcessed As Boolean
        Private _ReceiptTypeList As ICodeList
        ''' <summary>
        ''' Created lazily by Details. ProcessUnprocessedCreditCards sorts it by DonorId in place,
        ''' so rows can change order after processing.
        ''' </summary>
        Private _Details As ISpeedDonationEntryDetails
        Private _Container As ISpeedDonationEntryMasters
        Private _BatchInfo As IARBatch
        ''' <summary>
        ''' Shared by every donor processed in a run and saved once at the end of
        ''' ProcessUnprocessedCreditCards. It is a field, so it stays set between runs.
        ''' </summary>
        Private oOrderMasterAsyncs As IOrderMasterAsyncs
        ''' <summary>
        ''' Last UniqueID given out by SetDefaultFromMaster.
        ''' </summary>
        Private _UniqueDetailId As Integer
        Private _PaymentFrequencyList As ICodeList
        ''' <summary>
        ''' Along with the two flags below, set from the current product's exclusive flags to lock
        ''' the matching defaults.
        ''' </summary>
        Private _IsAppealReadOnly As Boolean
        Private _IsCampaignReadOnly As Boolean
        Private _IsFundReadOnly As Boolean
#End Region

    End Class
End Namespace

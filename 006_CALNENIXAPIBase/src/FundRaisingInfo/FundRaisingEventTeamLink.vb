' Extends the generated team-link business object for a fund-raising event with derived counts,
' lazily filled registrant collections, credit-amount bookkeeping, a duplicate-name check and a
' receipt-creation routine. When the object's parent is a walker transactions view, OnFillComplete
' reads the credit amount from FND_CREDIT through GetCreditAmount and passes it to the
' CreditAmount setter. The setter checks the balance against the parent's received and remaining
' amounts, moves the change into the parent's RemainingAmount, and toggles read-only flags on the
' team's walkers. CreateReceipt resolves a mapped product through GetProduct, builds an order
' billed to the donor, creates receipts for that unsaved order, and then saves the orders before
' the receipts, retrying each save once. Validate adds a duplicate-name check against sibling
' objects in the container and against saved rows.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
    <Serializable()>
    Public Class FundRaisingEventTeamLink
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventTeamLink
        ''' <summary>
        ''' Backing store for CreditAmount, held locally rather than in the base row.
        ''' GetCreditAmount writes to it directly, and the setter uses its old value to work out how
        ''' far the parent's RemainingAmount moves.
        ''' </summary>
        Private _CreditAmount As Decimal = 0
        ''' <summary>
        ''' One-shot latch, so the team's own CreditAmount read-only flag is decided only by the
        ''' first call to SetEnableDisableWalkerCreditAmount on this instance.
        ''' </summary>
        Private _SetCreditAmountReadOnly As Boolean = False

#Region " Constructors "

        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute. Like the other
        ''' constructors, it only forwards to the generated base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)
        End Sub
#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Method to update the forefeit amount of walker when
        ''' creidt amount changed
        ''' </summary>
        ''' <value></value>
        Public Overrides Property CreditAmount() As Decimal
            Get
                Return _CreditAmount
            End Get
            Set(ByVal Value As Decimal)
                ' A credit amount is accepted only while the parent is a walker transactions view.
                ' Otherwise the value is dropped, but the change notification below still fires.
                If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView Then
                    ' Case 1: the balance check passes and the amount really changes. The
                    ' difference goes back to the walker. Example: remaining 30, old credit 20,
                    ' new credit 40 gives 30 + (20 - 40) = 10 remaining.
                    If CheckForCreditAmountBalance(Value) AndAlso _CreditAmount <> Value Then
                        Dim walkerRemainingAmount As Decimal = (CType(Me.ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView).RemainingAmount)
                        ' The parent's RemainingAmount is read before _CreditAmount is
                        ' overwritten, because the old credit is needed for the difference.
                        walkerRemainingAmount = walkerRemainingAmount + (_CreditAmount - Value)
                        _CreditAmount = Value
                        ' Any positive credit locks every walker's CreditAmount field. A zero
                        ' credit unlocks them.
                        SetEnableDisableWalkerCreditAmount(Value > 0)
                        CType(Me.ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView).RemainingAmount = walkerRemainingAmount
                    ElseIf CheckForCreditAmountBalance(Value) Then
                        _CreditAmount = Value
                        SetEnableDisableWalkerCreditAmount(Value > 0)
                    End If
                End If
                Me.NotifyPropertyChanged("CreditAmount")
            End Set
        End Property

        ''' <summary>
        ''' Overridden method to get the Number of Walker form the team, data type int64
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property NumberOfWalkers() As Int64
            Get
                ' Goes through the overridden TeamWalkRegistrants, so the first read of this count
                ' triggers the ACTIVE-only fill.
                Return Me.TeamWalkRegistrants.Count
            End Get
        End Property

        ''' <summary>
        ''' Overridden method to get the Number of team captains, data type int64
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property NumberOfCaptains() As Int64
            Get
                ' The first read runs the filtered, cached fill of EventTeamCaptains.
                Return Me.EventTeamCaptains.Count
            End Get
        End Property

        ''' <summary>
        ''' Overridden method to get the Number of team Lead, data type int64
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property NumberOfTeamLeads() As Int64
            Get
                ' The first read runs the filtered, cached fill of EventTeamLeads.
                Return Me.EventTeamLeads.Count
            End Get
        End Property

        ''' <summary>
        ''' Overridden method to get the event name of given event
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property EventName() As String
            Get
                ' Returns an empty string, not Nothing, when no event detail is loaded.
                Dim eventNameText As String = String.Empty
                If Not Me.EventDetailInfo Is Nothing Then
                    eventNameText = Me.EventDetailInfo.EventName
                End If
                Return eventNameText
            End Get
        End Property

        ''' <summary>
        ''' Overridden method to get the Active status of given event master
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ActiveFlag() As Boolean
            Get
                ' If the event detail or its master is missing, the getter ends without a Return,
                ' so the Boolean result is False.
                If Not Me.EventDetailInfo Is Nothing AndAlso Not Me.EventDetailInfo.EventMaster Is Nothing Then
                    Return Me.EventDetailInfo.EventMaster.ActiveFlag
                End If
            End Get
        End Property

        ''' <summary>
        ''' Overridden method to get the status of forecast by company
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property IsTeamForecastByCompany() As Boolean
            Get
                ' Only a team with exactly one linked forecast takes its rollup flag. With zero or
                ' several forecasts, the result is False.
                If Me.LinkedConstituentForecasts.Count = 1 Then
                    Return Me.LinkedConstituentForecasts(0).CompanyForecastTeamRollupFlag
                End If
            End Get
        End Property

        ''' <summary>
        ''' Cache for EventTeamCaptains. It is filled once and never rebuilt, so later changes to
        ''' the team or event ids are not reflected.
        ''' </summary>
        Dim _EventTeamCaptains As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
        ''' <summary>
        ''' Cache for EventTeamLeads, with the same build-once behaviour as the captains cache.
        ''' </summary>
        Dim _EventTeamLeads As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants

#End Region
        Public Overrides ReadOnly Property EventTeamCaptains() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
            Get
                If _EventTeamCaptains Is Nothing Then
                    ' The collection is built on first access and then filtered to this event
                    ' detail and team, to registrants flagged as captain, and to ACTIVE status
                    ' before it is filled.
                    _EventTeamCaptains = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventRegistrants"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
                    _EventTeamCaptains.Filter.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
                    _EventTeamCaptains.Filter.Add("FundRaisingEventTeamId", Me.FundRaisingEventTeamId)
                    _EventTeamCaptains.Filter.Add("TeamCaptainFlag", "Y")
                    _EventTeamCaptains.Filter.Add("RegistrantStatusCode", "ACTIVE")
                    _EventTeamCaptains.Fill(True, True, False)
                End If
                Return _EventTeamCaptains
            End Get
        End Property

        Public Overrides ReadOnly Property EventTeamLeads() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
            Get
                If _EventTeamLeads Is Nothing Then
                    ' Uses the same build-once pattern as EventTeamCaptains, but filters on
                    ' TeamLeadFlag instead of TeamCaptainFlag.
                    _EventTeamLeads = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventRegistrants"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
                    _EventTeamLeads.Filter.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
                    _EventTeamLeads.Filter.Add("FundRaisingEventTeamId", Me.FundRaisingEventTeamId)
                    _EventTeamLeads.Filter.Add("TeamLeadFlag", "Y")
                    _EventTeamLeads.Filter.Add("RegistrantStatusCode", "ACTIVE")
                    _EventTeamLeads.Fill(True, True, False)
                End If
                Return _EventTeamLeads
            End Get
        End Property

        ''' <summary>
        ''' Guards TeamWalkRegistrants so the base collection's filter is reset and refilled only
        ''' once per instance.
        ''' </summary>
        Private _IsTeamWalkerFilled As Boolean = False
        Public Overrides ReadOnly Property TeamWalkRegistrants() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
            Get
                ' if _IsTeamWalkerFilled not true , it means team walk not filled, fill it
                ' from the Walker same customr id , no need to fill it again.
                If Not _IsTeamWalkerFilled Then
                    ' The flag is set before the fill starts, so a fill that reads
                    ' TeamWalkRegistrants again does not restart the reset-and-fill.
                    _IsTeamWalkerFilled = True
                    ' Clears whatever filter the base collection carried, leaving ACTIVE status as
                    ' the only filter added here.
                    MyBase.TeamWalkRegistrants.Filter.Reset()
                    MyBase.TeamWalkRegistrants.Filter.Add("RegistrantStatusCode", "ACTIVE")
                    If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView Then
                        ' Under a walker transactions view, the second Fill argument is False. In
                        ' every other context it is True.
                        MyBase.TeamWalkRegistrants.Fill(True, False, False)
                    Else
                        MyBase.TeamWalkRegistrants.Fill(True, True, False)
                    End If
                End If
                Return MyBase.TeamWalkRegistrants
            End Get
        End Property

        ''' <summary>
        ''' For revenue, if Credit amount is non(of walker).. and credit amount added from the walker 
        ''' transaction revenue screen , and walker registrant updated with the credit amount.
        ''' then updating the same creidt amount into Fine record.. as we are getting the creidt 
        ''' amount from Walker details and updating into Fine, so walker creidt amount will not change
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            ' The base fill completes first, so the parent and order data used by GetCreditAmount
            ' are in place.
            MyBase.OnFillComplete()
            If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView Then
                ' GetCreditAmount has already stored the fetched value in _CreditAmount, so the
                ' setter takes its no-change branch. The walker's RemainingAmount stays as it is,
                ' and only the read-only flags are updated.
                Me.CreditAmount = GetCreditAmount()
            End If
        End Sub

        Public Overrides Function CreateCompanyForecastingRecord() As Boolean
            ' Uses the string's Length as the condition, so any non-empty constituent id counts as
            ' true.
            If Me.ConstituentMasterCustomerId.Length Then
                If Me.LinkedConstituentForecasts Is Nothing OrElse (Me.LinkedConstituentForecasts).Count = 0 Then
                    ' Adds exactly one COMPANY forecast, and only when no forecast is linked yet.
                    ' The event master id is copied only when event detail is loaded.
                    With Me.LinkedConstituentForecasts.AddNew
                        .ForecastTypeCode = .ForecastTypeCode.List("COMPANY").ToCodeObject()
                        If Not Me.EventDetailInfo Is Nothing Then
                            .FundRaisingEventMasterId = Me.EventDetailInfo.FundRaisingEventMasterId
                        End If
                    End With
                    ' Returns True only when a record was added. Every other path ends without a
                    ' Return and gives False.
                    Return True
                End If
            End If
        End Function

        Public Overrides Sub Validate()
            With Me
                MyBase.Validate()
                ' Raises the duplicate issue against this object whenever HasDuplicateTeamName
                ' finds a clash.
                DuplicateTeamLinkIssue.Assert(Me.HasDuplicateTeamName, Me)
            End With
        End Sub

        ''' <summary>
        ''' Function to get Credit amount from FND_CREDIT table based on order no and order
        ''' line number of the walker.and putting into the constituent credit amount.
        ''' </summary>
        ''' <returns>Decimal Credit amount</returns>
        ''' <remarks></remarks>
        Private Function GetCreditAmount() As Decimal
            ' Its only caller is OnFillComplete, which has already checked that the parent is a
            ' walker transactions view.
            Dim fndWalkerTransactionsView As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView = Nothing
            Dim creditAmount As Decimal = 0
            If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView Then
                fndWalkerTransactionsView = CType(Me.ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
                ' Starts from the current credit, so a missing or null FND_CREDIT row leaves the
                ' amount unchanged.
                creditAmount = _CreditAmount
            End If
            Dim selectRequest As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("FND_CREDIT")
            With selectRequest
                .Tables.Add("FND_CREDIT")
                .Tables("FND_CREDIT").ResultColumns.Add("CREDIT_AMOUNT")
                ' Reads at most one CREDIT_AMOUNT for the walker's order number and order line
                ' number.
                .MaxRows = 1
                .Parameters.Add(New SqlObjects.ParameterItem("FND_CREDIT", "ORDER_NO", "p_ORDER_NO", fndWalkerTransactionsView.OrderNumber))
                .Parameters.Add(New SqlObjects.ParameterItem("FND_CREDIT", "ORDER_LINE_NO", "p_ORDER_LINE_NO", fndWalkerTransactionsView.OrderLineNumber))

                Dim result As SqlObjects.IQueryResult = [Global].App.Execute(selectRequest)

                ' The stored credit changes only if the query succeeds, returns exactly one row,
                ' and that row's CREDIT_AMOUNT is not null.
                If result.Success AndAlso Not result.DataSet Is Nothing AndAlso result.DataSet.Tables.Count > 0 _
                    AndAlso result.DataSet.Tables(0).Rows.Count = 1 _
                    AndAlso Not IsDBNull(result.DataSet.Tables(0).Rows(0)("CREDIT_AMOUNT")) Then

                    creditAmount = CType(result.DataSet.Tables(0).Rows(0)("CREDIT_AMOUNT"), Decimal)
                    ' Writes the backing field directly, without the setter, so the later setter
                    ' call sees no change and does not touch RemainingAmount.
                    _CreditAmount = creditAmount
                End If
            End With
            Return creditAmount
        End Function
        ''' <summary>
        ''' Set Credit Amounts to all walkers linked to the team
        ''' 
        ''' If walker has a credit greater than 0, 
        ''' set the team credit amount to read only to prevent 
        ''' the team credit amount from being modified.
        ''' 
        ''' </summary>
        ''' <param name="boolIsReadOnly"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function SetEnableDisableWalkerCreditAmount(ByVal boolIsReadOnly As Boolean) As Boolean
            ' Tracks whether any walker already has a positive credit. That outcome decides
            ' whether the team's own CreditAmount is locked.
            Dim bolWalkerHasCreditAmount As Boolean = False ' Default Flag if no walker has a credit amount
            ' Walks MyBase.TeamWalkRegistrants, not the overridden property, so this loop does not
            ' trigger the one-time filter reset and refill.
            For Each walkerRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant In MyBase.TeamWalkRegistrants
                walkerRegistrant.ReadOnly("CreditAmount") = boolIsReadOnly
                'If walker has a credit greater than 0, set the team credit amount to read only to prevent the team credit amount from being modified. 
                If walkerRegistrant.CreditAmount > 0 Then
                    bolWalkerHasCreditAmount = True
                End If
            Next
            ' The team-level read-only state is set only on the first call for this instance.
            ' Later calls still update each walker's flag but leave the team's flag alone.
            If Not _SetCreditAmountReadOnly Then
                Me.ReadOnly("CreditAmount") = bolWalkerHasCreditAmount
                ' The function never assigns its result, so it always returns False, and both
                ' callers ignore it.
                _SetCreditAmountReadOnly = True
            End If
        End Function
        ''' <summary>
        ''' Check for the Walker remaining amount to decide whether walker can accept payment more
        ''' than credit amount.. If walker remaining amount is valid to accept payment, the creidt amount
        ''' can deducted.
        ''' </summary>
        ''' <param name="NewAmount">decimal new credit amount</param>
        ''' <returns>Boolean True if remaing amount valid or else false</returns>
        ''' <remarks></remarks>
        Private Function CheckForCreditAmountBalance(ByVal NewAmount As Decimal) As Boolean
            ' Precondition: ParentObject must be a walker transactions view, as the cast is
            ' unguarded. The CreditAmount setter checks this before calling.
            Dim remainigAmount As Decimal = CType(Me.ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView).AmountReceived
            ' Rejects a credit above the amount received, or one that would push the remaining
            ' amount below zero. Example: received 100, remaining 30, old credit 20. A new credit
            ' of 60 fails because 30 + (20 - 60) = -10.
            If NewAmount > remainigAmount OrElse (CType(Me.ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView).RemainingAmount + (_CreditAmount - NewAmount) < 0) Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function CreateReceipt(ByVal strDonorMasterCustomerId As String, ByVal lngDonorSubCustomerid As Long, ByVal StrRevenueType As String, _
                                 ByVal strReceiptTypeCode As String, ByVal strPaymentType As String, ByVal strDonorParty As String, _
                                 ByVal intNumberofChecks As Integer, ByVal dblTransactionAmount As Decimal, ByVal bolNationalRevenue As Boolean, _
                                 ByVal bolDepositatNational As Boolean, ByVal strCCReference As String, ByVal strCCName As String, _
                                ByVal dtCCExpirationDate As Date, ByVal strCvv2Number As String, ByVal StrCCIssuerNumber As Integer, ByVal StrCCStartDate As Date, ByVal strReceiptNote As String, ByVal strOrderNote As String, ByVal dblPledgeAmount As Decimal, _
                                 ByVal boolCreatePaymentSchedule As Boolean, ByVal boolNoDonorInfo As Boolean) As Boolean
            ' Stays False on every early exit. It becomes True only after both the orders and the
            ' receipts have saved without remaining issues.
            Dim boolReceiptStatus As Boolean = False
            Dim bolFlag As Boolean = False
            Dim bolValidationResult As Boolean
            Dim intChapterSubCustomerid As Integer
            Dim objOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = Nothing
            Dim objAR As CALNENIX.API.AccountingInfo.IARReceipts
            Dim strChapterMasterCustomerId As String
            Dim objOrders As CALNENIX.API.OrderInfo.IOrderMasters
            Dim descrip As String = String.Empty
            Dim objProduct As CALNENIX.API.ProductInfo.IProduct
            objOrders = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
            ' The revenue type is used as the map category code and the receipt type as the map
            ' type code. When nothing is mapped, the method falls straight through and returns
            ' False without raising an issue.
            objProduct = GetProduct(StrRevenueType, strReceiptTypeCode)
            'Creating Order

            Dim strPayType As String = String.Empty
            Dim strPayOption As String = String.Empty
            Dim bolIsChildOrder As Boolean = False
            If Not objProduct Is Nothing Then
                ' Here bolValidationResult True means the amount is missing. A PLEDGE is blocked
                ' when either the pledge amount or the transaction amount is zero. A PAYMENT is
                ' blocked only when the transaction amount is zero.
                If CALNENIX.Common.Utilities.StringsEqual(strReceiptTypeCode.ToUpper, "PLEDGE") _
                AndAlso (dblPledgeAmount = 0 OrElse dblTransactionAmount = 0) Then
                    bolValidationResult = True
                ElseIf CALNENIX.Common.Utilities.StringsEqual(strReceiptTypeCode.ToUpper, "PAYMENT") _
                AndAlso dblTransactionAmount = 0 Then
                    bolValidationResult = True
                Else
                    bolValidationResult = False
                End If
            End If
            If bolValidationResult AndAlso CALNENIX.Common.Utilities.StringsEqual(strReceiptTypeCode.ToUpper, "PAYMENT") Then
                descrip = "Please define transaction amount for the transaction"
            ElseIf bolValidationResult AndAlso CALNENIX.Common.Utilities.StringsEqual(strReceiptTypeCode.ToUpper, "PLEDGE") Then
                descrip = "Please define pledge amount for transaction"
            End If
            ' Raises the missing-amount issue when the check above failed, and then stops before
            ' any order is built.
            TransactionAmountNotDefinedIssue.Assert(bolValidationResult, Me, descrip)
            If bolValidationResult Then
                Return boolReceiptStatus
            End If
            If Not objProduct Is Nothing Then
                ' When no donor is given and the caller chose No Donor Information, the event's
                ' chapter becomes the donor. bolFlag is then True only if that chapter id is
                ' empty.
                bolFlag = String.IsNullOrEmpty(strDonorMasterCustomerId) AndAlso lngDonorSubCustomerid = 0 AndAlso boolNoDonorInfo
                If bolFlag Then
                    bolFlag = String.IsNullOrEmpty(Me.EventDetailInfo.EventMaster.ChapterMasterCustomerId)
                    strDonorMasterCustomerId = Me.EventDetailInfo.EventMaster.ChapterMasterCustomerId
                    lngDonorSubCustomerid = Me.EventDetailInfo.EventMaster.ChapterSubCustomerId
                End If

                ProductSetupDoesNotExistIssue.Assert(bolFlag, Me, "Please assign event Chapter for this Walk")
                If bolFlag Then
                    Return boolReceiptStatus
                End If
                'Validating donor information
                bolFlag = String.IsNullOrEmpty(strDonorMasterCustomerId) AndAlso lngDonorSubCustomerid = 0 AndAlso Not boolNoDonorInfo
                ' A donor must be chosen unless the no-donor option was taken. With the option
                ' taken, the chapter ids copied above satisfy this test.
                ProductSetupDoesNotExistIssue.Assert(bolFlag, Me, "Please select donor or select ""No Donor Information""")
                If bolFlag Then
                    Return boolReceiptStatus
                End If
                'Checking chapter for walk event
                strChapterMasterCustomerId = Me.EventDetailInfo.EventMaster.ChapterMasterCustomerId
                intChapterSubCustomerid = Me.EventDetailInfo.EventMaster.ChapterSubCustomerId
                ' The chapter counts as missing only when both its master id is empty and its sub
                ' id is zero.
                bolFlag = String.Equals(strChapterMasterCustomerId, "") AndAlso intChapterSubCustomerid = 0

                ProductSetupDoesNotExistIssue.Assert(bolFlag, Me, "Please assign event Chapter for this Walk")
                If bolFlag Then
                    Return boolReceiptStatus
                End If
                ' The order is created for the event chapter. The donor is set as the bill-to
                ' customer afterwards.
                objOrderMaster = objOrders.CreateNewOrder(objProduct.ProductId, strChapterMasterCustomerId, intChapterSubCustomerid, 0)
                'Returning False if order creation has validation issues 
                If Not (CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count()) > 0 Then
                    If Not objOrderMaster Is Nothing Then
                        objOrderMaster.BillMasterCustomerId = strDonorMasterCustomerId
                        objOrderMaster.BillSubCustomerId = CInt(lngDonorSubCustomerid)
                        For k = 0 To objOrderMaster.Details.Count - 1
                            With objOrderMaster.Details.Item(k)
                                ' Only the newly added main line for the mapped product is
                                ' changed. Its price is the pledge amount for PLEDGE, or the
                                ' transaction amount otherwise. It is also linked to this event
                                ' detail and team.
                                If .ProductId = objProduct.ProductId AndAlso .SourceRow.RowState = DataRowState.Added AndAlso .IsMainLine Then
                                    'Checking the payment option is to create Normal receipt or Scheduled receipt
                                    If Not boolCreatePaymentSchedule Then
                                        ' Pay frequency is forced to IMMEDIATE unless a payment
                                        ' schedule was requested.
                                        .PayFrequencyCode.Code = "IMMEDIATE"
                                    End If
                                    If strReceiptTypeCode.ToUpper = "PLEDGE" Then
                                        .DisplayUnitPrice = dblPledgeAmount
                                    Else
                                        .DisplayUnitPrice = dblTransactionAmount
                                    End If
                                    If Not .OrderFundRaisingDetail Is Nothing Then
                                        .OrderFundRaisingDetail.FndEventDetailID = Me.FundRaisingEventDetailId
                                        .OrderFundRaisingDetail.FundRaisingEventTeamID = Me.FundRaisingEventTeamId
                                    End If
                                    .Comments = strOrderNote
                                End If
                            End With

                        Next
                        'Checking AR to create Normal receipt

                        objAR = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
                        ' Receipts are generated from the order collection before anything is
                        ' saved.
                        objAR.CreateReceiptForUnsavedOrder(objOrders, strPaymentType)
                        For Each objReceipt As CALNENIX.API.AccountingInfo.IARReceipt In objAR
                            If Not objReceipt.ReceiptTypeInfo Is Nothing Then
                                If objReceipt.ReceiptTypeInfo.CreditCardReceiptFlag Then
                                    objReceipt.CCReferenceDecrypted = strCCReference
                                    objReceipt.CCName = strCCName
                                    objReceipt.CCExpirationDate = dtCCExpirationDate
                                    objReceipt.Cvv2Number = strCvv2Number
                                    ' A failed authorization returns before either collection is
                                    ' saved.
                                    If Not objReceipt.AuthorizeCreditCard(False) Then
                                        ProductSetupDoesNotExistIssue.Assert(True, Me, "Credit Card Authorization failed.")
                                        ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                                        Return False
                                    End If
                                End If
                            End If
                            Dim objTransactions As CALNENIX.API.AccountingInfo.IARTransaction
                            ' Transaction type "1" is taken as the line to pay, and it is not
                            ' checked for Nothing before use.
                            objTransactions = CType(objReceipt.Transactions.FindObject("TransactionTypeCode", "1"), CALNENIX.API.AccountingInfo.IARTransaction)

                            objReceipt.ActualAmount = dblTransactionAmount
                            ' The transaction carries the negative of the receipt amount. When the
                            ' currencies differ, the base amount is divided by the transaction's
                            ' rate. Example: 100 at rate 1.25 gives -100 actual and -80 base.
                            objTransactions.ActualAmount = dblTransactionAmount * -1
                            If objReceipt.CurrencyCode = objOrderMaster.BaseCurrency Then
                                objTransactions.BaseAmount = objTransactions.ActualAmount
                            Else
                                objTransactions.BaseAmount = objTransactions.ActualAmount / objTransactions.Xrate
                            End If
                            objTransactions.ActualCurrencyCode = objReceipt.CurrencyCode
                            objTransactions.PaymentAmount = objTransactions.ActualAmount
                            objTransactions.PaymentXrate = objReceipt.Xrate
                            objTransactions.PaymentCurrencyCode = objReceipt.CurrencyCode

                            ' Appends the receipt note after a space to any comment the receipt
                            ' already has.
                            objReceipt.Comments = objReceipt.Comments & " " & strReceiptNote
                        Next
                        CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).Validate()
                        If Not (CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count()) > 0 Then
                            ' prepare for save
                            CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).Save()
                            If (CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count) > 0 Then
                                For i As Integer = 0 To (CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count - 1)
                                    If CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Item(i).ResponseRequired Then
                                        CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Item(i).Responses.Add(New API.Core.Validation.IssueResponse(API.Core.Validation.StandardResponseEnum.AcknowledgeAndHide))
                                    End If
                                Next
                                CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).Save()
                                ' Issues still present after the retry are cleared, a generic
                                ' issue is raised against this object, and the method returns
                                ' False.
                                If CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count() > 0 Then
                                    CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.RemoveAll()
                                    ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating transaction, please contact to system administrator")
                                    ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                                    Return boolReceiptStatus
                                End If
                            End If
                            ' Saves receipts the same way, with one acknowledge-and-retry pass. By
                            ' this point the orders have already been saved.
                            CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).Save()
                            If CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count > 0 Then
                                For i As Integer = 0 To (CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count) - 1
                                    If CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Item(i).ResponseRequired Then
                                        CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Item(i).Responses.Add(New API.Core.Validation.IssueResponse(API.Core.Validation.StandardResponseEnum.AcknowledgeAndHide))
                                    End If
                                Next
                                CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).Save()
                                If CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.Count > 0 Then
                                    CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.RemoveAll()
                                    ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt, please contact to system administrator")
                                    ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                                    Return boolReceiptStatus
                                End If
                            End If

                            boolReceiptStatus = True
                        Else
                            ' Receipt validation failed, so nothing is saved. The collection's
                            ' issues are replaced with a single generic issue on this object.
                            CType(objAR, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.RemoveAll()
                            ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt, please contact to system administrator")
                            ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                        End If
                    Else
                        ' Reached when CreateNewOrder returned Nothing without raising any order
                        ' issue.
                        ProductSetupDoesNotExistIssue.Assert(True, Me, "Product setup does not exist, please create the product setup from walk product setup screen.")
                        ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                    End If

                Else
                    CType(objOrders, CALNENIX.API.Core.IBusinessObjectCollection).ValidationIssues.RemoveAll()
                    ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt, please contact to system administrator")
                    ProductSetupDoesNotExistIssue.Assert(False, Me, "")
                End If
            End If
            Return boolReceiptStatus
        End Function
        ''' <summary>
        ''' Function to get the Revenue Type Product form'Fund Raising Event Master Product Map' table, order by creating time, 
        ''' if there is multiple mapped product then returns the last mapped product.
        ''' </summary>
        ''' <param name="strMapTypeCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetProduct(ByVal strMapCatagoryCode As String, ByVal strMapTypeCode As String) As CALNENIX.API.ProductInfo.IProduct
            Dim objProduct As CALNENIX.API.ProductInfo.IProduct = Nothing
            Dim objProductMap As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
            Dim listDic As New System.Collections.Specialized.ListDictionary
            With listDic
                .Add("MapCategoryCode", strMapCatagoryCode)
                .Add("MapTypeCode", strMapTypeCode)
                .Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
            End With
            If Not Me.EventDetailInfo.ProductMaps Is Nothing AndAlso Me.EventDetailInfo.ProductMaps.Count > 0 Then
                ' Matches a map on category, type and this event detail, and returns that map's
                ' product. Precondition: EventDetailInfo is loaded, because it is dereferenced
                ' without a check.
                objProductMap = CType(Me.EventDetailInfo.ProductMaps.FindObject(listDic), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
                If Not objProductMap Is Nothing Then
                    objProduct = objProductMap.MappedProduct
                End If
            End If
            Return objProduct
        End Function

        Private Function HasDuplicateTeamName() As Boolean
            Dim hasDuplicate As Boolean = False
            ' The in-memory check runs only when the container holds siblings. The match count
            ' includes this object, so more than one match means a real duplicate.
            If Me.Container IsNot Nothing AndAlso Me.Container.Count > 1 Then
                Dim criteria = New System.Collections.Specialized.ListDictionary()
                criteria.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
                criteria.Add("TeamName", Me.TeamName)

                hasDuplicate = Me.Container.FindAll(criteria).Length > 1
            End If

            ' handles scenario where we are changing the team name
            ' back to a previous team name. Since no save has been done, we
            ' must query the DB for any potential duplicates against records
            ' which have been saved
            If Not hasDuplicate AndAlso Me.IsPropertyValueChanged("TeamName") Then
                ' The database columns mirror the in-memory criteria: event detail id and team
                ' name.
                Dim criteriaDb As New Hashtable
                criteriaDb.Add("FND_EVENT_DETAIL_ID", Me.FundRaisingEventDetailId)
                criteriaDb.Add("TEAM_NAME", Me.TeamName)

                ' Any saved FND_EVENT_TEAM_LINK row with this event detail and name counts as a
                ' duplicate.
                hasDuplicate = CALNENIX.API.Base.FundRaisingInfo.FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", criteriaDb, Nothing)
            End If

            Return hasDuplicate
        End Function

    End Class
End Namespace

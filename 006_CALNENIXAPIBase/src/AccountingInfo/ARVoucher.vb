' Implements an accounts-receivable refund voucher on top of its generated base class, adding
' refund rules, card and PayPal authorization, and extra save commands. The voucher's receipt and
' order lines come from its transactions, and the first live transaction supplies the receipt that
' the validations, card details and processor calls read. The setters of the payment-mode flags
' (card, PayPal, check, pre-settled, pre-cut check) keep those flags consistent with one another
' and drive which fields are read-only. Callers authorize through one of the AuthorizeCreditCard
' overloads, which call the card processing interface and can move the status to POSTED. Saving
' appends one stored procedure call for each transaction of a new voucher.
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.CCProcessingInterface
Imports CALNENIX.API.Core.CCProcessingInterface.CreditCard
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Application
Imports CALNENIX.Client.Implementation.Extensions
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common.Utilities

Namespace AccountingInfo
    ''' <summary>
    ''' Marked serializable, so the class also needs the serialization constructor below that passes
    ''' through to the base class.
    ''' </summary>
    <Serializable()>
    Public Class ARVoucher
        Inherits Generated.AccountingInfo.ARVoucher

#Region " Private Class Variables "
        ''' <summary>
        ''' Created lazily by the CreditCardInterface property and then reused for the life of this
        ''' voucher.
        ''' </summary>
        Private _CreditCardInterface As API.Core.ICCProcessingInterface
        ''' <summary>
        ''' Cache behind the CreditCardInfo property. The parameterised AuthorizeCreditCard also
        ''' overwrites it with the card it was given.
        ''' </summary>
        Private _CreditCardInfo As API.Core.ICCProcessingInterface.ICreditCard
        ''' <summary>
        ''' Nullable so that Nothing means "not yet computed". VoucherPresettledFlag fills it on
        ''' first read, and later reads never query again.
        ''' </summary>
        Private _VoucherPresettled As Boolean?
        ''' <summary>
        ''' Holds "CREDITCARD" or "PAYPAL", whichever flag was last set to True. Setting a flag to
        ''' False does not clear it, and it stays empty until one flag has been set. PayByCheck
        ''' reads it to decide which flag to toggle.
        ''' </summary>
        Private _CreditCardOrPayPal As String = String.Empty

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Deserialization constructor. It only hands the stream to the base class, so none of the
        ''' private cache fields above are restored.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a voucher owned by a business object collection. The VoucherStatusCode setter
        ''' later uses that container to raise list-change notifications.
        ''' </summary>
        Public Sub New(Container As API.Core.IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        ''' <summary>
        ''' Creates a voucher inside a collection and binds it to an existing data row.
        ''' </summary>
        Public Sub New(Container As API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)

            MyBase.New(Container, Row)

        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)

            MyBase.New(Schema)

        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Setting the card flag also recomputes the read-only fields and records card as the
        ''' current electronic refund mode.
        ''' </summary>
        Public Overrides Property CreditCardFlag() As Boolean
            Get
                Return MyBase.CreditCardFlag()
            End Get
            Set(ByVal Value As Boolean)
                MyBase.CreditCardFlag = Value
                ' PayPalFlag is passed as it is now, so the lock on the check fields covers the
                ' case where either flag is set.
                SetReadonlyProperties(Value, PayPalFlag, VoucherStatusCodeString)
                If Value Then
                    _CreditCardOrPayPal = "CREDITCARD"
                End If
            End Set
        End Property


        ''' <summary>
        ''' Refuses any move into or out of REVERSED unless the voucher is in reversal mode.
        ''' </summary>
        Public Overrides Property VoucherStatusCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.VoucherStatusCode
            End Get
            Set
                If IsReversalMode = False Then
                    Dim VoucherStatusIssue As New AccountingInfo.VoucherStatusCannotBeChangedIssue(Me)
                    ' Either direction is caught. A REVERSED voucher cannot be set to another
                    ' status, and an ACTIVE one cannot be set to REVERSED through this setter.
                    If Value.Code.ToUpper = "REVERSED" OrElse VoucherStatusCodeString.ToUpper = "REVERSED" Then
                        ' The Key check keeps a second rejected change from adding a duplicate
                        ' issue.
                        If Not ValidationIssues.Contains(VoucherStatusIssue.Key) Then
                            ValidationIssues.Add(VoucherStatusIssue)
                        End If

                        ' The issue exists only while the container raises its list-changed event.
                        ' It is removed right after, and the base value is never written.
                        If Container IsNot Nothing Then
                            DirectCast(Container, BusinessObjectCollection).RaiseListChanged()
                        End If

                        ValidationIssues.Remove(VoucherStatusIssue.Key)
                        Exit Property
                    End If
                End If

                MyBase.VoucherStatusCode = Value
            End Set
        End Property

        ''' <summary>
        ''' Get the Receipt information
        ''' </summary>        
        ''' <value>Receipt</value>        
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ReceiptInfo() As API.AccountingInfo.IARReceipt
            Get
                ' A deleted first transaction yields Nothing even when later transactions exist,
                ' so callers that need a receipt must handle Nothing.
                If Transactions.Count > 0 AndAlso Transactions.Item(0).ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted Then
                    Return Transactions.Item(0).ReceiptInfo
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Builds the order lines from the transactions whenever the collection is empty.
        ''' Assignments through the setter are ignored.
        ''' </summary>
        Public Overrides Property OrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
            Get
                If MyBase.OrderDetails Is Nothing Then
                    ' The collection is created on first read and stored in the base property, so
                    ' later reads reuse it.
                    MyBase.OrderDetails = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo,
                                                                   "OrderDetails"),
                                                     CALNENIX.API.OrderInfo.IOrderDetails)
                End If

                ' The rebuild runs whenever the count is zero, not only on the first read. A
                ' collection emptied later is refilled from the transactions.
                If MyBase.OrderDetails.Count() = 0 Then
                    Dim oNewOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
                    For Each loTransaction As CALNENIX.API.AccountingInfo.IARTransaction In Transactions
                        ' Order number plus line number is the identity used to skip duplicates.
                        ' Two transactions for the same order line give one detail.
                        Dim oCriteria As New System.Collections.Specialized.ListDictionary()
                        oCriteria.Add("OrderNumber", loTransaction.OrderNumber)
                        oCriteria.Add("OrderLineNumber", loTransaction.OrderLineNumber)

                        If Not MyBase.OrderDetails.FindObject(oCriteria) Is Nothing Then
                            Continue For
                        End If

                        'TT 49396 - Allow refunds to unapplied receipts. If order number starts with 0, then 
                        ' create a new order detail - otherwise - assume that the order line already exists
                        ' on the order.
                        If loTransaction.OrderNumber.StartsWith("0") Then
                            ' New details are added directly to the collection. Order numbers that
                            ' do not start with "0" reuse the transaction's own OrderLineInfo
                            ' object instead.
                            oNewOrderDetail = MyBase.OrderDetails.AddNew()
                            oNewOrderDetail.OrderNumber = loTransaction.OrderNumber
                            oNewOrderDetail.OrderLineNumber = loTransaction.OrderLineNumber
                            'TT 49911: Set Order Description to "Unapplied Receipt" for Unapplied transactions.
                            oNewOrderDetail.ProductDescription = "Unapplied Receipt"
                        Else
                            MyBase.OrderDetails.Add(loTransaction.OrderLineInfo)
                        End If
                    Next
                End If

                Return MyBase.OrderDetails
            End Get
            Set(value As CALNENIX.API.OrderInfo.IOrderDetails)

            End Set
        End Property

        Public Overrides Property RefundAmount() As Decimal
            Get
                Return MyBase.RefundAmount
            End Get
            Set
                MyBase.RefundAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting the actual (transaction-currency) refund amount also recomputes the
        ''' base-currency RefundAmount from the voucher's own exchange rate.
        ''' </summary>
        Public Overrides Property ActualRefundAmount As Decimal
            Get
                Return MyBase.ActualRefundAmount()
            End Get
            Set(value As Decimal)
                MyBase.ActualRefundAmount = value

                ' Only a new voucher of one line pushes the amount down, and only to a transaction
                ' that is itself new. Saved transactions, and the lines of a voucher of several
                ' lines, keep their amounts.
                If ObjectState = BusinessObjectState.Created Then
                    If Transactions.Count = 1 Then
                        For Each transaction As API.AccountingInfo.IARTransaction In Transactions
                            If transaction.ObjectState = BusinessObjectState.Created Then
                                transaction.ActualAmount = value
                                transaction.PaymentAmount = value
                                ' For example, with a value of 110 and a transaction rate of 1.1,
                                ' BaseAmount becomes 100, rounded by the rules of the
                                ' organisation's base currency.
                                transaction.BaseAmount = Common.Currency.Round(value / transaction.Xrate,
                                                                               BaseCurrency)
                            End If
                        Next

                    End If
                End If

                ' The rate is looked up by the voucher's currency and transaction date each time,
                ' so it runs even when no transaction was updated above.
                Dim ARvoucherExchangeRate As Decimal = GetExchangeRate(CurrencyCode, TransactionDate).Xrate
                ' For example, an actual refund of 55 at a voucher rate of 1.1 gives a
                ' RefundAmount of 50 in the base currency.
                RefundAmount = Common.Currency.Round(ActualRefundAmount / ARvoucherExchangeRate, BaseCurrency)
            End Set
        End Property

        ''' <summary>
        ''' Cross Line Validations
        ''' </summary>     
        ''' <remarks></remarks>
        Public Overrides Sub Validate()

            ' The cross-line checks below run only for vouchers not yet saved. Existing vouchers
            ' get only the base validation.
            MyBase.Validate()

            ' Each check reads ReceiptInfo, so these checks rely on the first transaction holding
            ' a live receipt.
            If IsNewObjectFlag Then

                ' Validate EFT Check Hold for EFT Receipts
                Dim checkDate As DateTime = ReceiptInfo.AddedOn.Date _
                    .AddDays(CachedApplicationData.ApplicationDataCache _
                        .ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).EFT681ResultWaitDays)

                ' The hold applies only to receipts whose Application is "EFT680". For example,
                ' with a receipt added on day D and a configured wait of 3 days, the issue is
                ' raised until the server date reaches D+3.
                EFTReceiptIssue.Assert(ReceiptInfo.Application = "EFT680" AndAlso [Global].App.ServerDateTime.Date < checkDate,
                    Me, "refund", "refunded", ReceiptInfo.AddedOn.Date, checkDate)

                ' Validate FAR Check Hold for FAR Receipts
                FARReceiptIssue.Assert(ReceiptInfo.AuthorizationRecyclingEndDate <> DateTime.MinValue,
                    Me, "refund", "refunded",
                                       ReceiptInfo.AuthorizationRecyclingEndDate)

                ' Raised when the per-receipt refund exceeds what is left to refund on the
                ' receipt.
                AmountToBeRefundedIsGreaterthanAvailableAmountIssue.Assert(ActualRefundAmountPerReceipt >
                                                                           BalanceAvailableToRefund, Me)

                ' A refund of zero or less is rejected.
                AmountToBeRefundedIsGreaterthanZeroIssue.Assert(ActualRefundAmount <= 0, Me)

                ' The voucher's transaction date may not be earlier than the receipt date.
                InvalidTransactionDateForReceiptRefundIssue.Assert(ReceiptInfo.ReceiptDate > TransactionDate, Me)

                'PT ID: 113151470
                'In new standard, there is no need to call PayPal to validate customer profiles.
                ValidateCreditCardRefund(ReceiptInfo.ReceiptNumber)
            End If

        End Sub
        ''' <summary>
        ''' After data is loaded, the read-only state is applied from the loaded flags and status.
        ''' The property setters do not run during a fill.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadonlyProperties(CreditCardFlag, PayPalFlag, VoucherStatusCodeString)
        End Sub

        ''' <summary>
        ''' A pre-settled refund excludes check payment, so turning it on clears PayByCheck and
        ''' CheckPreCutFlag.
        ''' </summary>
        Public Overrides Property PreSettledFlag() As Boolean
            Get
                Return MyBase.PreSettledFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.PreSettledFlag = Value

                If Value Then
                    If MyBase.PayByCheck Then
                        ' Writes go through MyBase to avoid the override of PayByCheck, which
                        ' would otherwise flip the card or PayPal flag. A change event is raised
                        ' only when a value actually changed.
                        MyBase.PayByCheck = False
                        NotifyPropertyChanged("PayByCheck")
                    End If
                    If MyBase.CheckPreCutFlag Then
                        MyBase.CheckPreCutFlag = False
                        NotifyPropertyChanged("CheckPreCutFlag")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Check payment and pre-settlement exclude each other. Each call also sets the electronic
        ''' flag to the opposite of the check flag.
        ''' </summary>
        Public Overrides Property PayByCheck() As Boolean
            Get
                Return MyBase.PayByCheck
            End Get
            Set
                MyBase.PayByCheck = Value

                If Value Then
                    If MyBase.PreSettledFlag Then
                        MyBase.PreSettledFlag = False
                        NotifyPropertyChanged("PreSettledFlag")
                    End If
                End If

                'TT30568: Paypal Auto refund does not refund thru paypal 
                If _CreditCardOrPayPal = "PAYPAL" Then
                    ' The flag recorded in _CreditCardOrPayPal is the one toggled. After
                    ' PayPalFlag = True, PayByCheck = True turns PayPal off and PayByCheck = False
                    ' turns it back on.
                    PayPalFlag = Not Value
                Else
                    ' When no electronic mode has been recorded yet, the card flag is used.
                    ' Setting PayByCheck to False therefore also records "CREDITCARD" through that
                    ' flag's setter.
                    CreditCardFlag = Not Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' A forced refund needs a card receipt whose payment handler and merchant the processing
        ''' interface accepts. A new interface object is created on every read.
        ''' </summary>
        Public Overrides ReadOnly Property AllowForcedRefund() As Boolean
            Get
                Dim oCreditCardProcessingInterface As ICCProcessingInterface = New CCProcessingInterface()

                ' OrElse short-circuits, so BatchDetailInfo is read only when a card receipt
                ' exists.
                If ReceiptInfo Is Nothing OrElse ReceiptInfo.IsCreditCardReceipt = False OrElse Not oCreditCardProcessingInterface.IsForcedRefundAllowed(ReceiptInfo.BatchDetailInfo.PaymentHandlerString, ReceiptInfo.BatchDetailInfo.MerchantId) Then
                    Return False
                End If

                Return True
            End Get
        End Property
#End Region

#Region " Get Original Credit Card Authorization Reference "

        ''' <summary>
        ''' Reads the original authorization reference, request type and token for a receipt through
        ''' a stored procedure. The latter two come back through the ByRef arguments.
        ''' </summary>
        Private Overloads Function GetOriginalCCAuthReference(ByVal ReceiptNo As Long, ByRef RequestType As String,
                                                              ByRef AuthToken As String) As String

            Dim CCAuthReference As String = String.Empty
            ' The ByRef outputs are reset first, so a failed query leaves all three values empty.
            RequestType = String.Empty
            AuthToken = String.Empty

            ' The procedure is called by name with one input and three outputs. The output values
            ' come back as rows, not through the parameter objects.
            Dim sproc As IStoredProcedureRequest = New StoredProcedureRequest("usp_GetOriginalCreditCardReferenceForRefund")

            With sproc.InvocationParameters

                ' Input Parameter ReceiptNo, Application
                .Add(New StoredProcedureParameterItem("ip_receipt_no", ReceiptNo, ParameterDirection.Input))

                '  Output parameters passed back to the business object
                .Add(New StoredProcedureParameterItem("op_request_type_code",
                                                      RequestType, ParameterDirection.Output))

                .Add(New StoredProcedureParameterItem("op_request_reference",
                                                      CCAuthReference, ParameterDirection.Output))

                .Add(New StoredProcedureParameterItem("op_request_token",
                                                      AuthToken, ParameterDirection.Output))
            End With

            'Execute the Stored Procedure
            Dim Result As IQueryResult = [Global].App.Execute(New QueryRequest(sproc))

            ' Output values arrive in a "ParameterReturnValues" table. Each row holds a parameter
            ' name in column 0 and its value in column 1.
            If Result.Success AndAlso Result.DataSet IsNot Nothing AndAlso Result.DataSet.Tables("ParameterReturnValues") IsNot Nothing Then
                For Each loRow As DataRow In Result.DataSet.Tables("ParameterReturnValues").Rows
                    ' Rows with a null name or value are skipped, so a null output leaves that
                    ' value empty.
                    If loRow.ItemArray.Length > 1 AndAlso loRow.Item(0) IsNot DBNull.Value AndAlso loRow.Item(1) IsNot DBNull.Value Then
                        ' Rows are matched by the end of the parameter name, so a prefix such as
                        ' "op_" or "@op_" does not matter.
                        If loRow.Item(0).ToString().EndsWith("request_type_code") Then
                            RequestType = loRow.Item(1).ToString()
                        ElseIf loRow.Item(0).ToString().EndsWith("request_reference") Then
                            CCAuthReference = loRow.Item(1).ToString()
                        ElseIf loRow.Item(0).ToString().EndsWith("request_token") Then
                            AuthToken = loRow.Item(1).ToString()
                        End If
                    End If
                Next
            End If

            Return CCAuthReference
        End Function

#End Region


        ''' <summary>
        ''' A pre-cut check is a check payment, so turning it on clears pre-settlement and forces
        ''' PayByCheck on.
        ''' </summary>
        Public Overrides Property CheckPreCutFlag() As Boolean
            Get
                Return MyBase.CheckPreCutFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.CheckPreCutFlag = Value

                If Value Then
                    If MyBase.PreSettledFlag Then
                        MyBase.PreSettledFlag = False
                        NotifyPropertyChanged("PreSettledFlag")
                    End If

                    If MyBase.PayByCheck = False Then
                        ' Set through MyBase, so the card or PayPal flag is not toggled here,
                        ' unlike a call to the PayByCheck setter.
                        MyBase.PayByCheck = True
                        NotifyPropertyChanged("PayByCheck")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gives the card to refund to, taken from the receipt for a new voucher or from the
        ''' approved processor answer for a saved one. The result is cached.
        ''' </summary>
        Public Overrides ReadOnly Property CreditCardInfo() As ICCProcessingInterface.ICreditCard
            Get
                If _CreditCardInfo Is Nothing Then
                    ' A new voucher can only know the card from its receipt. A saved one uses what
                    ' the processor approved.
                    If IsNewObjectFlag Then
                        If ReceiptInfo IsNot Nothing AndAlso ReceiptInfo.IsCreditCardReceipt Then
                            With ReceiptInfo
                                ' The third argument is always an empty string here. The receipt's
                                ' CCReference fills the card-number slot.
                                _CreditCardInfo = New CreditCard(.CCReference, .CCExpirationDate, String.Empty,
                                                                 .CCName, .CCAddress1, .CCCity, .CCState,
                                                                 .CCPostalCode, .CCCountryCode, .CCIssuerNumber,
                                                                 .CCStartDate)
                            End With
                        End If
                    Else
                        ' The first approved answer wins. If none is approved the cache stays
                        ' Nothing, and the lookup is retried on the next read.
                        For Each oCreditCardReqAnswer As API.CreditCardInfo.ICreditCardReqAnswer In CreditCardReqAnswers
                            With oCreditCardReqAnswer
                                If .ApprovedFlag Then
                                    _CreditCardInfo = New CreditCard(.CCAcctNumber, .CCExpirationDate, String.Empty,
                                                                     .CCName, .Address1, .City, .State, .PostalCode,
                                                                     .CountryCode, .CCIssuerNumber, .CCStartDate)
                                    Exit For
                                End If
                            End With
                        Next
                    End If
                End If

                Return _CreditCardInfo
            End Get
        End Property

        ''' <summary>
        ''' Authorizes a refund for a given receipt number. Unlike the other overload, it loads that
        ''' receipt itself and validates PayPal refunds first. The CreditCardInfo parameter hides
        ''' the property of the same name inside this method.
        ''' </summary>
        Public Overrides Function AuthorizeCreditCard(ReceiptNumber As Long,
                                CreditCardInfo As API.Core.ICCProcessingInterface.ICreditCard,
                                IsPreSettled As Boolean, Application As String) As Boolean

            Dim CCAuthReference As String = String.Empty
            Dim pmtProviderCardTypeCode As String = String.Empty
            Dim RequestStatusCode As Long = 0
            Dim IsSuccessful As Boolean = True
            Dim ICSReference As String = String.Empty

            ' The failure issue is asserted False first and True only on failure below, so its
            ' state reflects this call alone.
            CreditCardAuthorizationFailedIssue.Assert(False, Me, String.Empty, False)
            ' Returns True without contacting the processor when neither electronic flag is set or
            ' the refund is by check.
            If CreditCardFlag OrElse PayPalFlag Then
                If PayByCheck = False Then
                    If VoucherStatusCodeString.StringsEqual("ACTIVE") Then
                        ' Only an ACTIVE voucher is validated. A missing required property on this
                        ' voucher itself stops authorization, while issues that belong to child
                        ' objects do not.
                        MyBase.Validate()  'Run validations
                        For Each issue As Validation.IssueBase In ValidationIssues
                            If TypeOf (issue) Is Validation.BusinessObjectPropertyMissingIssue Then
                                If issue.ParentGuid = Guid Then
                                    Return False
                                End If
                            End If
                        Next
                    End If


                    ' The receipt is loaded fresh by number instead of being taken from
                    ' ReceiptInfo, so this overload also works with a receipt number the caller
                    ' provides.
                    Dim arReceiptsRefund As API.AccountingInfo.IARReceipts =
                            GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts")
                    With arReceiptsRefund

                        .Filter.Add("ReceiptNumber", ReceiptNumber)
                        .Fill()
                    End With

                    If arReceiptsRefund.Count() < 1 Then

                        Return False

                    End If
                    ' An ACTIVE refund needs either a card receipt or a PayPal transaction id on
                    ' the receipt.
                    If Not arReceiptsRefund(0).CreditCardFlag AndAlso String.IsNullOrEmpty(arReceiptsRefund(0).PaypalTransactionId) AndAlso VoucherStatusCodeString.StringsEqual("ACTIVE") Then

                        Return False

                    End If

                    If PayPalFlag Then
                        ' For PayPal, card details come from the receipt only when none are
                        ' cached. The cache is replaced by the parameter at the end of the method
                        ' anyway.
                        If _CreditCardInfo Is Nothing Then
                            With arReceiptsRefund.Item(0)
                                _CreditCardInfo = New CreditCard(.CCReference, .CCExpirationDate, String.Empty,
                                                                 .CCName, .CCAddress1, .CCCity, .CCState,
                                                                 .CCPostalCode, .CCCountryCode, .CCIssuerNumber,
                                                                 .CCStartDate)
                            End With
                        End If

                        'PT ID: 113151443
                        Dim errorCardCount As Integer = ValidationIssues.ErrorCount()
                        ' Success is judged by comparing error counts before and after, so errors
                        ' already present do not block the refund and only new ones do.
                        ValidateCreditCardRefund(ReceiptNumber)

                        If ValidationIssues.ErrorCount() > errorCardCount Then
                            Return False
                        End If
                    End If

                    ' Going through the setter, so a pre-settled refund also clears any check
                    ' flags.
                    PreSettledFlag = IsPreSettled

                    Dim RefundBatchID As String
                    ' Only ACTIVE vouchers call the processor. For any other status
                    ' RequestStatusCode stays 0, which leads to the failure branch below and a
                    ' False result.
                    If VoucherStatusCodeString.StringsEqual("ACTIVE") Then

                        ' A REFUND-type financial batch open for the current organisation and unit
                        ' is used first. Otherwise the refund goes to the receipt's own batch.
                        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.StringsEqual("REFUND") Then
                            RefundBatchID = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                        Else
                            RefundBatchID = arReceiptsRefund(0).Batch
                        End If


                        ' The provider card type code is worked out only for one payment handler,
                        ' and only when the receipt's batch detail and receipt type are both
                        ' loaded. For other handlers it stays empty.
                        If arReceiptsRefund.Item(0).BatchDetailInfo IsNot Nothing AndAlso arReceiptsRefund.Item(0).BatchDetailInfo.PaymentHandlerString = "VANTIV" AndAlso arReceiptsRefund.Item(0).ReceiptTypeInfo IsNot Nothing Then
                            pmtProviderCardTypeCode = AccountingCommon.GetCreditCardType(CreditCardInfo.CardNumber, arReceiptsRefund.Item(0).BatchDetailInfo.PaymentHandlerString, arReceiptsRefund.Item(0).ReceiptTypeInfo.CreditCardTypeCodeString())
                        End If

                        RequestStatusCode = CreditCardInterface.Credit(Me, CreditCardInfo,
                                                                   arReceiptsRefund.Item(0).BatchDetailInfo.CurrencyCodeString,
                                                                   arReceiptsRefund.Item(0).ReceiptNumber,
                                                                   arReceiptsRefund.Item(0).OriginalReceiptNumber,
                                                                   RefundBatchID,
                                                                   arReceiptsRefund.Item(0).BatchDetailInfo.PaymentHandlerString,
                                                                   arReceiptsRefund.Item(0).BatchDetailInfo.MerchantId,
                                                                   Application, CCAuthReference, ICSReference,
                                                                   pmtProviderCardTypeCode)
                    End If


                    ' A status code of 0 from the processor counts as failure. Any other value
                    ' counts as success.
                    If RequestStatusCode = 0 Then

                        IsSuccessful = False

                        CreditCardAuthorizationFailedIssue.Assert(True, Me,
                                                              pmtProviderCardTypeCode, False)
                    Else

                        ' A successful refund is marked POSTED when it is pre-settled or when
                        ' ICSReference is non-empty after the call.
                        If PreSettledFlag OrElse Not String.IsNullOrEmpty(ICSReference) Then
                            VoucherStatusCode = VoucherStatusCode.List.Item("POSTED").ToCodeObject()
                        End If

                    End If

                End If
            End If

            ' The card passed in replaces the cached one on every path that reaches here,
            ' including ones that never called the processor.
            _CreditCardInfo = CreditCardInfo

            Return IsSuccessful
        End Function


        ''' <summary>
        ''' Authorizes the credit card refund or reversal of this voucher.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Overrides Function AuthorizeCreditCard() As Boolean
            ' Works from ReceiptInfo and the CreditCardInfo property. A new ACTIVE voucher is
            ' credited, and a saved voucher that has just been reversed is voided.
            Dim CCAuthReference As String = String.Empty
            Dim pmtProviderCardTypeCode As String = String.Empty
            Dim RequestStatusCode As Long = 0
            Dim IsSuccessful As Boolean = True
            Dim ICSReference As String = String.Empty

            CreditCardAuthorizationFailedIssue.Assert(False, Me, String.Empty, False)

            ' Returns True without any processor call when the refund is by check, no receipt is
            ' present, the receipt has neither card flag nor PayPal id, or no card details are
            ' available.
            If PayByCheck = False AndAlso ReceiptInfo IsNot Nothing Then
                If CreditCardFlag OrElse Not String.IsNullOrEmpty(ReceiptInfo.PaypalTransactionId) Then
                    If CreditCardInfo IsNot Nothing Then
                        If IsNewObjectFlag Then
                            If VoucherStatusCodeString.StringsEqual("ACTIVE") Then
                                Dim Application As String
                                ' The application code passed to the processor depends on whether
                                ' the first transaction's order number starts with "0".
                                If Transactions.Count() > 0 AndAlso Transactions.Item(0).OrderNumber.StartsWith("0") Then
                                    Application = "ORD001B_UAR"
                                Else
                                    Application = "FAR003a"
                                End If

                                If ReceiptInfo.BatchDetailInfo IsNot Nothing AndAlso ReceiptInfo.BatchDetailInfo.PaymentHandlerString = "VANTIV" AndAlso ReceiptInfo.ReceiptTypeInfo IsNot Nothing Then
                                    'get vantiv payment provider card type code
                                    pmtProviderCardTypeCode = AccountingCommon.GetCreditCardType(CreditCardInfo.CardNumber, ReceiptInfo.BatchDetailInfo.PaymentHandlerString, ReceiptInfo.ReceiptTypeInfo.CreditCardTypeCodeString())
                                End If

                                RequestStatusCode = CreditCardInterface.Credit(Me, CreditCardInfo, ReceiptInfo.BatchDetailInfo.CurrencyCodeString,
                                                                   ReceiptInfo.ReceiptNumber,
                                                                   ReceiptInfo.OriginalReceiptNumber,
                                                                   ReceiptInfo.Batch,
                                                                   ReceiptInfo.BatchDetailInfo.PaymentHandlerString,
                                                                   ReceiptInfo.BatchDetailInfo.MerchantId, Application,
                                                                                   CCAuthReference, ICSReference,
                                                                                   pmtProviderCardTypeCode)
                            End If
                        Else
                            ' A void happens only on the step to REVERSED, where the status is
                            ' REVERSED now but was not in the original values. Saving an already
                            ' reversed voucher again does not void twice.
                            If VoucherStatusCodeString.StringsEqual("REVERSED") AndAlso (Not GetOriginalPropertyValue("VoucherStatusCode").ToString().StringsEqual("REVERSED")) Then
                                Dim requestType As Enumerations.CreditCardInfo.RequestType
                                ' When the earlier credit is not treated as settled, a specific
                                ' void request type is used. Otherwise the enum's default value is
                                ' passed.
                                If Not IsCreditCardTransactionSettled() Then
                                    requestType = Enumerations.CreditCardInfo.RequestType.VoidCredit_VenusVoucherReversal
                                Else
                                    requestType = Nothing
                                End If

                                ' ICSReference is not passed to VoidCredit, so after a void only
                                ' PreSettledFlag can lead to POSTED.
                                RequestStatusCode = CreditCardInterface.VoidCredit(requestType, Me, CreditCardInfo, ReceiptInfo.BatchDetailInfo.CurrencyCodeString,
                                                                   ReceiptInfo.ReceiptNumber,
                                                                   ReceiptInfo.OriginalReceiptNumber,
                                                                   ReceiptInfo.Batch,
                                                                   ReceiptInfo.BatchDetailInfo.PaymentHandlerString,
                                                                   ReceiptInfo.BatchDetailInfo.MerchantId,
                                                                                   pmtProviderCardTypeCode)
                            End If
                        End If

                        ' A saved voucher that is not being reversed also reaches here with a
                        ' status code of 0, so it returns False and raises the failure issue.
                        If RequestStatusCode = 0 Then

                            IsSuccessful = False

                            CreditCardAuthorizationFailedIssue.Assert(True, Me, pmtProviderCardTypeCode, False)
                        Else

                            If PreSettledFlag OrElse Not String.IsNullOrEmpty(ICSReference) Then
                                ' On the void path the current status is REVERSED, so the
                                ' VoucherStatusCode setter accepts POSTED only in reversal mode.
                                VoucherStatusCode = VoucherStatusCode.List.Item("POSTED").ToCodeObject()
                            End If
                        End If
                    End If
                End If
            End If

            Return IsSuccessful
        End Function


        ''' <summary>
        ''' Computed once per instance. Vouchers that are neither card nor PayPal are never
        ''' pre-settled, and others query the processor answer table.
        ''' </summary>
        Public Overrides ReadOnly Property VoucherPresettledFlag() As Boolean
            Get
                If _VoucherPresettled Is Nothing Then
                    If CreditCardFlag OrElse PayPalFlag Then
                        _VoucherPresettled = IsSettledCreditCardRefund()
                    Else
                        _VoucherPresettled = False
                    End If
                End If
                Return _VoucherPresettled
            End Get
        End Property


        ''' <summary>
        ''' Records PayPal as the current electronic mode. Unlike the card flag's setter, it does
        ''' not recompute the read-only fields.
        ''' </summary>
        Public Overrides Property PayPalFlag() As Boolean
            Get
                Return MyBase.PayPalFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.PayPalFlag = Value
                If Value Then
                    _CreditCardOrPayPal = "PAYPAL"
                End If
            End Set
        End Property

        ''' <summary>
        ''' Non-empty track data is encrypted before it is stored, and the getter returns the
        ''' encrypted form. Null and empty values are stored as given.
        ''' </summary>
        Public Overrides Property POSTrackData() As String
            Get
                Return MyBase.POSTrackData
            End Get
            Set(ByVal Value As String)
                If String.IsNullOrEmpty(Value) = False Then
                    Value = Encryption.Encrypt(Value)
                End If
                MyBase.POSTrackData = Value
            End Set
        End Property
#Region " Private methods "

        ''' <summary>
        ''' Applies the field locks for the given flags and status. An empty status leaves all locks
        ''' unchanged.
        ''' </summary>
        Private Sub SetReadonlyProperties(CCFlag As Boolean, PPFlag As Boolean, VoucherStatus As String)
            If VoucherStatus.Length() > 0 Then
                ' Check number and date are locked for card or PayPal refunds and for reversed
                ' vouchers, and unlocked otherwise.
                MyBase.ReadOnly("CheckNumber") = If(CCFlag OrElse PPFlag OrElse VoucherStatus.StringsEqual("REVERSED"), True, False)
                MyBase.ReadOnly("CheckDate") = If(CCFlag OrElse PPFlag OrElse VoucherStatus.StringsEqual("REVERSED"), True, False)

                ' Address and print-date locks apply only to vouchers already saved. A new voucher
                ' keeps them editable.
                If ObjectState <> BusinessObjectState.Created Then
                    MyBase.ReadOnly("CustomerAddressId") = Not VoucherStatus.StringsEqual("ACTIVE")
                    MyBase.ReadOnly("AddressTypeCode") = Not VoucherStatus.StringsEqual("ACTIVE")
                    MyBase.ReadOnly("PrintDate") = VoucherStatus.StringsEqual("REVERSED")

                    ' The status is locked only when it was already REVERSED in the original row.
                    ' A voucher reversed in this session can still change. This lock is only ever
                    ' set, never cleared.
                    If VoucherStatus.StringsEqual("REVERSED") AndAlso VoucherStatus.StringsEqual(SourceRow.Item("voucher_status_code", DataRowVersion.Original)) Then
                        MyBase.ReadOnly("VoucherStatusCode") = True
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Lazily creates one processing interface for this voucher. Both AuthorizeCreditCard
        ''' overloads call the processor through it.
        ''' </summary>
        Private ReadOnly Property CreditCardInterface() As API.Core.CCProcessingInterface
            Get
                If _CreditCardInterface Is Nothing Then
                    _CreditCardInterface = New CCProcessingInterface
                End If
                Return _CreditCardInterface
            End Get
        End Property

        ''' <summary>
        ''' Raises CannotRefundToCreditCardIssue when a card or PayPal refund has no usable way back
        ''' to the original payment. It first tries the stored original authorization, then a
        ''' customer card profile, then the typed card number.
        ''' </summary>
        Private Sub ValidateCreditCardRefund(ReceiptNumber As Long)
            ' TT 158845076993 Only validate Card number if using CC
            Dim creditCardValidationIsError As Boolean
            Dim issueErrorMessage As String = String.Empty
            ' A valid original authorization reference satisfies the check. Finding one also
            ' copies that reference into CreditCardInfo as a side effect.
            If CreditCardFlag AndAlso _
               PayByCheck = False AndAlso _
               PreSettledFlag = False AndAlso _
               (HasValidOriginalCCAuthReference(ReceiptNumber) = False) Then

                ' Without card details or forced-refund support, the only choices left are check
                ' or pre-settled.
                If CreditCardInfo IsNot Nothing AndAlso AllowForcedRefund = True Then
                    If Not HasValidCustomerCreditCardProfile() Then

                        ' A missing or non-numeric number is one error. A numeric number that
                        ' fails the receipt type's rules is another. A matching customer profile
                        ' skips both checks.
                        If String.IsNullOrEmpty(CreditCardInfo.CardNumber) OrElse _
                            (System.Text.RegularExpressions.Regex.Match(CreditCardInfo.CardNumber,
                                                                         "^[0-9]*$").Success = False) Then

                            issueErrorMessage =
                                "Cannot refund to original credit card. Please " +
                                "enter credit card number or choose Refund by Check or Pre-Settled Option."
                            creditCardValidationIsError = True


                        ElseIf System.Text.RegularExpressions.Regex.Match(CreditCardInfo.CardNumber,
                                                                         "^[0-9]*$").Success AndAlso _
                            IsCreditCardNumberValid() = False Then

                            issueErrorMessage =
                                "Invalid credit card number. Please enter valid credit card number or " +
                                "choose Refund by Check or Pre-Settled Option."
                            creditCardValidationIsError = True
                        End If

                    End If
                Else
                    issueErrorMessage = "Cannot refund to original credit card. Please choose either Refund by Check or Pre-Settled Option."
                    creditCardValidationIsError = True
                End If

            ElseIf PayPalFlag AndAlso _
                 PayByCheck = False AndAlso _
                 PreSettledFlag = False AndAlso _
                 (HasValidOriginalCCAuthReference(ReceiptNumber) = False) Then
                ' PayPal has no fallback. Without an original authorization, only a check refund
                ' is offered.
                issueErrorMessage = "Cannot refund to PayPal Express Checkout. Please choose Refund by Check."
                creditCardValidationIsError = True
            End If

            ' Clearing first, then asserting only when a message was built, keeps the issue in
            ' step with the current flags.
            CannotRefundToCreditCardIssue.Assert(False, Me, 0, issueErrorMessage)

            If issueErrorMessage.Length > 0 Then
                CannotRefundToCreditCardIssue.Assert(True, Me, 0, issueErrorMessage)
            End If
        End Sub

        ''' <summary>
        ''' Checks if the payment method & the CC reference of the receipt matches with 
        ''' any of the valid customer credit card profiles of the customer.
        ''' </summary>
        ''' <remarks>Should be called only for Credit Card refunds only</remarks>
        ''' <returns>True if there is a match.</returns>
        Private Function HasValidCustomerCreditCardProfile() As Boolean
            Dim hasValidCustCreditCardProfile As Boolean
            Dim profileValidPeriod As String
            Dim validDaysCount As Integer
            With ReceiptInfo
                For Each loCustomerCreditCardProfile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile In .PayorCustomer.CustomerCreditCardProfiles

                    If (loCustomerCreditCardProfile.CCReference = .CCReference) AndAlso _
                     (loCustomerCreditCardProfile.PaymentHandlerString = .BatchDetailInfo.PaymentHandlerString) AndAlso _
                        (loCustomerCreditCardProfile.MerchantId = .BatchDetailInfo.Vendor) Then

                        ' The parameter is either "ALWAYS" or a number of days. A value that is
                        ' not a number is treated as 1 day.
                        profileValidPeriod = [Global].InterfaceParameters.GetParamValue(loCustomerCreditCardProfile.PaymentHandlerString, "CREDIT_CARD_PROFILE_VALID_PERIOD")

                        If profileValidPeriod <> "ALWAYS" Then
                            If Integer.TryParse(profileValidPeriod, validDaysCount) = False Then
                                validDaysCount = 1
                            End If
                        End If

                        ' A dated profile must be of type "SALE". For example, with a period of 30
                        ' days, a profile dated day D stays valid while D+30 is later than the
                        ' server time.
                        If profileValidPeriod = "ALWAYS" OrElse
                            (loCustomerCreditCardProfile.ProfileReferenceType = "SALE" AndAlso
                            loCustomerCreditCardProfile.ProfileDate.AddDays(validDaysCount) > [Global].App.ServerDateTime) Then

                            ' A profile counts as a match only when there are card details to copy
                            ' the reference into.
                            If CreditCardInfo IsNot Nothing Then
                                CreditCardInfo.OriginalCCAuthReference = loCustomerCreditCardProfile.ProfileReference
                                CreditCardInfo.OriginalCCAuthRequestType = "CUSTOMER-PROFILE"

                                hasValidCustCreditCardProfile = True
                                Exit For
                            End If
                        End If
                    End If

                Next
            End With

            Return hasValidCustCreditCardProfile
        End Function

        ''' <summary>
        ''' Looks up the original authorization for the receipt. When found, it stores the
        ''' reference, request type and token on CreditCardInfo.
        ''' </summary>
        Private Function HasValidOriginalCCAuthReference(ReceiptNumber As Long) As Boolean
            Dim RequestType As String = String.Empty
            Dim AuthToken As String = String.Empty

            ' The current receipt's number takes precedence over the argument, which is used only
            ' when no receipt is available.
            If ReceiptInfo IsNot Nothing Then
                ReceiptNumber = ReceiptInfo.ReceiptNumber
            End If

            Dim OriginalCCAuthReference As String = GetOriginalCCAuthReference(ReceiptNumber, RequestType, AuthToken)
            ' A whitespace-only reference counts as none. The result is True even when there is no
            ' card object to store it on.
            If Not String.IsNullOrWhiteSpace(OriginalCCAuthReference) Then
                If CreditCardInfo IsNot Nothing Then
                    CreditCardInfo.OriginalCCAuthReference = OriginalCCAuthReference
                    CreditCardInfo.OriginalCCAuthRequestType = RequestType
                    CreditCardInfo.OriginalCCAuthToken = AuthToken
                End If
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' True when an approved CREDIT answer exists and the voucher is not flagged as
        ''' pre-settled. AuthorizeCreditCard uses this to choose the void request type.
        ''' </summary>
        Private Function IsCreditCardTransactionSettled() As Boolean
            For Each ccReq As API.CreditCardInfo.ICreditCardReqAnswer In CreditCardReqAnswers
                If ccReq.ApprovedFlag AndAlso ccReq.ReqTypeCode.StringsEqual("CREDIT") AndAlso Not VoucherPresettledFlag Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Checks the entered card number against the length, starting digits and check-digit
        ''' setting of the receipt's type.
        ''' </summary>
        Private Function IsCreditCardNumberValid() As Boolean
            Dim oARReceiptTypes As API.AccountingInfo.IARReceiptTypes
            oARReceiptTypes = GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceiptTypes")

            ''TT 287100979555
            'Replaced orgId and orgUnitId with BusinessContext.OrgId and BusinessContext.OrgUnitId
            oARReceiptTypes.Fill(BusinessContext.OrgId, BusinessContext.OrgUnitId, ReceiptInfo.ReceiptTypeCodeString)

            ' When the lookup does not return exactly one receipt type, the function reaches its
            ' end and returns False, the default for Boolean.
            If oARReceiptTypes.Count() = 1 Then
                Dim oCCProcessingInterface As ICCProcessingInterface = New CCProcessingInterface()

                With oARReceiptTypes.Item(0)
                    Return oCCProcessingInterface.IsCreditCardNumberValid(CreditCardInfo.CardNumber, .CCLength,
                                                                          .CCStartDigits, .ValidateCheckDigitFlag)
                End With

            End If
        End Function


        ''' <summary>
        ''' Checks the processor answer table for an approved CREDIT row on this voucher, with the
        ''' settlement number given as -1. A failed query returns False.
        ''' </summary>
        Private Function IsSettledCreditCardRefund() As Boolean
            Dim exists As New ExistsRequest("CCP_REQ_ANS")
            With exists
                .Tables.Add("CCP_REQ_ANS")
                .QueryParameters.Add("CCP_REQ_ANS", "VOUCHER_NO", "VOUCHER_NO", VoucherNumber)
                .QueryParameters.Add("CCP_REQ_ANS", "REQ_TYPE_CODE", "REQ_TYPE_CODE", "CREDIT")
                .QueryParameters.Add("CCP_REQ_ANS", "APPROVED_FLAG", "APPROVED_FLAG", "Y")
                .QueryParameters.Add("CCP_REQ_ANS", "SETTLEMENT_NO", "SETTLEMENT_NO", -1)
            End With
            Dim resultExists As IQueryResult = [Global].App.Execute(TryCast(exists, IBaseRequest))
            If resultExists.Success Then
                Return CType(resultExists.DataSet.Tables.Item(0).Rows.Count > 0, Boolean)
            End If
        End Function

        ''' <summary>
        ''' Overriden GetCommands to add stored procedurecall for usp_CreateReceiptTransactionDetail
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetCommands() As IRequestSet
            ' The base commands come first, and the extra stored procedure calls are appended
            ' after them in the same request set.
            Dim oRequestSet As RequestSet
            oRequestSet = DirectCast(MyBase.GetCommands(), CALNENIX.DataAccess.RequestSet)

            AddRefundTransactionDistributionRequests(oRequestSet)

            Return oRequestSet
        End Function

        ''' <summary>
        ''' Appends usp_CreateReceiptTransactionDetail stored procedure to request set object when ARvoucher is in created mode
        ''' </summary>
        ''' <param name="oRequestSet"></param>
        ''' <remarks></remarks>
        Private Sub AddRefundTransactionDistributionRequests(ByRef oRequestSet As RequestSet)
            ' Only a new voucher gets these calls, one for each transaction. Saving an existing
            ' voucher adds nothing.
            If ObjectState = BusinessObjectState.Created Then
                For Each oARTransaction As API.AccountingInfo.IARTransaction In Transactions
                    Dim oRequest As New SimpleRequest("Create Refund Transaction Detail",
                                                      ReturnStoredProcedureCallString(oARTransaction.ARTransactionNumber), Nothing)
                    oRequestSet.Add(oRequest)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Function returns stored procedure call string for usp_CreateReceiptTransactionDetail stored procedure.
        ''' </summary>
        ''' <param name="ARTransactionNumber"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ReturnStoredProcedureCallString(ARTransactionNumber As Long) As String
            ' For example, transaction number 1234 gives "usp_CreateReceiptTransactionDetail
            ' 1234,0,REVERSE_RECEIPT". The second argument is always 0.
            Dim sbCommand As System.Text.StringBuilder = New System.Text.StringBuilder()
            With sbCommand
                .Append("usp_CreateReceiptTransactionDetail ")
                .Append(ARTransactionNumber.ToString())
                .Append(",")
                .Append(CInt(0).ToString())
                .Append(",")
                .Append("REVERSE_RECEIPT")
            End With

            Return sbCommand.ToString()
        End Function

        ''' <summary>
        ''' The rate converts from the organisation's base currency to the given currency on the
        ''' given date, taken from the application cache.
        ''' </summary>
        Private Function GetExchangeRate(Currency As String, TxnDate As DateTime) As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
            Return CachedApplicationData.ApplicationDataCache.ExchangeRate(BaseCurrency, Currency, TxnDate)
        End Function

        ''' <summary>
        ''' The currency of the current organisation. It is used both as the rate's source currency
        ''' and for rounding base amounts.
        ''' </summary>
        Private ReadOnly Property BaseCurrency As String
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
            End Get

        End Property

#End Region

    End Class
End Namespace

' Validates, posts and closes lockbox holding records. Each public operation first selects one
' holding detail by its five keys (organization, org unit, file, batch, bank sequence) through
' CurrentHolderDetail, and the private checks and receipt builders then work on that shared
' detail. ValidateTransactions runs independent checks that each clear a shared validity flag,
' then sets the detail's status to V or E. PostTransactions may run a donation stored procedure,
' then builds an AR receipt that applies cash to the detail's distributions and queues the
' receipt's commands instead of saving them. GetCommands later emits those queued commands ahead
' of the base commands, followed by an update that marks the master posted once every detail is
' posted.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects

Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.API.OrderInfo
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest

Namespace LockBoxInfo


    ''' <summary>
    ''' Extends the generated lockbox holding master view. State carried between calls lives in the
    ''' private fields below, so the order of public calls matters: ValidateTransactions or
    ''' PostTransactions before GetCommands, and Validate between rounds of answering the
    ''' distribution issue.
    ''' </summary>
    <Serializable()> _
    Public Class LockBoxHoldingMasterInfoView
        Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxHoldingMasterInfoView

#Region "Declarations"
        ''' <summary>
        ''' Holding detail that the current operation works on, chosen by CurrentHolderDetail. Most
        ''' private methods dereference it without a null check, so they may run only after a public
        ''' method has set it and confirmed it is not Nothing.
        ''' </summary>
        Private _oLckHolderDetail As ILockBoxHoldingDetail = Nothing
        ''' <summary>
        ''' Cleared by every validation helper that fails, and reset to True at the start of
        ''' ValidateTransactions, so after a run it is True only if no check failed.
        ''' </summary>
        Private _boolValidTxns As Boolean = True
        ''' <summary>
        ''' Created on first use by the CreditCardInterface property. It is kept as the interface
        ''' type and cast back to the concrete class when read.
        ''' </summary>
        Private _CreditCardInterface As ICCProcessingInterface
        Private _decDistAmount As Decimal
        ''' <summary>
        ''' Handed from CreateUnappliedReceiptTransaction to CreateReceiptDistForUnappliedOrder. The
        ''' new distribution reuses the generated order number through this field, so those two
        ''' calls must run in that order.
        ''' </summary>
        Private _UnappliedOrderNumber As String
        ''' <summary>
        ''' Negative amount of the unapplied AR transaction. It is stored so the receipt and the new
        ''' distribution can use its positive counterpart.
        ''' </summary>
        Private _decUnappliedAmount As Decimal
        ''' <summary>
        ''' Set by PostTransactions once all details of the parent master are posted. GetCommands
        ''' reads it to append the master posting update and then clears it, so the update is
        ''' emitted once.
        ''' </summary>
        Private _boolPostLckMaster As Boolean
        ''' <summary>
        ''' Set when the user answers Yes to the receipt-distribution issue, so the next
        ''' ValidateTransactions skips that check. Validate clears it, so the answer holds only
        ''' until the object is validated again.
        ''' </summary>
        Private _boolIgnoreReceiptdistExists As Boolean = False
        ''' <summary>
        ''' Commands from receipts built by PostTransactions. They are collected here instead of
        ''' being saved at once, so they run in the same request set as this object's own changes;
        ''' GetCommands drains the set.
        ''' </summary>
        Private oReceiptsToCreateRequestSet As RequestSet = Nothing
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Every constructor only forwards to the generated base class. This one supports
        ''' deserialization, as the Serializable attribute requires.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub

#End Region

#Region "Public Properties - Overridable"
        Public Overrides ReadOnly Property IsCreatePostedReceipt() As Boolean
            Get
                ' Both flags come straight from the lockbox parameter settings and are not stored
                ' on this object.
                Return ParameterInfo.CreatePostedReceiptFlag
            End Get
        End Property

        Public Overrides ReadOnly Property IsAllowAddition() As Boolean
            Get
                Return ParameterInfo.AllowAdditionFlag
            End Get
        End Property

        ''' <summary>
        ''' Deletion is allowed only while no detail has been posted. The Assert call raises the
        ''' cannot-delete issue in the failing case, the same way the other Assert calls in this
        ''' class pass the failing condition.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim oK As Boolean = (Me.PostedCount = 0)
                CanNotDeleteIssue.Assert(Not oK, Me)
                Return oK
            End Get
        End Property
#End Region

#Region "Private Properties"

        ''' <summary>
        ''' Lazily creates the credit card helper, so objects that never check an expiration date do
        ''' not build one.
        ''' </summary>
        Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
            Get
                If _CreditCardInterface Is Nothing Then
                    _CreditCardInterface = New CCProcessingInterface
                End If
                Return CType(_CreditCardInterface, CCProcessingInterface)
            End Get
        End Property

        ''' <summary>
        ''' Sums ReceiptAmount over the current detail's distributions whose five keys match the
        ''' detail, so distributions filed under another bank sequence or batch are not counted. For
        ''' example, matching distributions of 40 and 60 plus one with a different BankSeq give 100.
        ''' </summary>
        Private ReadOnly Property decCurrentDistAmount() As Decimal
            Get
                Dim oReceiptDist As ILockBoxReceiptDist
                Dim decTotAmount As Decimal

                For Each oReceiptDist In _oLckHolderDetail.ReceiptDists
                    If AreKeysEqual(oReceiptDist) Then
                        decTotAmount += oReceiptDist.ReceiptAmount
                    End If
                Next

                Return decTotAmount
            End Get
        End Property

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Looks the detail's master and sub customer up in the Customers collection. Only
        ''' existence is checked; a failure also clears the shared validity flag.
        ''' </summary>
        Private Function IsCustomerIdValid() As Boolean
            Dim oCustomers As IBusinessObjectCollection
            oCustomers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
            With oCustomers
                .Filter.Add("MasterCustomerId", _oLckHolderDetail.MasterCustomerId)
                .Filter.Add("SubCustomerId", _oLckHolderDetail.SubCustomerId)
                .Fill()
                If .Count > 0 Then Return True
            End With

            _boolValidTxns = False
            Return False
        End Function

        Private Function IsOrderLineNumberValid() As Boolean
            Dim oOrderMasters As IOrderMasters = Nothing
            Dim oOrderDetail As IOrderDetail = Nothing

            If _oLckHolderDetail.OrderNumber.Length > 0 Then
                oOrderMasters = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)

                With oOrderMasters
                    .Filter.Add("OrderNumber", _oLckHolderDetail.OrderNumber)
                    .Fill()

                    If .Count > 0 Then
                        'Delete the Record if the order is canceled or the Order Detail Line is fully credited
                        If _oLckHolderDetail.OrderLineNumber > 0 Then
                            oOrderDetail = CType(.Item(0).Details.FindObject("OrderLineNumber", _oLckHolderDetail.OrderLineNumber), IOrderDetail)
                            If Not oOrderDetail Is Nothing Then
                                If oOrderMasters.Item(0).OrderStatusCodeString <> "C" Then
                                    If oOrderDetail.LineStatusCodeString <> "C" Then
                                        Return True
                                    End If
                                End If
                            End If
                        Else
                            Return True
                        End If
                    End If
                End With
            ElseIf _oLckHolderDetail.ReceiptDists.Count > 0 Then
                Return True
            End If

            _boolValidTxns = False
            Return False
        End Function

        ''' <summary>
        ''' Applies only when neither donation setting is filled in. Each distribution whose order
        ''' number does not start with "0" must carry a nonzero line number; "0"-prefixed numbers
        ''' are the unapplied orders this class generates. The loop visits every distribution
        ''' instead of stopping at the first failure, but the result is the same.
        ''' </summary>
        Private Function IsDistOrderLineNumberValid() As Boolean
            Dim boolValid As Boolean = True
            Dim oHoldingDist As ILockBoxReceiptDist

            If _oLckHolderDetail.ReceiptDists.Count > 0 Then
                For Each oHoldingDist In _oLckHolderDetail.ReceiptDists
                    If String.IsNullOrEmpty(Me.DonationParentProduct) AndAlso String.IsNullOrEmpty(Me.DonationProductCode) Then
                        If Not oHoldingDist.OrderNumber.StartsWith("0") AndAlso oHoldingDist.OrderLineNumber = 0 Then
                            _boolValidTxns = False
                            boolValid = False
                        End If
                    End If
                Next
            End If

            Return boolValid
        End Function

        ''' <summary>
        ''' A blank invoice number passes. A filled one must match at least one order detail row.
        ''' </summary>
        Private Function IsInvoiceNumberValid() As Boolean
            Dim oOrderDetails As IOrderDetails
            If _oLckHolderDetail.InvoiceNumber.Length > 0 Then
                oOrderDetails = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
                With oOrderDetails
                    .Filter.Add("InvoiceNumber", _oLckHolderDetail.InvoiceNumber)
                    .Fill()

                    If .Count > 0 Then
                        Return True
                    End If
                End With

                _boolValidTxns = False
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' A detail with line number zero needs at least one distribution to say where the money
        ''' goes; otherwise it fails.
        ''' </summary>
        Private Function IsLineNumberWithoutDistValid() As Boolean

            If _oLckHolderDetail.OrderLineNumber = 0 AndAlso _
                _oLckHolderDetail.ReceiptDists.Count = 0 Then
                _boolValidTxns = False
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Matches a distribution to a holding detail's key. FileId and BankSeq are compared
        ''' numerically, the organization fields with two-argument StringsEqual, and Batch with its
        ''' three-argument form.
        ''' </summary>
        Private Overloads Function AreKeysEqual(ByVal oDetail As ILockBoxReceiptDist, _
                                                ByVal OrgId As String, _
                                                ByVal OrgUnitId As String, _
                                                ByVal FileId As Long, _
                                                ByVal Batch As String, _
                                                ByVal BankSeq As Long) As Boolean
            If oDetail.FileId = FileId AndAlso _
                oDetail.BankSeq = BankSeq AndAlso _
                StringsEqual(oDetail.OrganizationId, OrgId) AndAlso _
                StringsEqual(oDetail.OrganizationUnitId, OrgUnitId) AndAlso _
                StringsEqual(oDetail.Batch, Batch, True) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Same key comparison as the distribution overload, for holding details.
        ''' CurrentHolderDetail uses it to find the detail the caller named.
        ''' </summary>
        Private Overloads Function AreKeysEqual(ByVal oDetail As ILockBoxHoldingDetail, _
                                                ByVal OrgId As String, _
                                                ByVal OrgUnitId As String, _
                                                ByVal FileId As Long, _
                                                ByVal Batch As String, _
                                                ByVal BankSeq As Long) As Boolean
            If oDetail.FileId = FileId AndAlso _
                oDetail.BankSeq = BankSeq AndAlso _
                StringsEqual(oDetail.OrganizationId, OrgId) AndAlso _
                StringsEqual(oDetail.OrganizationUnitId, OrgUnitId) AndAlso _
                StringsEqual(oDetail.Batch, Batch, True) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Compares a distribution with the current detail's key, so _oLckHolderDetail must be set
        ''' first.
        ''' </summary>
        Private Overloads Function AreKeysEqual(ByVal oDetail As ILockBoxReceiptDist) As Boolean
            Return AreKeysEqual(oDetail, _oLckHolderDetail.OrganizationId, _oLckHolderDetail.OrganizationUnitId, _oLckHolderDetail.FileId, _oLckHolderDetail.Batch, _oLckHolderDetail.BankSeq)
        End Function

        ''' <summary>
        ''' The matching distributions must add up exactly to the detail's BaseAmount. For example,
        ''' BaseAmount 150 with matching distributions of 100 and 50 passes; with 100 and 40 the sum
        ''' is 140 and the check fails. The sum is computed the same way as decCurrentDistAmount.
        ''' </summary>
        Private Function IsBaseAmountValid() As Boolean
            Dim decDistAmt As Decimal
            Dim oReceiptDist As ILockBoxReceiptDist

            For Each oReceiptDist In _oLckHolderDetail.ReceiptDists
                If AreKeysEqual(oReceiptDist) Then
                    decDistAmt += oReceiptDist.ReceiptAmount
                End If
            Next

            If _oLckHolderDetail.BaseAmount <> decDistAmt Then

                _boolValidTxns = False
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Despite the name, this searches the order balance view by invoice number and billing
        ''' customer. It runs only when an invoice number and master customer ID are present and the
        ''' sub customer ID is not negative; otherwise it passes.
        ''' </summary>
        Private Function IsOrderNumberValidForCustomer() As Boolean
            Dim oOrder As IOrderBalanceViewList
            If _oLckHolderDetail.InvoiceNumber.Length > 0 AndAlso _
                _oLckHolderDetail.MasterCustomerId.Length > 0 AndAlso _
                _oLckHolderDetail.SubCustomerId >= 0 Then

                oOrder = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
                With oOrder
                    .Filter.Add("InvoiceNumber", _oLckHolderDetail.InvoiceNumber)
                    .Filter.Add("BillMasterCustomerId", _oLckHolderDetail.MasterCustomerId)
                    .Filter.Add("BillSubCustomerId", _oLckHolderDetail.SubCustomerId)
                    .Fill()

                    If .Count > 0 Then
                        Return True
                    End If
                End With

                _boolValidTxns = False
                Return False
            End If
            Return True

        End Function

        ''' <summary>
        ''' Despite the name, this checks that the order number and line exist in order details,
        ''' with no customer filter. It runs only when both an order number and a line number above
        ''' zero are given.
        ''' </summary>
        Private Function IsInvoiceNumberValidForCustomer() As Boolean
            Dim oOrderDetails As IOrderDetails
            If _oLckHolderDetail.OrderNumber.Length > 0 AndAlso _
                _oLckHolderDetail.OrderLineNumber > 0 Then

                oOrderDetails = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
                With oOrderDetails
                    .Filter.Add("OrderNumber", _oLckHolderDetail.OrderNumber)
                    .Filter.Add("OrderLineNumber", _oLckHolderDetail.OrderLineNumber)
                    .Fill()

                    If .Count > 0 Then
                        Return True
                    End If
                End With

                _boolValidTxns = False
                Return False
            End If

            Return True

        End Function


        ''' <summary>
        ''' Only credit card receipt types are checked, and the detail validates its own stored card
        ''' number. A detail with no receipt type info counts as a non-card receipt and passes.
        ''' </summary>
        Private Function IsCreditCardNumberValid() As Boolean
            Dim boolValid As Boolean = True
            If Not _oLckHolderDetail.ReceiptTypeInfo Is Nothing AndAlso _
                _oLckHolderDetail.ReceiptTypeInfo.CreditCardReceiptFlag Then
                boolValid = _oLckHolderDetail.ValidatePresettledCCNo()
            End If
            If Not boolValid Then
                _boolValidTxns = False
            End If

            Return boolValid
        End Function

        ''' <summary>
        ''' Expiration dates are checked through the credit card helper, and only for credit card
        ''' receipt types.
        ''' </summary>
        Private Function IsCCExpirationDateValid() As Boolean
            Dim boolValid As Boolean = True
            If Not _oLckHolderDetail.ReceiptTypeInfo Is Nothing AndAlso _
                 _oLckHolderDetail.ReceiptTypeInfo.CreditCardReceiptFlag Then
                boolValid = CreditCardInterface.IsExpirationDateValid(_oLckHolderDetail.CCExpirationDate)
            End If

            If boolValid Then

                Return True
            End If

            _boolValidTxns = False
            Return False
        End Function

        ''' <summary>
        ''' Clears the current detail before searching, so a failed lookup leaves Nothing instead of
        ''' the previous detail; callers test for Nothing. If more than one detail matches, the
        ''' first in Details wins.
        ''' </summary>
        Private Sub CurrentHolderDetail(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal FileId As Long, ByVal Batch As String, ByVal BankSeq As Long)
            Dim oDetail As ILockBoxHoldingDetail
            _oLckHolderDetail = Nothing
            For Each oDetail In Details
                If AreKeysEqual(oDetail, OrgId, OrgUnitId, FileId, Batch, BankSeq) Then
                    _oLckHolderDetail = oDetail
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' Doubles single quotes so a value can sit inside a quoted SQL literal; for example
        ''' O'Brien becomes O''Brien. Nothing is returned unchanged.
        ''' </summary>
        Private Shared Function EscapeSqlLiteral(ByVal Value As String) As String
            If Value Is Nothing Then Return Nothing
            Return Value.Replace("'", "''")
        End Function

        ''' <summary>
        ''' Builds the SQL update that marks this master row posted. It stamps the upper-cased
        ''' current user and the server's GETDATE(), and bumps CONCURRENCY_ID so that later saves
        ''' carrying the old concurrency value no longer match. Rows are selected by organization,
        ''' org unit, batch and file; FileId is numeric and left unquoted.
        ''' </summary>
        Private Function GetCommandForPostingMaster() As UpdateRequest
            Dim oUpdateRequest As New UpdateRequest
            With oUpdateRequest
                .TableName = "LCK_HOLDING_MASTER"
                .AddColumn("POSTED_FLAG", QuoteString("Y"))
                .AddColumn("MODOPER", QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToUpper))
                .AddColumn("MODDATE", "GETDATE()")
                .AddColumn("CONCURRENCY_ID", "CONCURRENCY_ID + 1")
                .AddCondition(String.Format("ORG_ID='{0}'", EscapeSqlLiteral(OrganizationId)))
                .AddCondition(String.Format("ORG_UNIT_ID='{0}'", EscapeSqlLiteral(OrganizationUnitId)))
                .AddCondition(String.Format("BATCH='{0}'", EscapeSqlLiteral(Batch)))
                .AddCondition(String.Format("FILE_ID={0}", FileId.ToString))
            End With
            Return oUpdateRequest

        End Function
#End Region

#Region "Public Methods - Overridable"
        ''' <summary>
        ''' Resetting the ignore flag here means a Yes given to the receipt-distribution issue lasts
        ''' only until the next full validation.
        ''' </summary>
        Public Overrides Sub Validate()

            _boolIgnoreReceiptdistExists = False
            MyBase.Validate()

        End Sub

        ''' <summary>
        ''' Orders the output: queued receipt commands first, then this object's own changes, then
        ''' the master posting update when flagged. Both the queued set and the flag are cleared
        ''' after use, so a second call does not repeat them.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet

            Dim oTmpRequestSet As RequestSet = New RequestSet

            If Not oReceiptsToCreateRequestSet Is Nothing AndAlso oReceiptsToCreateRequestSet.Count > 0 Then
                oTmpRequestSet.Add(oReceiptsToCreateRequestSet)
                oReceiptsToCreateRequestSet = Nothing
            End If

            oTmpRequestSet.Add(MyBase.GetCommands)

            If _boolPostLckMaster AndAlso Not oTmpRequestSet Is Nothing Then
                oTmpRequestSet.Add(GetCommandForPostingMaster)
                _boolPostLckMaster = False
            End If

            Return oTmpRequestSet
        End Function

        ''' <summary>
        ''' Checks one holding detail and records the outcome as status V (valid) or E (error).
        ''' Every check runs even after a failure, so the message lists all problems at once.
        ''' Returns False for a missing or already posted detail, or while the receipt-distribution
        ''' question is unanswered.
        ''' </summary>
        Public Overrides Function ValidateTransactions _
                   (ByVal OrgId As String, ByVal OrgUnitId As String, _
                    ByVal FileId As Long, ByVal Batch As String, _
                    ByVal BankSeq As Long) As Boolean
            Dim strErrMsg As New Text.StringBuilder
            Dim oIssue As IIssue
            _boolValidTxns = True

            ' Removes any issue left from an earlier call before new messages are collected.
            Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))

            Dim strMsg As String = ""

            CurrentHolderDetail(OrgId, OrgUnitId, FileId, Batch, BankSeq)
            ' Posted details are not revalidated, so their status stays P.
            If _oLckHolderDetail Is Nothing OrElse _oLckHolderDetail.StatusCodeString = "P" Then Return False

            If Not IsCustomerIdValid() Then
                strErrMsg.Append("Customer ID is not valid.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsOrderLineNumberValid() Then
                strErrMsg.Append("Order/Line number is not valid.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsInvoiceNumberValid() Then
                strErrMsg.Append("Invoice number is not valid.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsDistOrderLineNumberValid() Then
                strErrMsg.Append("Order/Line number in the Additional Receipt Distribution is not valid.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsLineNumberWithoutDistValid() Then
                strErrMsg.Append("Order Line number is required if there is no record in the Additional Receipt Distribution.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsBaseAmountValid() Then
                strErrMsg.Append("Distribution amount is not equal to receipt amount.")
                strErrMsg.Append(Environment.NewLine)

            End If

            If Not IsOrderNumberValidForCustomer() Then
                strErrMsg.Append("Order number does not exist for customer.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsInvoiceNumberValidForCustomer() Then
                strErrMsg.Append("Invoice number does not exist for customer.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsCCExpirationDateValid() Then
                strErrMsg.Append("Invalid Expiration Date.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If Not IsCreditCardNumberValid() Then
                strErrMsg.Append("Invalid Credit Card number.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If strErrMsg.Length > 0 Then
                Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg.ToString))
                Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
            End If

            ' Raises the receipt-distribution issue only when every check passed, the user has not
            ' already answered Yes, and the detail's order number is neither blank nor found among
            ' its distributions.
            IncorrectReceiptDistExistsIssue.Assert( _
                               Not (Not String.IsNullOrEmpty(strErrMsg.ToString) OrElse _
                                _boolIgnoreReceiptdistExists OrElse _
                                IsReceiptDistExists()), _
                               _oLckHolderDetail, _oLckHolderDetail.BankSeq)
            ' The issue key comes from the holding detail, because the issue was raised on that
            ' detail, not on this master.
            oIssue = _oLckHolderDetail.ValidationIssues.Item(IncorrectReceiptDistExistsIssue.GetKey(_oLckHolderDetail))

            ' An issue still awaiting an answer stops the run before the status changes. The issue
            ' is taken off the detail, and the caller gets False.
            If Not oIssue Is Nothing AndAlso Not oIssue.Responded Then
                _oLckHolderDetail.ValidationIssues.Remove(IncorrectReceiptDistExistsIssue.GetKey(_oLckHolderDetail))
                Return False
            End If

            ' A detail already in E keeps its existing error message instead of the generic one.
            If _boolValidTxns Then
                _oLckHolderDetail.StatusCode = _oLckHolderDetail.StatusCode.List.Item("V").ToCodeObject
                _oLckHolderDetail.ErrorMessage = ""
            Else
                If Not _oLckHolderDetail.StatusCodeString = "E" Then
                    _oLckHolderDetail.StatusCode = _oLckHolderDetail.StatusCode.List.Item("E").ToCodeObject
                    _oLckHolderDetail.ErrorMessage = "Validation error."
                End If
            End If

            ' Once the detail's first issue has been answered, No marks the detail as an error
            ' with the mismatch message. Yes sets the ignore flag so the next validation does not
            ' ask again.
            If _oLckHolderDetail.ValidationIssuesForMe.Count > 0 AndAlso _oLckHolderDetail.ValidationIssuesForMe.Contains(IncorrectReceiptDistExistsIssue.GetKey(_oLckHolderDetail)) Then
                If _oLckHolderDetail.ValidationIssuesForMe(0).Responses.SelectedResponse Is _oLckHolderDetail.ValidationIssuesForMe(0).Responses(StandardResponseEnum.No) Then
                    _oLckHolderDetail.StatusCode = _oLckHolderDetail.StatusCode.List.Item("E").ToCodeObject
                    strErrMsg.Append("Order Number doesn't match orders in receipt distribution.")
                    strErrMsg.Append(Environment.NewLine)

                    _oLckHolderDetail.ErrorMessage = strErrMsg.ToString
                    _boolValidTxns = False
                ElseIf _oLckHolderDetail.ValidationIssuesForMe(0).Responses.SelectedResponse Is _oLckHolderDetail.ValidationIssuesForMe(0).Responses(StandardResponseEnum.Yes) Then
                    _boolIgnoreReceiptdistExists = True
                End If
            End If

            Return _boolValidTxns
        End Function


        ''' <summary>
        ''' True when the detail has no order number, or when some distribution carries the same
        ''' order number. Only a detail whose order is missing from its distributions yields False.
        ''' </summary>
        Private Function IsReceiptDistExists() As Boolean
            Dim boolReceiptDistExists As Boolean = False
            If String.IsNullOrEmpty(_oLckHolderDetail.OrderNumber) OrElse Not _
                            (String.IsNullOrEmpty(_oLckHolderDetail.OrderNumber) OrElse CType(_oLckHolderDetail.ReceiptDists, IBusinessObjectCollection).FindObject( _
                             "OrderNumber", _oLckHolderDetail.OrderNumber) Is Nothing) Then boolReceiptDistExists = True
            Return boolReceiptDistExists
        End Function

        ''' <summary>
        ''' Posts one holding detail. The ElseIf chain reports only the first blocking condition: E
        ''' status, P status, or a distribution total that differs from the base amount. Otherwise
        ''' any donation lines are created, then the AR receipt; its commands are queued for
        ''' GetCommands, not saved here.
        ''' </summary>
        Public Overrides Function PostTransactions _
                            (ByVal OrgId As String, ByVal OrgUnitId As String, _
                             ByVal FileId As Long, ByVal Batch As String, _
                             ByVal BankSeq As Long) As Boolean
            Dim strErrMsg As New Text.StringBuilder
            Dim strIssueList As String = ""

            CurrentHolderDetail(OrgId, OrgUnitId, FileId, Batch, BankSeq)
            If _oLckHolderDetail Is Nothing Then Return False

            If _oLckHolderDetail.StatusCodeString = "E" Then
                ' The batch and bank sequence in the message identify which detail failed when
                ' several are posted in turn.
                strErrMsg.Append("Error in: " & Batch & " - " & CStr(BankSeq) & ". Please clear the error prior to posting the transaction.")
                strErrMsg.Append(Environment.NewLine)
            ElseIf _oLckHolderDetail.StatusCodeString = "P" Then
                strErrMsg.Append("Error in: " & Batch & " - " & CStr(BankSeq) & ". transaction is already posted.")
                strErrMsg.Append(Environment.NewLine)
            ElseIf Not IsBaseAmountValid() Then
                strErrMsg.Append("Error in: " & Batch & " - " & CStr(BankSeq) & ". Distribution amount is not equal to receipt amount.")
                strErrMsg.Append(Environment.NewLine)
            End If

            If strErrMsg.Length > 0 Then
                _oLckHolderDetail.ErrorMessage = strErrMsg.ToString
                Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg.ToString))
                Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
                Return False
            Else
                Dim boolDonationCreated As Boolean = False
                ' The donation procedure runs only when all four donation settings are filled in.
                ' Distributions are then refilled so the lines the procedure created are included
                ' when cash is applied.
                If Not String.IsNullOrEmpty(DonationParentProduct) AndAlso
                    Not String.IsNullOrEmpty(DonationProductCode) AndAlso
                    Not String.IsNullOrEmpty(DonationRateStructureString) AndAlso
                    Not String.IsNullOrEmpty(DonationRateCodeString) Then

                    Dim oQueryResult As IQueryResult = [Global].App.Execute(GetCreateDonationStoredProcedureRequest())
                    If Not oQueryResult.Success Then
                        ' Only the first message from the procedure result is reported.
                        Me.ValidationIssues.Add(New OrderInfo.ErrorOnRenewalIssue(Me, oQueryResult.ValidationMessages(0)))
                        Return False
                    End If
                    boolDonationCreated = True
                    _oLckHolderDetail.ReceiptDists.Fill(False, True, False)

                End If

                ' boolDonationCreated lets CreateReceiptTransaction allow donation lines to take
                ' more than their balance.
                If CreateReceiptTransaction(boolDonationCreated) Then
                    _oLckHolderDetail.StatusCode = _oLckHolderDetail.StatusCode.List.Item("P").ToCodeObject
                    _oLckHolderDetail.ErrorMessage = ""

                    If Not _oLckHolderDetail.ParentObject Is Nothing AndAlso TypeOf _oLckHolderDetail.ParentObject Is ILockBoxHoldingMasterInfoView Then
                        Dim oCompanyInfoView As ILockBoxHoldingMasterInfoView = CType(_oLckHolderDetail.ParentObject, ILockBoxHoldingMasterInfoView)
                        ''alert the posting of the lockbox master only if all details are posted
                        If oCompanyInfoView.Details.FindAll("StatusCode", "P").Length = oCompanyInfoView.Details.Count Then
                            _boolPostLckMaster = True
                        End If
                    End If

                Else
                    If Not _oLckHolderDetail.StatusCodeString = "E" Then
                        _oLckHolderDetail.StatusCode = _oLckHolderDetail.StatusCode.List.Item("E").ToCodeObject
                        _oLckHolderDetail.ErrorMessage = "Error in posting transactions."

                        ' The card or receipt errors come from the one receipt that
                        ' CreateNewReceipt placed in a fresh ReceiptsToCreate collection, so index
                        ' 0 is that receipt.
                        If Me.ReceiptsToCreate.Count > 0 AndAlso Me.ReceiptsToCreate(0).ValidationIssues.Count > 0 Then
                            Dim _oIssue As IIssue
                            For Each _oIssue In Me.ReceiptsToCreate(0).ValidationIssues

                                strErrMsg.Append("Error in: " & Batch & " - " & CStr(BankSeq) & ". " & _oIssue.Message)
                                strErrMsg.Append(Environment.NewLine)
                            Next

                            Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg.ToString))
                            Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
                        End If
                    End If
                    Return False
                End If

            End If

            Return True
        End Function

        ''' <summary>
        ''' Builds the call to the donation stored procedure. The filter text narrows the procedure
        ''' to the current detail's five keys; its string keys are escaped because they are embedded
        ''' as SQL literals, while FileId and BankSeq go in as numbers. The organization parameters
        ''' come from this master, not from the detail.
        ''' </summary>
        Private Function GetCreateDonationStoredProcedureRequest() As IQueryRequest
            Dim oStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("LCK100_CreateDonation_SP")
            Dim sFilterCriteria As String = String.Format("LCK_HOLDING_DETAIL.ORG_ID = '{0}' AND " + _
                                         "LCK_HOLDING_DETAIL.ORG_UNIT_ID = '{1}' AND " + _
                                         "LCK_HOLDING_DETAIL.BATCH = '{2}' AND " + _
                                         "LCK_HOLDING_DETAIL.FILE_ID = {3} AND " + _
                                         "LCK_HOLDING_DETAIL.BANK_SEQ = {4}",
                                             EscapeSqlLiteral(_oLckHolderDetail.OrganizationId),
                                             EscapeSqlLiteral(_oLckHolderDetail.OrganizationUnitId),
                                             EscapeSqlLiteral(_oLckHolderDetail.Batch),
                                             _oLckHolderDetail.FileId,
                                             _oLckHolderDetail.BankSeq)
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_trs_job_id", CType(0, Integer), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_called_from", CType("LCK100", String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_run_mode", CType("PROD", String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_org_id", CType(Me.OrganizationId, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_org_unit_id", CType(Me.OrganizationUnitId, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_add_donation_line", CType("Y", String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_donation_parent_product", CType(Me.DonationParentProduct, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_donation_product_code", CType(Me.DonationProductCode, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_donation_rate_structure", CType(Me.DonationRateStructureString, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_donation_rate_code", CType(Me.DonationRateCodeString, String), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_file_id", CType(Me.FileId, Long), ParameterDirection.Input))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_filter_criteria", CType(sFilterCriteria, String), ParameterDirection.Input))
            ' The two output parameters receive the procedure's error number and message.
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@op_ErrorNo", CType("", String), ParameterDirection.Output))
            oStoredProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@op_ErrorMessage", CType("", String), ParameterDirection.Output))
            Dim oQueryRequest As IQueryRequest = New QueryRequest(oStoredProcedureRequest, Nothing)
            Return oQueryRequest
        End Function

        Public Overrides Function PostTransactions(ByVal CheckedKeys As CALNENIX.API.Core.ObjectKey) As Boolean
            Dim strErrMsg As New Text.StringBuilder
            Dim strIssueList As String = ""

            Return True
        End Function

        ''' <summary>
        ''' Posts the whole batch only when no detail is in E or V; V records count as validated but
        ''' not yet posted. For example, 2 E and 1 V give "There are 2 error(s) and 1 record(s) that
        ''' are not posted. Batch cannot be posted." Details in other statuses, such as P, are not
        ''' counted.
        ''' </summary>
        Public Overloads Overrides Function PostBatch() As Boolean
            Dim strErrMsg As String = ""
            'Reinitialize the global error count and non-posted receipts count to 0.

            Dim intErrors As Integer = 0
            Dim intWarnings As Integer = 0
            Dim strCount As String = ""
            Dim oDetail As ILockBoxHoldingDetail

            For Each oDetail In Details
                If oDetail.StatusCodeString = "E" Then
                    intErrors = intErrors + 1
                End If
                If oDetail.StatusCodeString = "V" Then
                    intWarnings = intWarnings + 1
                End If
            Next

            If intErrors > 0 Then
                If intWarnings > 0 Then
                    strErrMsg = "There are " & intErrors & " error(s) and " & intWarnings & " record(s) that are not posted."
                Else
                    strErrMsg = "There are " & intErrors & " error(s)."
                End If
            Else
                If intWarnings > 0 Then
                    strErrMsg = "There are " & intWarnings & " record(s) that are not posted."
                End If
            End If

            If strErrMsg <> "" Then
                strErrMsg = strErrMsg & " Batch cannot be posted."
                Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg))

                Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
                Return False
            Else
                ' Pending receipts in the batch raise an issue. Any issue already on this object
                ' then stops posting before BatchInfo posts the batch.
                PendingReceiptsExistForBatch.Assert(Me.BatchInfo.TotalPendingReceipts > 0, Me)

                If Me.ValidationIssues.Count > 0 Then Return False

                If Not Me.BatchInfo.PostBatch Then Return False


                ' The flag is set only after the batch post succeeds; the batch's container is
                ' saved directly, while this object's own change is saved separately.
                Me.PostedFlag = True

                Me.BatchInfo.Container.Save()

                Return True

            End If
        End Function

        '************************************************************************
        'Name:    CreateUnappliedReceipt
        'Purpose: Create an unapplied receipt and its receipt distribution
        '           for the amount net of already existing receipt distributions.
        '************************************************************************
        Public Overrides Function CreateUnappliedReceipt(ByVal OrgId As String, ByVal OrgUnitId As String, _
                                                 ByVal FileId As Long, ByVal Batch As String, _
                                                 ByVal BankSeq As Long) As Boolean
            Dim strErrMsg As New Text.StringBuilder
            Dim boolRetOK As Boolean
            Dim strIssueList As String = ""

            ' Requires an existing detail that is not yet posted, and a base amount larger than
            ' the distributions already recorded.
            CurrentHolderDetail(OrgId, OrgUnitId, FileId, Batch, BankSeq)

            If _oLckHolderDetail Is Nothing Then Return False

            'Verify if Receipt is Valid
            '*********************************************************************
            ReceiptIsPostedCannotCreateUnappliedReceipt.Assert(_oLckHolderDetail.StatusCodeString = "P", Me)

            'Checks if error has occured in validating.
            '***********************************************************************
            If Me.ValidationIssues.Count > 0 Then
                Me.ValidationIssues.Remove(ReceiptIsPostedCannotCreateUnappliedReceipt.GetKey(Me))
                Return False
            End If

            'Verify if Posting can be affected
            'Insufficient Actual Amount in Receipt to Create Receipt Distribution.
            '*********************************************************************************
            ReceiptAmtIsNotAvailToCreateUnappliedReceipt.Assert(_oLckHolderDetail.BaseAmount <= Me.decCurrentDistAmount, Me)

            'Checks if error has occured in Posting.
            '***********************************************************************
            If Me.ValidationIssues.Count > 0 Then
                Me.ValidationIssues.Remove(ReceiptAmtIsNotAvailToCreateUnappliedReceipt.GetKey(Me))
                Return False
            End If

            boolRetOK = Me.CreateUnappliedReceiptTransaction()
            Return boolRetOK

        End Function

        ''' <summary>
        ''' Collection of AR receipts being built. It is created lazily, and CreateNewReceipt
        ''' replaces it, so it holds only the latest receipt.
        ''' </summary>
        Private _ReceiptsToCreate As IARReceipts

        Private ReadOnly Property ReceiptsToCreate() As IARReceipts
            Get
                If _ReceiptsToCreate Is Nothing Then _ReceiptsToCreate = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
                Return _ReceiptsToCreate
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Starts a fresh collection so each receipt is built and saved on its own, then fills the
        ''' receipt header from the current detail and batch. Validation issues raised while
        ''' creating the receipt are cleared before the fields are set.
        ''' </summary>
        Private Function CreateNewReceipt() As IARReceipt
            Dim oNewReceipt As IARReceipt = Nothing

            _ReceiptsToCreate = Nothing

            oNewReceipt = Me.ReceiptsToCreate.CreateNew()
            oNewReceipt.ValidationIssues.RemoveAll()

            With oNewReceipt
                .BillMasterCustomerId = _oLckHolderDetail.MasterCustomerId
                .BillSubCustomerId = _oLckHolderDetail.SubCustomerId
                .MasterCustomerId = _oLckHolderDetail.MasterCustomerId
                .SubCustomerId = _oLckHolderDetail.SubCustomerId
                .Batch = Batch
                ' ReceiptDate is assigned twice; the value taken from BatchInfo two lines below is
                ' the one kept.
                .ReceiptDate = BatchDate
                .ReceiptTypeCode = _oLckHolderDetail.ReceiptTypeCode
                .ReceiptDate = BatchInfo.BatchDate
                .Application = "LCK001"

                ' As in the validation checks, a missing ReceiptTypeInfo counts as no credit card.
                If Not _oLckHolderDetail.ReceiptTypeInfo Is Nothing AndAlso _oLckHolderDetail.ReceiptTypeInfo.CreditCardReceiptFlag Then
                    ' For card receipts the receipt gets a fixed authorization code, the detail's
                    ' expiration date, the card number returned by ExtractPartialCCNo, and the
                    ' detail's authorization reference. Other receipts carry the detail's receipt
                    ' reference as a check reference.
                    .CCAuthorization = "010101"
                    .CCExpirationDate = _oLckHolderDetail.CCExpirationDate
                    .CCReferenceDecrypted = _oLckHolderDetail.ExtractPartialCCNo()
                    .ReceiptReference = _oLckHolderDetail.AuthReference
                Else
                    .CheckReference = _oLckHolderDetail.ReceiptReference
                End If
            End With

            Me.ReceiptsToCreate.Add(oNewReceipt)

            Return oNewReceipt
        End Function

        '** Private function called to create a pre-processed receipt distribution
        '** for an unapplied order number
        Private Function CreateUnappliedReceiptTransaction() As Boolean
            ' Unlike CreateReceiptTransaction, this saves the receipt at once instead of queuing
            ' its commands. The unapplied amount is ActualAmount minus the matching distributions,
            ' stored as a negative AR transaction and a positive receipt and distribution. For
            ' example, ActualAmount 100 with 70 already distributed gives a transaction of -30, a
            ' receipt of 30 and a new distribution of 30.
            Dim intLength As Integer = 0
            Dim oNewReceipt As IARReceipt = CreateNewReceipt()
            Dim oNewARTransaction As IARTransaction = oNewReceipt.Transactions.CreateNew()
            With oNewARTransaction
                .BillMasterCustomerId = oNewReceipt.BillMasterCustomerId
                .BillSubCustomerId = oNewReceipt.BillSubCustomerId
                .ShipMasterCustomerId = oNewReceipt.MasterCustomerId
                .ShipSubCustomerId = oNewReceipt.SubCustomerId
                ' The new number drops its first character and is left-padded with one zero to the
                ' same length, so it always starts with "0". For example, 1000123 becomes 0000123.
                ' Other methods treat order numbers starting with "0" as unapplied.
                .OrderNumber = [Global].App.NextNumber("far_txn", "order_no").ToString

                intLength = .OrderNumber.Length
                .OrderNumber = .OrderNumber.Remove(0, 1).PadLeft(intLength, "0"c)
                .OrderLineNumber = 0

                _UnappliedOrderNumber = .OrderNumber
                .TransactionTypeCode = .TransactionTypeCode.List.Item("1").ToCodeObject
                .TransactionDate = _oLckHolderDetail.LckHolderMasterInfo.BatchDate
                .Subsystem = "UAR"
                .ProductId = 0
                .Batch = _oLckHolderDetail.LckHolderMasterInfo.Batch

                .Xrate = _oLckHolderDetail.Xrate
                .XrateDate = _oLckHolderDetail.XrateDate
                .ActualCurrencyCode = _oLckHolderDetail.CurrencyCodeString
                .ActualAmount = (_oLckHolderDetail.ActualAmount - Me.decCurrentDistAmount) * -1

                _decUnappliedAmount = .ActualAmount
            End With

            oNewReceipt.Transactions.Add(oNewARTransaction)
            oNewReceipt.ActualAmount = _decUnappliedAmount * -1

            ' Must follow the transaction block, which sets the order number and amount this step
            ' reads.
            Me.CreateReceiptDistForUnappliedOrder()

            If (Me.ReceiptsToCreate).Save Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Adds an unapplied AR transaction for one "0"-prefixed distribution. Amounts are negated.
        ''' The actual amount converts the base amount with the detail's exchange rate and rounds it
        ''' to the detail's currency; for example, 50 at rate 1.2 gives BaseAmount -50 and
        ''' ActualAmount -60. The payment amount is the negated ActualReceiptAmount. The method
        ''' always returns True.
        ''' </summary>
        Private Function CreateUnappliedReceiptTransaction(ByVal oArReceipt As IARReceipt, ByVal oReceiptDist As ILockBoxReceiptDist) As Boolean
            Dim intLength As Integer = 0
            Dim oNewARTransaction As IARTransaction = oArReceipt.Transactions.CreateNew()
            With oNewARTransaction
                .BillMasterCustomerId = oArReceipt.BillMasterCustomerId
                .BillSubCustomerId = oArReceipt.BillSubCustomerId
                .ShipMasterCustomerId = oArReceipt.MasterCustomerId
                .ShipSubCustomerId = oArReceipt.SubCustomerId
                .OrderNumber = oReceiptDist.OrderNumber
                .OrderLineNumber = oReceiptDist.OrderLineNumber
                .TransactionTypeCode = .TransactionTypeCode.List.Item("1").ToCodeObject
                .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper
                .TransactionDate = oArReceipt.BatchInfo.BatchDate
                .Subsystem = "UAR"
                .ProductId = 0
                .Batch = oArReceipt.Batch
                .Xrate = _oLckHolderDetail.Xrate
                .XrateDate = _oLckHolderDetail.XrateDate
                .ActualCurrencyCode = _oLckHolderDetail.CurrencyCodeString

                .PaymentXrate = _oLckHolderDetail.Xrate
                .PaymentCurrencyCode = _oLckHolderDetail.CurrencyCodeString
                .BaseAmount = oReceiptDist.ReceiptAmount * -1
                .ActualAmount = Currency.Round(((oReceiptDist.ReceiptAmount * -1) * _oLckHolderDetail.Xrate), _oLckHolderDetail.CurrencyCodeString)
                .PaymentAmount = oReceiptDist.ActualReceiptAmount * -1

            End With

            oArReceipt.Transactions.Add(oNewARTransaction)

            Return True
        End Function

        ''' <summary>
        ''' Records the unapplied part as a distribution on the current detail under the generated
        ''' order number, with line zero and a positive amount, so later totals include it.
        ''' </summary>
        Private Sub CreateReceiptDistForUnappliedOrder()
            Dim oNewReceiptDist As ILockBoxReceiptDist = Nothing

            oNewReceiptDist = _oLckHolderDetail.ReceiptDists.AddNew()

            With oNewReceiptDist
                .OrganizationId = _oLckHolderDetail.OrganizationId
                .OrganizationUnitId = _oLckHolderDetail.OrganizationUnitId
                .FileId = _oLckHolderDetail.FileId
                .Batch = _oLckHolderDetail.Batch
                .BankSeq = _oLckHolderDetail.BankSeq
                .OrderNumber = _UnappliedOrderNumber
                .OrderLineNumber = 0
                .ReceiptAmount = _decUnappliedAmount * -1
                .ReceiptNumber = _oLckHolderDetail.ReceiptNumber
            End With
        End Sub

        ''' <summary>
        ''' Applies the detail's cash to its orders on one new receipt. Distributions are walked
        ''' from last to first, and an order is loaded again only when its number differs from the
        ''' previous distribution's; ShowOrder failing stops the loop. "0"-prefixed distributions
        ''' are turned into unapplied transactions afterwards. With no distributions, the whole
        ''' amount goes to the detail's own open order.
        ''' </summary>
        Private Function CreateReceiptTransaction(ByVal boolDonationLineExist As Boolean) As Boolean
            Dim oNewReceipt As IARReceipt = CreateNewReceipt()
            Dim decAmt As Decimal
            Dim intCounter As Integer
            Dim oReceiptDist As ILockBoxReceiptDist
            Dim boolOk As Boolean = True
            Dim strOrderNumber As String = ""

            oNewReceipt.ActualAmount = _oLckHolderDetail.ActualAmount

            If Not _oLckHolderDetail.ReceiptDists Is Nothing AndAlso _oLckHolderDetail.ReceiptDists.Count > 0 Then
                For intCounter = _oLckHolderDetail.ReceiptDists.Count - 1 To 0 Step -1
                    oReceiptDist = _oLckHolderDetail.ReceiptDists.Item(intCounter)

                    If Not oReceiptDist.OrderNumber.StartsWith("0") Then
                        If strOrderNumber <> oReceiptDist.OrderNumber Then

                            boolOk = oNewReceipt.ShowOrder(oReceiptDist.OrderNumber)
                            If Not boolOk Then Exit For
                            strOrderNumber = oReceiptDist.OrderNumber
                        End If
                        ' ActualAmount is set again before each ApplyCash call, so every
                        ' application starts from the detail's full actual amount.
                        oNewReceipt.ActualAmount = _oLckHolderDetail.ActualAmount

                        ' The last argument is False only when the parameter setting forbids
                        ' paying above the balance and the line is not a donation line created in
                        ' this posting. For example, with that setting off, a donation line, and
                        ' donations created, it is True.
                        decAmt = oNewReceipt.ApplyCash(oReceiptDist.ReceiptAmount, oReceiptDist.OrderNumber, _
                                                                     oReceiptDist.OrderLineNumber, (If(Not Me.ParameterInfo.PayAboveBalanceFlag AndAlso Not (boolDonationLineExist AndAlso IsLineDonation(oReceiptDist.OrderNumber, oReceiptDist.OrderLineNumber)), False, True)))

                    End If

                Next

                ' Runs only after the applied lines; once boolOk is False, no more unapplied
                ' transactions are added.
                For Each oReceiptDist In _oLckHolderDetail.ReceiptDists
                    If boolOk AndAlso oReceiptDist.OrderNumber.StartsWith("0") Then
                        boolOk = CreateUnappliedReceiptTransaction(oNewReceipt, oReceiptDist)
                    End If
                Next

            ElseIf oNewReceipt.ShowOpenOrder(_oLckHolderDetail.OrderNumber) Then
                oNewReceipt.ActualAmount = _oLckHolderDetail.ActualAmount
                decAmt = oNewReceipt.ApplyCash(oNewReceipt.ActualAmount, _oLckHolderDetail.OrderNumber, _oLckHolderDetail.OrderLineNumber, True)
            Else
                boolOk = False
            End If
            If boolOk Then
                Me.ReceiptsToCreate.Validate()

                ' If the only issue is the unapplied-receipt question, its default response is
                ' selected so it does not block the commands generated next.
                If Me.ReceiptsToCreate.ValidationIssues.Count = 1 _
                       AndAlso TypeOf Me.ReceiptsToCreate.ValidationIssues(0) Is AccountingInfo.CreateUnappliedReceiptTransactionIssue Then

                    Me.ReceiptsToCreate.ValidationIssues(0).Responses.SelectedResponse = Me.ReceiptsToCreate.ValidationIssues(0).Responses.DefaultResponse

                End If
            End If

            If boolOk Then
                ' An empty command set counts as failure. Otherwise the commands are queued for
                ' GetCommands, and the receipt number is copied to the detail and its
                ' distributions before the card answer is updated.
                Dim oRequestSet As IRequestSet = Me.ReceiptsToCreate.GetCommands()
                If Not oRequestSet Is Nothing AndAlso oRequestSet.Count > 0 Then
                    If oReceiptsToCreateRequestSet Is Nothing Then oReceiptsToCreateRequestSet = New RequestSet 'Avoid an exception while adding to an un-initialized object
                    oReceiptsToCreateRequestSet.Add(oRequestSet)
                    _oLckHolderDetail.ReceiptNumber = oNewReceipt.ReceiptNumber
                    UpdateReceiptDistForOrder()
                    UpdateCreditCardRequestAnswer()
                Else
                    boolOk = False
                End If
            End If

            Return boolOk

        End Function

        ''' <summary>
        ''' A line counts as a donation when its subsystem is FND, or when it is MBR and its product
        ''' class is CONTRIBUTIONS. A read-only collection is used because nothing is changed.
        ''' </summary>
        Private Function IsLineDonation(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean

            Dim oOrderDetails As IOrderDetails
            oOrderDetails = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
            With oOrderDetails
                .Filter.Add("OrderNumber", OrderNumber)
                .Filter.Add("OrderLineNumber", OrderLineNumber)
                .Fill()

                If .Count > 0 AndAlso
                    (StringsEqual(oOrderDetails(0).Subsystem, "FND") _
                    OrElse (StringsEqual(oOrderDetails(0).Subsystem, "MBR") _
                    AndAlso StringsEqual(oOrderDetails(0).Product.ProductClassCodeString(), "CONTRIBUTIONS"))) Then

                    Return True

                End If
            End With
            Return False
        End Function
        ''' <summary>
        ''' Stamps the new receipt number on distributions with the detail's key that are either
        ''' unapplied ("0"-prefixed) or for the detail's order. When the detail's line is zero,
        ''' every line of that order is stamped; otherwise only the matching line. These key fields
        ''' are compared with =, not through AreKeysEqual.
        ''' </summary>
        Private Sub UpdateReceiptDistForOrder()
            Dim oReceiptDist As ILockBoxReceiptDist

            For Each oReceiptDist In _oLckHolderDetail.ReceiptDists
                If oReceiptDist.OrganizationId = _oLckHolderDetail.OrganizationId _
                    AndAlso oReceiptDist.OrganizationUnitId = _oLckHolderDetail.OrganizationUnitId _
                    AndAlso oReceiptDist.FileId = _oLckHolderDetail.FileId _
                    AndAlso oReceiptDist.Batch = _oLckHolderDetail.Batch _
                    AndAlso oReceiptDist.BankSeq = _oLckHolderDetail.BankSeq Then

                    If oReceiptDist.OrderNumber.StartsWith("0") _
                        OrElse (oReceiptDist.OrderNumber = _oLckHolderDetail.OrderNumber AndAlso (_oLckHolderDetail.OrderLineNumber = 0 _
                                OrElse oReceiptDist.OrderLineNumber = _oLckHolderDetail.OrderLineNumber)) Then

                        oReceiptDist.ReceiptNumber = _oLckHolderDetail.ReceiptNumber
                    End If
                End If
            Next

        End Sub

        'A reference to Receipt Number and Receipt Date has already been created for the credit card request with the same date & receipt number
        Private Sub UpdateCreditCardRequestAnswer()
            Dim oIssue As IIssue

            Dim strErrMsg As New Text.StringBuilder
            Dim oCCReqAnsCol As IBusinessObjectCollection = Me.GetCollection(NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
            With oCCReqAnsCol
                .Filter.Add("OrgId", _oLckHolderDetail.OrganizationId)
                .Filter.Add("OrgUnitId", _oLckHolderDetail.OrganizationUnitId)
                .Filter.Add("ReceiptNumber", _oLckHolderDetail.ReceiptNumber)

                .Fill()
                If .Count = 1 Then
                    CType(oCCReqAnsCol(0), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer).AuthReference = _oLckHolderDetail.AuthReference
                    CType(oCCReqAnsCol(0), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer).ApprovedFlag = False
                    CType(oCCReqAnsCol(0), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer).AnswerTimestamp = Me.BatchDate

                    If oCCReqAnsCol.Save() Then
                        CType(oCCReqAnsCol(0), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer).ApprovedFlag = True
                        If Not oCCReqAnsCol.Save() Then
                            ' Save failures are reported with the same issue type used elsewhere
                            ' in this class, one line per issue message.
                            If oCCReqAnsCol.ValidationIssues.Count > 0 Then
                                For Each oIssue In oCCReqAnsCol.ValidationIssues
                                    strErrMsg.Append("Error in: " & oIssue.Message)
                                    strErrMsg.Append(Environment.NewLine)
                                Next
                                If strErrMsg.Length > 0 Then

                                    Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg.ToString))
                                    Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
                                End If
                            End If
                        End If
                    Else
                        ' Failures of the first save are reported the same way, and the second
                        ' save is not attempted.
                        If oCCReqAnsCol.ValidationIssues.Count > 0 Then
                            For Each oIssue In oCCReqAnsCol.ValidationIssues
                                strErrMsg.Append("Error in: " & oIssue.Message)
                                strErrMsg.Append(Environment.NewLine)
                            Next
                            If strErrMsg.Length > 0 Then
                                Me.ValidationIssues.Add(New ValidateLckSetupIssue(Me, strErrMsg.ToString))
                                Me.ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
                            End If
                        End If

                    End If
                End If

            End With
        End Sub

    End Class

End Namespace

Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CRMInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.FacilitiesInfo
Imports CALNENIX.API.FulfillmentInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Cache
Imports CALNENIX.Enumerations.FulfillmentInfo
Imports CALNENIX.Enumerations.MembershipInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports System.Linq
Imports CALNENIX.Exceptions
Imports CALNENIX.Enumerations

Namespace OrderInfo
    Partial Public Class Cancellation
        Implements CALNENIX.API.Core.ICancellation, System.ComponentModel.INotifyPropertyChanged

#Region "Private Variables"


#End Region

#Region "Methods"

        ''' <summary>
        ''' Calculates Cancellation Amounts
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetCancellationSummaryInformation()

            'THIS FUNCTION GETS THE CANCELLATION VALUES BASED UPON THE LINE THAT IS BEING CANCELLED

            'GET THE ORDER DETAILS INFORMATION
            Dim iIndex As Integer
            Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail

            Try

                'LOOP THROUGH ALL DETAIL ITEMS TO CALCULATE CANCELLATION VALUES
                For iIndex = _LineNos.Length - 1 To 0 Step -1

                    oOrderDetail = _OrderDetails.FindObject("OrderLineNumber", CInt(_LineNos(iIndex)))
                    ' Amounts are unlocked for this line and locked again at the end of each pass.
                    oOrderDetail.SetReadOnlyPropertyForAmounts(False)

                    If Me.BalanceAmountTable Is Nothing Then
                        BalanceAmountTable = New System.Collections.Hashtable()
                    End If

                    ' A balance is recorded only the first time a line number is seen and only
                    ' while the line is not already refunded (R) or cancelled (C). A repeated line
                    ' number keeps its first balance, and already closed lines never get an entry.
                    If Not Utilities.StringInArr(oOrderDetail.LineStatusCodeString, "R", "C") AndAlso Not BalanceAmountTable.Contains(oOrderDetail.OrderLineNumber) Then
                        Me.BalanceAmountTable.Add(oOrderDetail.OrderLineNumber, oOrderDetail.LineBalanceAmount)
                    End If
                    If Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.Cancel Then
                        Me.Details.Add(CreateCancellationForLine(oOrderDetail))

                    Else

                        'CHECK IF THE REFUND CAN BE AUTOMATICALLY PROCESSED AND THUS CALCULATED AT THE TIME CANCELLATION DETAILS LINES ARE LOADED
                        '   THE CONDITIONS THAT MUST BE SATISFIED FOR REFUND TO BE PROCESSED AUTOMATICALLY 
                        'ARE THAT THE TOTAL AMOUNT MUST NOT BE NEGATIVE (CREDIT) OR THE UNIT PRICE MUST BE POSITIVE
                        If oOrderDetail.ActualTotalAmount >= 0 OrElse oOrderDetail.ActualUnitPrice > 0 Then

                            If oOrderDetail.InvoicePostedFlag Then
                                'IF ORDER LINE HAS BEEN POSTED FIRST REVERSE AR/GL TXNS
                                If Not Utilities.StringInArr(oOrderDetail.LineStatusCodeString, "C", "R") Then
                                    ' Posted AR/GL entries are reversed only for lines not yet
                                    ' cancelled or refunded, so an already closed line is not
                                    ' reversed a second time.
                                    Me.ReverseFarTxns(oOrderDetail.OrderLineNumber)
                                End If
                            End If

                            ' A line already at status C gets no second cancellation detail in
                            ' refund modes. In Cancel mode every listed line gets one.
                            If Not Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "C") Then
                                Me.Details.Add(CreateCancellationForLine(oOrderDetail))
                            End If
                        End If
                    End If


                    'LINE STATUS CODE
                    If Me.RefundCancelMode <> CALNENIX.Enumerations.OrderInfo.RefundCancelMode.Cancel Then
                        ' This is set only around the status-date change and cleared straight
                        ' after, so later edits to the line behave normally. Cancel mode never
                        ' changes the status date here.
                        oOrderDetail.PreventRecursion = True
                        Me.SetLineStatusDate(oOrderDetail, CDate(App.ServerDateTime.Date))
                        oOrderDetail.PreventRecursion = False
                    End If

                    oOrderDetail.SetReadOnlyPropertyForAmounts(True)

                Next

                'Populate the comments for refunds and cancellations
                If Me.Details.Count = 1 Then
                    With Me.Details.Item(0)
                        ' Membership and subscription cancellations also show the effective date,
                        ' in invariant dd-MMM-yyyy form, so the month name does not depend on the
                        ' culture.
                        If Utilities.StringsEqual(.SubSystem, "MBR") OrElse Utilities.StringsEqual(.SubSystem, "SUB") Then
                            'this is for a cancellation due to delete membershipor subscription
                            _DefaultComments = "Cancellation as of " & .CancellationEffectiveDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) _
                                & ". Adjustment  for Cancelled Order No." & _OrderDetails.Item(0).OrderNumber _
                                & " Line No. " & .OrderLineNo
                        Else
                            _DefaultComments = "Adjustment to order Order No." & _OrderDetails.Item(0).OrderNumber _
                                & " Line No. " & .OrderLineNo
                        End If
                    End With
                ElseIf Me.Details.Count > 1 Then
                    _DefaultComments = "Adjustment to order Order No." & _OrderDetails.Item(0).OrderNumber
                End If

                ' With no cancellation details, _DefaultComments is left as it was, and _Comments
                ' takes whatever value it already held.
                _Comments = _DefaultComments

            Catch ex As Exception
                ' Any failure is rethrown as a Major CalnenixException that carries only the original
                ' message text.
                Throw New CalnenixException("Error in function GetCancellationSummaryInformation:" & ex.Message, CALNENIXExceptionSeverityLevel.Major)
            End Try


        End Sub


        ''' <summary>
        ''' Process Cancellations Txns
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ProcessCancellationTxns()

            Dim oCancellationLine As Core.ICancellationDetail
            Dim oOrderDetail As OrderDetail

            'LOOP THROUGH ALL CANCELLATION DETAILS ITEMS TO GENERATE TXNS
            For Each oCancellationLine In Me.Details

                oOrderDetail = _OrderDetails.FindObject("OrderLineNumber", oCancellationLine.OrderLineNo)
                oOrderDetail.PreventRecursion = True

                'ONLY GENERATE CANCELLATON TXNS FOR ORDER LINES THAT ARE NOT EITHER 100 PERCENT RETAIL SVC AND ARE NOT PACKAGES
                If Not oCancellationLine.IsPPLTransaction AndAlso Not Utilities.StringsEqual(oCancellationLine.SubSystem, "PCK") Then


                    ' Products that do not create transactions are zeroed out directly and marked
                    ' complete instead of getting cancellation transactions.
                    If oOrderDetail.Product.CreateTransactionFlag = False Then

                        'CREATE A SINGLE TRANSACTION FOR ALL NON-99% DISTRIBUTION LINES TO ZERO OUT THE REMAINING LINE BALANCE
                        'AT THE TIME OF CANCELLATION

                        'Set the RO flag to false
                        oOrderDetail.SetReadOnlyPropertyForAmounts(False)

                        ' The adjustment cancels the whole extended amount, and the base figure is
                        ' converted at the line rate. For example, an extended amount of 120.00 at
                        ' Xrate 1.2 gives ActualAdjustment -120.00 and BaseAdjustment -100.00,
                        ' rounded for the invoice currency.
                        oOrderDetail.ActualAdjustment = (oOrderDetail.ActualExtendedAmount * -1)
                        oOrderDetail.BaseAdjustment = CALNENIX.Common.Currency.Round(oOrderDetail.ActualAdjustment / oOrderDetail.Xrate, Me.InvoiceCurrency)
                        oOrderDetail.BaseTotalAmount = 0
                        oOrderDetail.ActualTotalAmount = 0
                        oOrderDetail.BaseShipAmount = 0
                        oOrderDetail.ActualShipAmount = 0
                        oOrderDetail.BaseTaxAmount = 0
                        oOrderDetail.ActualTaxAmount = 0
                        oOrderDetail.LineCompleteFlag = True


                        'Set the RO flag to true
                        oOrderDetail.SetReadOnlyPropertyForAmounts(True)

                    Else

                        '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'CREATE CANCELLATION TRANSACTIONS FOR ALL 99% DISTRIBUTION ORDER LINES THAT ARE NOT CANCELLED
                        Me.CreateCancellationTxns(CType(oOrderDetail, CALNENIX.API.OrderInfo.IOrderDetail), oCancellationLine)
                        ' The recognition status follows the line to C only when the cancellation
                        ' transactions left the line cancelled.
                        If Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "C") Then
                            oOrderDetail.RecognitionStatusCode.Code = "C"
                        End If


                        '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------


                    End If
                End If

                'SET PROPERTY CHANGED FLAG SO THAT THE AGREED LINE THAT WAS COMPLETE BECAUSE OF 0% DISTRIBUTION GETS CORRECTLY UPDATED IN AGR12
                'NO LOGER RUNNING AS PREVENT RECURSION FLAG PREVENTS AGR12 FROM ACTIVELY FIRING
                oOrderDetail.PreventRecursion = False

            Next

            ' Intercompany entries are built once, after every cancellation line has been
            ' processed, so they see the final amounts.
            Me.CreateInterCompanyTransactions(CType(_OrderDetails, CALNENIX.API.OrderInfo.IOrderDetails))
        End Sub

        ''' <summary>
        '''  This sub is used to Process the cancellation without creating any refund for the Stand alone or Subscription Membership. 
        '''  In case of Subscription Membeship it will create the refund but will not credit the  bundle Members
        ''' </summary>
        ''' <param name="oMaster"></param>
        ''' <remarks></remarks>
        Public Sub GenerateCancellationTransactions(ByVal oMaster As Object) Implements CALNENIX.API.Core.ICancellation.GenerateCancellationTransactions
            ' Me.Details must already be populated, because this path never calls
            ' GetCancellationSummaryInformation. It also overwrites any mode set earlier with
            ' CashRefund.
            _OrderMaster = CType(oMaster, CALNENIX.API.OrderInfo.IOrderMaster)
            _OrderDetails = _OrderMaster.Details
            Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CashRefund
            Me.ProcessCancellationTxns()
        End Sub

        ''' <summary>
        ''' Creates the refund txn and also saves the cancellation
        ''' </summary>
        ''' <param name="oDetails"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CreateRefundAndSaveCancellation(ByRef oDetails As CALNENIX.API.OrderInfo.IOrderDetails) As Boolean

            Dim oCancelledOrderLinesColl() As Core.IBusinessObject
            Dim oDetailItem As CALNENIX.API.OrderInfo.IOrderDetail
            Dim oErrorMessage As New System.Text.StringBuilder
            Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction
            Try
                If Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CreditRefund OrElse Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CashRefund Then

                    If Me.IsOrderCancellation Then
                        _OrderMaster.OrderStatusCode.Code = "C"
                        _OrderMaster.OrderStatusDate = CDate(App.ServerDateTime.Date)
                    End If

                    'RESET PROFORMA TRANSACTION FIELDS
                    Me.ResetProformaTxns()

                    'SET ORDER DETAIL STATUSES FOR A FULL CANCELLATION
                    Me.SetOrderDetailStatus()

                    'DELETE EXHIBITION BOOTHS
                    ProcessExhibitionTransactions(oDetails)

                    'DELETE FEE ROOM RESERVATION SCHEDULE
                    Me.DeleteFaciltyRoomScheduleForOrder(oDetails)

                    ' Test mode leaves after the statuses, booths, badges and room schedules have
                    ' been changed in memory, but before any refund or save. The function then
                    ' returns its default value, False.
                    If _IsTestMode Then
                        Exit Function
                    End If

                    'If orders are processed in batches then we don't need to do this per each order. For a batch, we will group the Credits, finally we will do
                    'a final credit to the payment selected. For each order, the flow will still be the same
                    If Not [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                        For Each oTxn In _OrderMaster.Transactions
                            If oTxn.SourceRow.RowState = DataRowState.Added Then
                                oTxn.SourceRow.Item("batch") = DBNull.Value
                            End If
                        Next
                    End If
                End If

                'CREATES THE ACTUAL REFUND TRANSACTION FOR THE CANCEL/REFUND
                If (RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CreditRefund _
                    OrElse RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CashRefund) _
                    AndAlso ConsolidatedActualRefund > 0 Then
                    If Not CreateRefundTxn() Then
                        Return False
                    End If
                End If

                'REMOVE VALIDATION CHECK IF NO DETAIL ITEMS
                'LOOP THROUGH ALL LINE ITEMS THAT HAVE BEEN CANCELLED AND SET THE CANCELLATION CODE
                oCancelledOrderLinesColl = _OrderDetails.FindAll("LineStatusCode", "C")
                ' FindAll can return Nothing. The order becomes C only when every detail line, not
                ' just the cancelled ones, has status C.
                If Not oCancelledOrderLinesColl Is Nothing AndAlso oCancelledOrderLinesColl.Length = _OrderDetails.Count Then
                    'WE HAVE BEEN SUCCESSFULL IN CANCELLING ALL THE ORDER LINES AND IF THE ORDER INVOLVED BUNDELED MEMBERS ALL THEIR
                    ' RENEWALS OR ADD-ONS HAVE ALSO BEEN CANCELLED, THEREFORE SET THE BUNDLE MEMBER TO NOT CREDIT INDICATOR 
                    ' AND NOW SHOW THE MEMBERS AS CANCELLED IN THE ORDER
                    If Not Utilities.StringsEqual(CType(_OrderMaster, CALNENIX.API.OrderInfo.IOrderMaster).OrderStatusCodeString, "C") Then
                        'IF THE CANCELLATION/IS INITIATED FROM A CHANGE PRODUCT THEN DO NOT SET THE ORDER STATUS CODE TO C AS REFUND IS NOT CREATED
                        _OrderMaster.OrderStatusCode.Code = "C"
                        _OrderMaster.OrderStatusDate = CDate(App.ServerDateTime.Date)
                    End If
                End If

                'OTU HAS BEEN CREATED AND ALSO THE ORDER LINE WAS CANCELLED THEN DO NOT RECALC AMOUNT AS IT HAS ALREADY BEEN HANDLED IN TRANSACTION
                If Not Utilities.StringsEqual(CType(_OrderMaster, CALNENIX.API.OrderInfo.IOrderMaster).OrderStatusCodeString, "C") _
                    Then
                    ' The line is looked up in the oDetails argument using _LineToBeCancelled, not
                    ' in _OrderDetails. It is skipped when no line has that number.
                    oDetailItem = oDetails.FindObject("OrderLineNumber", _LineToBeCancelled)

                    'RECALCULATE AMOUNTS AS THE REFUND TRANSACTION CAN 'CREATE A LINE STATUS CODE OF COMPLETE
                    'REFUND NEEDED TO BE PERFORMED  BEFORE RECALCULATION AS REFUND IS USED IN ORDER DETAIL AMOUNT CALCULATION
                    'TO COME UP WITH BALANCE AMOUNT

                    If Not oDetailItem Is Nothing Then

                        'TO CORRECTLY UPDATE THE LINE STATUS COMPLETE WITH DISCOUNT ON A DISTRIBUTED LINE DURING CANCEL PROCESS
                        'RECALCULATE ORDER AMOUNT ONLY IF IN A DISTRIBUTED SITUATION

                        If (Utilities.StringsEqual(oDetailItem.Subsystem, "INV") AndAlso Not String.IsNullOrEmpty(oDetailItem.ShipViaCodeString) _
                            AndAlso Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).ShippingCalculationCodeString, "BY_SCHEDULE") _
                            AndAlso Not oDetailItem.QualifiedForFreeShipping) _
                            OrElse (Utilities.StringInArr(oDetailItem.LineStatusCodeString, "C", "R") AndAlso oDetailItem.ProductDiscountId.Length > 0 AndAlso Not oDetailItem.ManualDiscountFlag AndAlso Me.IsDiscountOrderLevel(oDetailItem.ProductDiscountId)) Then
                            ' Amounts are recalculated in only two cases: an INV line shipped by
                            ' schedule without free shipping, or a cancelled or refunded line with
                            ' a non-manual, order-level discount.
                            _OrderMaster.ComputeAmountForDetails(True)
                        End If

                    End If

                End If

                'CREATE CANCELLATION TRANSACTIONS AND SAVES ALL THE CANCELLATIONS TXNS
                'TO KEEP SAVE OUTSIDE OF CACHE BLOCK UTILIZED EVENT HANDLER ON ITS COLLECTION SO THAT
                'SAVE COULD BE RUN WITHOUT CREATING A CYCLING EVENT POLLING BETWEEN DETAILS COLL AND MASTER
                If CType(_OrderMaster.Container, CALNENIX.API.OrderInfo.IOrderMasters).Save Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Throw New CalnenixException("Error in function CreateRefundAndSaveCancellation:" & ex.Message, CALNENIXExceptionSeverityLevel.Major)
            End Try
        End Function

        ''' <summary>
        ''' Checks if the discount is at order level
        ''' </summary>
        ''' <param name="DiscountId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsDiscountOrderLevel(ByVal DiscountId As String) As Boolean

            Dim oDiscount As CALNENIX.API.ProductInfo.IProductDiscount = Nothing
            Dim oDiscountsColl As CALNENIX.API.ProductInfo.IProductDiscounts = Nothing
            Dim strKey As String

            If Not String.IsNullOrEmpty(DiscountId) Then    'added null check to be called from Edit mode in ISP++
                If _DiscountsFetchedFromDB Is Nothing Then
                    _DiscountsFetchedFromDB = New System.Collections.Hashtable()
                End If
                ' The cache key joins the discount id with the order's organisation and unit, so
                ' the same id under another unit is fetched separately.
                strKey = String.Format("{0}|{1}|{2}", DiscountId, _OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)
                If _DiscountsFetchedFromDB.Contains(strKey) Then
                    oDiscount = _DiscountsFetchedFromDB.Item(strKey)
                Else
                    Dim NVC As New System.Collections.Specialized.ListDictionary
                    NVC.Add("OrganizationId", _OrderMaster.OrganizationId)
                    NVC.Add("OrganizationUnitId", _OrderMaster.OrganizationUnitId)
                    NVC.Add("ProductDiscountId", DiscountId)

                    ' The application cache is checked first, then the database. A database result
                    ' is accepted only when exactly one discount matches.
                    oDiscountsColl = CachedApplicationData.ApplicationDataCache.ProductDiscounts(_OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)
                    oDiscount = oDiscountsColl.FindObject(NVC)

                    If oDiscount Is Nothing Then
                        Dim oDiscounts As CALNENIX.API.ProductInfo.IProductDiscounts = CType(_OrderMaster.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "ProductDiscounts"), CALNENIX.API.ProductInfo.IProductDiscounts)
                        oDiscounts.Fill(DiscountId, _OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)
                        If Not oDiscounts Is Nothing AndAlso oDiscounts.Count = 1 Then
                            If Not oDiscounts Is Nothing Then
                                oDiscount = oDiscounts.Item(0)
                            End If
                        End If
                    End If

                    ' Only discounts that were found are cached, so a missing id is searched again
                    ' on every call.
                    If Not oDiscount Is Nothing Then
                        _DiscountsFetchedFromDB.Add(strKey, oDiscount)
                    End If
                End If
            End If

            ' An empty id, or a discount that cannot be found, counts as not order level.
            If oDiscount Is Nothing OrElse Not oDiscount.OrderLevelFlag Then
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Deletes the facility room schedule for the order
        ''' </summary>
        ''' <param name="oDetails">The Order details</param>
        ''' <remarks></remarks>
        Private Sub DeleteFaciltyRoomScheduleForOrder(ByVal oDetails As CALNENIX.API.OrderInfo.IOrderDetails)

            'LOOP THROUGH ALL ORDER DETAIL LINE ITEMS
            For Each oDetailItem As API.OrderInfo.IOrderDetail In oDetails

                'DELETE FEE ROOM RESERVATION SCHEDULE
                If Utilities.StringsEqual(oDetailItem.Subsystem, "FAC") AndAlso Not oDetailItem.RoomReservationInfo Is Nothing _
                        AndAlso Utilities.StringsEqual(oDetailItem.ProductTypeCodeString, "FEES") Then
                    oDetailItem.FacilityOrderDetailOptions.RemoveAll()
                End If

            Next

        End Sub

        ''' <summary>
        ''' Creates InterCompany Transactions for All the Transactions
        ''' </summary>
        ''' <param name="oDetails">The Order details</param>
        ''' <remarks></remarks>
        Private Sub CreateInterCompanyTransactions(ByVal oDetails As CALNENIX.API.OrderInfo.IOrderDetails)
            Dim oDetail As CALNENIX.API.Core.ICancellationDetail
            Dim oOrderDetail As OrderDetail
            Dim strCompany As String

            'TO CREATE INTERCOMPANY TXNS
            oDetail = Nothing
            oOrderDetail = Nothing

            'Get the intercompany accounts for fund
            Dim oIntercompanyAccounts As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts
            ' Intercompany accounts are loaded once for the whole organisation and shared by every
            ' line.
            oIntercompanyAccounts = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts"), CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts)
            oIntercompanyAccounts.Filter.Add("OrganizationId", _OrderMaster.OrganizationId)
            oIntercompanyAccounts.Fill()

            'LOOP THROUGH ALL DETAIL ITEMS TO GET CORRECT AMOUNTS FOR INTERCOMPANY TXNS
            For Each oDetail In Me.Details

                oOrderDetail = CType(oDetails.FindObject("OrderLineNumber", oDetail.OrderLineNo), OrderDetail)

                'FOR FUND ORDER LINE CHECK IF THERE IS ANY PRODUCT INTERCOMPANY TXN WITH THEIR ORIGINAL GL ACCOUNTS
                'AND IF YES THEN THE NEW COMPANY NO IS A FULFILLMENT BASIS ON THE ORIGINAL PRODUCT'S GL COMPANY
                If Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") AndAlso Utilities.StringInArr(oOrderDetail.ProductTypeCodeString, "ASSET", "INKIND", "STOCK") _
                    AndAlso Not oOrderDetail.Product Is Nothing AndAlso oOrderDetail.Product.CreateTransactionFlag Then

                    strCompany = Me.GetCompanyNumberForFund(oOrderDetail)

                Else

                    strCompany = oDetail.ARCompany

                End If


                ' A line with no company gets no intercompany transfer.
                If Not String.IsNullOrEmpty(strCompany) Then
                    Me.InterCompanyTransfers(oDetail.OrderLineNo, strCompany, oIntercompanyAccounts, False)
                End If
            Next

        End Sub

        ''' <summary>
        ''' Gets the company number for a fund order line from the product's GL accounts
        ''' </summary>
        ''' <param name="oDetail">The Order detail</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetCompanyNumberForFund(ByVal oDetail As OrderDetail) As String
            Dim strCompany As String = String.Empty

            ' Only the first product account row is read. Product types other than ASSET, STOCK
            ' and INKIND return an empty string, which the caller skips.
            If oDetail.Product.IsFNDProduct Then
                If oDetail.Product.ProductTypeCodeString = "ASSET" OrElse oDetail.Product.ProductTypeCodeString = "STOCK" Then
                    strCompany = GetCompanyForAccount(oDetail.Product.Accounts(0).FundRaisingAssetAccountString)
                ElseIf oDetail.Product.ProductTypeCodeString = "INKIND" Then
                    strCompany = GetCompanyForAccount(oDetail.Product.Accounts(0).InKindExpenseAccountString)
                End If
            End If

            Return strCompany
        End Function

        ''' <summary>
        ''' Adds an intercompany transaction detail
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AddInterCompanyTxn(ByRef oNewFarTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails, _
                                       ByVal oFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail, _
                                       ByVal plngFarTxnNo As Long, _
                                       ByVal psngAmount As String, _
                                       ByVal pstrFunctionCode As String, _
                                       ByVal pstrAccount As String, _
                                       ByVal pstrCompany As String)

            Dim oNewFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail = oNewFarTxnDetails.AddNew()

            With oNewFarTxnDetail
                ' The amount arrives as a string, and CDec parses it using the current culture.
                .BaseAmount = CDec(psngAmount)
                ' Intercompany and consolidated GL numbers and rates start at zero. The
                ' currencies, organisation and order references are copied from the source detail.
                .IntercompanyGLTransactionNumber = 0
                .IntercompanyGLXrate = 0
                .ConsolidatedGLTransactionNumber = 0
                .ConsolidatedGLXrate = 0
                .IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
                .ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency
                .ARTransactionNumber = plngFarTxnNo
                .OrganizationId = oFarTxnDetail.OrganizationId
                .Account = pstrAccount
                .CompanyNumber = pstrCompany
                .OrderNumber = oFarTxnDetail.OrderNumber
                .OrderLineNumber = oFarTxnDetail.OrderLineNumber
                .TransactionFunctionCode = pstrFunctionCode
            End With

        End Sub

        ''' <summary>
        ''' Resets the proforma exhibition information for an order line
        ''' </summary>
        ''' <param name="oDetail">The Order detail</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ResetProformaXBTInfo(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
            Dim iPos As Integer = -1
            Dim iCount As Integer

            ' Returns True only for booth lines that have a booth. Badges are removed for both
            ' BADGES and BOOTH lines either way.
            If Utilities.StringsEqual(oDetail.ProductTypeCodeString, "BOOTH") AndAlso Not oDetail.Productbooth Is Nothing Then

                ' The history row is written before the booth is cleared or removed, because it
                ' copies the booth's fields.
                Me.AddBoothHistoryRecord(oDetail, App.ServerDateTime.Date)

                Dim oProductBooth As IExhibitionProductBooth
                Dim iBooth As Integer

                'ITEM NO LONGER ON THE ORDER SO DELETE ITEM NUMBERS ASSOCIATION
                If oDetail.Product.ExhibitionProduct.EnforceInventoryFlag Then
                    Me.ClearOrderInformationFromProductBooth(oDetail.Productbooth)
                Else
                    For iBooth = 0 To oDetail.Product.Booths.Count - 1
                        oProductBooth = oDetail.Product.Booths(iBooth)
                        If oDetail.ProductId = oProductBooth.BoothProductId _
                            AndAlso oDetail.OrderNumber = oProductBooth.OrderNumber _
                            AndAlso oDetail.OrderLineNumber = oProductBooth.OrderLineNumber Then
                            iPos = iBooth
                            Exit For
                        End If
                    Next
                    If iPos > -1 Then
                        oDetail.Product.Booths.RemoveAt(iPos)
                    End If
                End If

                ResetProformaXBTInfo = True
            End If

            'DELETE EXHIBITION BADGES
            If Utilities.StringsEqual(oDetail.ProductTypeCodeString, "BADGES") OrElse Utilities.StringsEqual(oDetail.ProductTypeCodeString, "BOOTH") Then
                ' Badges are removed from the end backwards so the remaining indexes stay valid.
                For iCount = oDetail.Badges.Count - 1 To 0 Step -1
                    oDetail.Badges.RemoveAt(iCount)
                Next
            End If

        End Function

        ''' <summary>
        ''' Process the exhibition transactions
        ''' </summary>
        ''' <param name="oDetails">The Order details</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ProcessExhibitionTransactions(ByVal oDetails As CALNENIX.API.OrderInfo.IOrderDetails) As Boolean
            'LOOP THROUGH ALL CANCELLATION DETAILS LINE ITEMS TO PROCESS EXHIBITION TXNS


            Dim oCancelLine As CALNENIX.API.Core.ICancellationDetail
            Dim oDetailItem As CALNENIX.API.OrderInfo.IOrderDetail

            Dim iCount As Integer

            For Each oCancelLine In Me.Details

                'FIND THE DETAIL LINE BECAUSE THE CANCELLATION MAY CONTAIN OTHER TYPES
                oDetailItem = CType(oDetails.FindObject("OrderLineNumber", oCancelLine.OrderLineNo), CALNENIX.API.OrderInfo.IOrderDetail)

                'DELETE ALL EXHIBITION BADGES
                With oDetailItem

                    'DELETE EXHIBITION BADGES
                    If Utilities.StringsEqual(.ProductTypeCodeString, "BADGES") OrElse Utilities.StringsEqual(.ProductTypeCodeString, "BOOTH") Then
                        For iCount = .Badges.Count - 1 To 0 Step -1
                            .Badges.RemoveAt(iCount)
                        Next

                    End If

                    'DELETE EXHIBITION BOOTH 
                    If Utilities.StringsEqual(.ProductTypeCodeString, "BOOTH") Then

                        If Not .Productbooth Is Nothing Then
                            'PRESERVE THE OLD BOOTH INFORMATION IN TERMS OF ORDER HISTORY ROWS

                            'CRITICAL:THE CANCELLATION ENGINE HAS ALREADY BUILT
                            '            A CANCEL HISTORY RECORD WHICH WILL NOT CONTAIN BOOTH SPECIFICS INFO
                            ' BUT WHICH CONTAINS OTHER CONTRACT SPECIFIC INFO FOR THE CANCELLED LINE,
                            '    THEREFORE WE NOW HAVE TO INSERT ANOTHER HISTORY ROW CONTAINING BOOTH SPECIFCS


                            Me.AddBoothHistoryRecord(oDetailItem, CDate(App.ServerDateTime.Date))

                            'ITEM NO LONGER ON THE ORDER SO DELETE ITEM NUMBERS ASSOCIATION
                            If oDetailItem.Product.ExhibitionProduct.EnforceInventoryFlag Then
                                Me.ClearOrderInformationFromProductBooth(oDetailItem.Productbooth)
                            Else
                                ' Without enforced inventory, the booth is removed from the line's
                                ' booth collection rather than being unlinked.
                                oDetailItem.ProductBooths.Remove(oDetailItem.Productbooth)
                            End If

                        End If

                        ' The return value is True when any cancelled line is a BOOTH line,
                        ' whether or not it had a booth attached.
                        ProcessExhibitionTransactions = True

                    End If

                End With

            Next

        End Function

        ''' <summary>
        ''' Clears the order information from the product booth
        ''' </summary>
        ''' <param name="ProductBooth">The product booth</param>
        ''' <remarks></remarks>
        Private Sub ClearOrderInformationFromProductBooth(ByVal ProductBooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth)
            If Not ProductBooth Is Nothing Then
                ' The booth stays in inventory but is no longer tied to this order, line or
                ' customer, and its free badge count is cleared.
                ProductBooth.SetNull("OrderNumber")
                ProductBooth.SetNull("OrderLineNumber")
                ProductBooth.SetNull("MasterCustomerId")
                ProductBooth.SetNull("SubCustomerId")
                ProductBooth.SetNull("FreeBadges")
            End If
        End Sub

        ''' <summary>
        ''' Adds a booth history record for the cancelled order line
        ''' </summary>
        ''' <param name="oDetail">The Order detail</param>
        ''' <param name="TxnDate">The transaction date</param>
        ''' <remarks></remarks>
        Private Sub AddBoothHistoryRecord(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal TxnDate As Date)
            ' The caller must make sure Productbooth is not Nothing, because every booth field
            ' below is read from it.
            Dim oHistory As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory = oDetail.ExhibitionBoothHistories.AddNew()

            With oHistory
                .OrderNumber = oDetail.OrderNumber
                .OrderLineNumber = oDetail.OrderLineNumber
                .ChangeTypeCode = "Cancel"
                .ChangeDate = TxnDate
                .Location = oDetail.Productbooth.Location
                .BoothNumber = oDetail.Productbooth.BoothNumber
                .BoothProductId = oDetail.Productbooth.BoothProductId
                .BoothTypeCode = oDetail.Productbooth.BoothTypeCode
                .Length = oDetail.Productbooth.Length
                .Width = oDetail.Productbooth.Width
                .AdjustmentSquareUnits = oDetail.Productbooth.AdjustmentSquareUnits
                .SquareUnits = oDetail.Productbooth.SquareUnits
            End With
        End Sub

#End Region

    End Class
End Namespace

' Extends the generated order master with hand-written behaviour: defaults for a newly built
' order, lazily created child collections, cached lookups, and amount and currency rules computed
' from the order's detail lines. BuildRow reads the global financial batch for the context's
' organization and unit to choose the order's batch, point-of-sale location and order date.
' Balance, currency locking and display members all walk the same Details collection, so their
' results follow the current state of those lines. Changing AmountDisplayMode pushes the new mode
' into every line and then raises list and total-property notifications. Hashtable caches keyed by
' customer or product pair are created on first use and only added to here.
Option Explicit On
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
''' <summary>
''' Represents the business logic for a single order master.
''' </summary>
''' <remarks>
''' Represents the business logic for a single order master.
''' </remarks>
Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster



#Region "Business logic overrides..."
    ''' <summary>
    ''' Fills defaults for a new order row after the base class has built it; the order number,
    ''' batch, point-of-sale fields, dates, status, rate and currency are all set here.
    ''' </summary>
    Protected Overrides Sub BuildRow()

        MyBase.BuildRow()
        Dim SetBatchInfo As Boolean
        Dim OrderNum As String
        'PRB0045524 Order Preview Mode Changes
        If Container IsNot Nothing AndAlso CType(Container, OrderMasters).CreateOrderInPreviewMode Then
            ' Ticks is a Long and becomes a string by implicit conversion; the substring below
            ' needs at least 14 characters.
            OrderNum = DateTime.Now.Ticks
            ' Takes ten digits ending four digits before the end. For the tick string
            ' "638000000012345678", Length - 14 is 4, and the result is "0000001234"; the last
            ' four digits "5678" are dropped.
            OrderNum = OrderNum.Substring(OrderNum.Length - 14, 10)
            OrderNumber = OrderNum
        Else
            ' Outside preview mode the number comes from the application's sequence for the
            ' ORDER_MASTER.ORDER_NO column.
            OrderNum = App.NextNumber("ORDER_MASTER", "ORDER_NO")
            OrderNumber = OrderNum
        End If
        '#38293 - CRM is not entering open batch ID in order master if the payment type is cash
        SetBatchInfo = ([Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId)) AndAlso _
            Not ((StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ECOMMERCE")) AndAlso ([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date <> App.ServerDateTime.Date))
        ' SetBatchInfo is True when a batch exists for this organization and unit, unless it is an
        ' ECOMMERCE batch whose date is not today's server date. For example, an ECOMMERCE batch
        ' dated yesterday gives False, so no batch or point-of-sale data is copied and the order
        ' date falls back to the server date.
        If SetBatchInfo Then
            ' When the batch id is the literal "*999*", neither the point-of-sale fields nor Batch
            ' are written. SetBatchInfo still stays True, so OrderDate below still takes the batch
            ' date.
            If ([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId <> "*999*") Then
                ' A point-of-sale batch copies its location and warehouse onto the order.
                ' Otherwise those columns are set to null so that no location remains on a
                ' non-point-of-sale order.
                If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosFlag Then
                    PosFlag = True
                    PosCountryCode = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosCountryCode
                    PosPostalCode = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosPostalCode
                    PosState = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosState
                    PosCounty = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosCounty
                    PosCity = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosCity
                    POSWarehouseId = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosWarehouseID
                Else
                    PosFlag = False
                    SetNull("PosCountryCode")
                    SetNull("PosPostalCode")
                    SetNull("PosState")
                    SetNull("PosCounty")
                    SetNull("PosCity")
                    SetNull("PosWareHouseId")
                End If
                If SetBatchInfo Then
                    Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                End If
            End If
        End If
        ' Organization and unit always come from the current business context, whatever the batch
        ' outcome.
        OrganizationId = BusinessContext.OrgId
        OrganizationUnitId = BusinessContext.OrgUnitId

        ' The order date follows the batch date when batch info applies, and the server's date
        ' otherwise.
        If Not SetBatchInfo Then
            OrderDate = App.ServerDateTime.Date
        Else
            OrderDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
        End If

        ' A new order starts with status "A", an exchange rate of 1 dated today, and the
        ' organization's currency. That currency is the same value BaseCurrency returns, so the
        ' order begins in base currency.
        OrderStatusCode.Code = "A"
        OrderStatusDate = App.ServerDateTime.Date
        Xrate = 1
        XrateDate = App.ServerDateTime.Date
        CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCode.Code
        ' Stores "ORD001" under the "PaymentApplication" key and reads it back, so Application
        ' takes whatever the placeholder returns for that key.
        [Global].GlobalPlaceholder.Store("PaymentApplication", "ORD001")
        Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
    End Sub

    ''' <summary>
    ''' Runs after the order has been loaded: it applies advertising read-only rules, then leaves
    ''' AlwaysRenewFlag editable only on lines whose IsLineMBRZiplink is True.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetADVReadOnlyFields()

        Dim det As IOrderDetail
        For Each det In Details
            det.ReadOnly("AlwaysRenewFlag") = Not det.IsLineMBRZiplink
        Next
    End Sub
    ''' <summary>
    ''' Only the transfer order number is kept, in _RenewalTransferOrderNo. OrderLineNumber and
    ''' RenewalDate are not passed on, and the call goes to the same Renew(0, Nothing) overload as
    ''' the parameterless form.
    ''' </summary>
    Public Overloads Overrides Function Renew(ByVal OrderLineNumber As Integer, ByVal RenewalDate As Date, ByVal RenewalTransferOrderNo As String) As IOrderMaster
        _RenewalTransferOrderNo = RenewalTransferOrderNo
        Return Renew(0, Nothing)
    End Function
    Public Overloads Overrides Function Renew() As IOrderMaster
        Return Renew(0, Nothing)
    End Function
#End Region

    Public Overrides ReadOnly Property BillToCustomer() As ICustomer
        Get
            Return MyBase.BillToCustomer
        End Get
    End Property
    ''' <summary>
    ''' The getter returns the _Cancellations field directly, while the setter goes through the base
    ''' property.
    ''' </summary>
    Public Overrides Property Cancellations() As ICancellations
        Get
            Return _Cancellations
        End Get
        Set(ByVal Value As ICancellations)
            MyBase.Cancellations = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates the transfer collection once, scoped to the container's organization and unit, so
    ''' Container must be set before first use.
    ''' </summary>
    Private Sub InitializeOrderTransferCollection()
        If _Transfers Is Nothing Then
            _Transfers = New OrderTransfers(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)
        End If
    End Sub

    ''' <summary>
    ''' Returns the net change in line amounts since the last accepted state, in the currently
    ''' displayed currency. Added lines count in full, changed lines count their difference from the
    ''' original value, and deleted lines are subtracted. Example: an added line of 100, a changed
    ''' line going from 50 to 80 (+30) and a deleted line of 20 give 110. With no details it returns
    ''' 0 without looking at deleted rows.
    ''' </summary>
    Private Function GetBalanceForCurrentOrderDetails() As Decimal
        Dim Balance As Decimal
        Dim NewLineAmount As Decimal
        Dim deletedDetailsDataTable As DataTable

        Balance = 0
        If Details.Count > 0 Then
            Dim det As IOrderDetail
            For Each det In Details
                ' Lines of these product types add nothing, both here and for deleted rows below.
                If StringInArr(det.ProductTypeCodeString, "ASSET", "STOCK", "MEMO", "INKIND", "PLANNEDGIVING") Then
                    'Pledge Amount from Calculation
                    Balance = Balance + 0
                Else
                    ' Only Added and Changed lines are handled, so unchanged lines add nothing.
                    Select Case det.ObjectState
                        Case Enumerations.BusinessObjectState.Added
                            If Me.AmountDisplayMode = CurrencyToDisplay.BaseCurrency Then
                                Balance = Balance + det.BaseTotalAmount
                            Else
                                Balance = Balance + det.ActualTotalAmount
                            End If

                        ' A changed line is skipped when its status is "C", or when its fulfil
                        ' status has moved from "A" to "X".
                        Case Enumerations.BusinessObjectState.Changed
                            'If item is canceled then Do not consider that amount 
                            If Not StringsEqual(det.LineStatusCodeString, "C") Then
                                'If item is returned before invoicing then Do not consider that amount
                                If Not (StringsEqual(det.FulfillStatusCodeString, "X") AndAlso (CType(det.GetOriginalPropertyValue("FulfillStatusCode"), String) = "A")) Then
                                    If Me.AmountDisplayMode = CurrencyToDisplay.BaseCurrency Then
                                        NewLineAmount = det.BaseTotalAmount - CType(det.GetOriginalPropertyValue("BaseTotalAmount"), Decimal)
                                    Else
                                        NewLineAmount = det.ActualTotalAmount - CType(det.GetOriginalPropertyValue("ActualTotalAmount"), Decimal)
                                    End If

                                    Balance = Balance + NewLineAmount
                                End If
                            End If
                    End Select
                End If
            Next

            ' GetChanges returns Nothing when no rows are deleted. Deleted rows must be read
            ' through DataRowVersion.Original, because ADO.NET does not allow current values of a
            ' deleted row to be read.
            deletedDetailsDataTable = CType(Details.Dataset, DataSet).Tables("ORDER_DETAIL").GetChanges(DataRowState.Deleted)
            Dim deletedBaseTotalAmount As Decimal = 0
            Dim counter As Integer
            If (Not IsNothing(deletedDetailsDataTable)) Then
                For counter = 0 To deletedDetailsDataTable.Rows.Count - 1
                    Dim ProductTypeCode As String
                    ProductTypeCode = CType(deletedDetailsDataTable.Rows(counter)("product_type_code", DataRowVersion.Original), String)
                    If StringInArr(ProductTypeCode, "ASSET", "STOCK", "MEMO", "INKIND", "PLANNEDGIVING") Then
                        '** Pledge Amount from Calculation
                        deletedBaseTotalAmount = deletedBaseTotalAmount + 0
                    Else
                        ' The column follows the display mode, as for live lines, even though the
                        ' variable's name says base.
                        If Me.AmountDisplayMode = CurrencyToDisplay.BaseCurrency Then
                            deletedBaseTotalAmount += deletedDetailsDataTable.Rows(counter)("base_total_amount", DataRowVersion.Original)
                        Else
                            deletedBaseTotalAmount += deletedDetailsDataTable.Rows(counter)("actual_total_amount", DataRowVersion.Original)
                        End If
                    End If
                Next
            End If

            Balance = Balance - deletedBaseTotalAmount
        End If
        GetBalanceForCurrentOrderDetails = Balance
    End Function

    ''' <summary>
    ''' The getter builds the collection on first read; the setter hands the value to the base
    ''' property.
    ''' </summary>
    Public Overrides Property OrderTransfers() As IOrderTransfers
        Get
            Call InitializeOrderTransferCollection()
            Return _Transfers
        End Get
        Set(ByVal value As IOrderTransfers)
            MyBase.OrderTransfers = value
        End Set
    End Property

    ''' <summary>
    ''' Created once per order and scoped to the container's organization and unit.
    ''' </summary>
    Public Overrides ReadOnly Property OrderAdvancedAdjustments() As IOrderAdvancedAdjustmentInfoList
        Get
            If _OrderAdvancedAdjustments Is Nothing Then
                _OrderAdvancedAdjustments = New AccountingInfo.OrderAdvancedAdjustments(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)
            End If

            Return _OrderAdvancedAdjustments
        End Get
    End Property
    ''' <summary>
    ''' Created lazily in the same way, scoped to the container's organization and unit.
    ''' </summary>
    Public Overrides ReadOnly Property CustomerUnappliedReceiptsAndCreditsList() As ICustomerUnappliedReceiptsAndCreditsList
        Get
            If _CustomerUnappliedReceiptsAndCreditsList Is Nothing Then
                _CustomerUnappliedReceiptsAndCreditsList = New AccountingInfo.CustomerUnappliedReceiptsAndCreditsList(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)
            End If

            Return _CustomerUnappliedReceiptsAndCreditsList
        End Get
    End Property

    ''' <summary>
    ''' Queries the receivables transactions each time it is read, with no caching. Rows are grouped
    ''' by order and line for the bill-to customer, organization, unit and order currency. A group
    ''' counts when the negated amounts paid in the order currency sum above zero and all negated
    ''' amounts also sum above zero. Example: amounts of -50 and +20 give a negated sum of 30, so
    ''' the result is True.
    ''' </summary>
    Public Overrides ReadOnly Property BillToCustomerHasCreditsOrUARs() As Boolean
        Get
            Dim customerCreditInfo As DataSet
            Dim obj As CALNENIX.DataAccess.RequestSet = Nothing
            Dim resultSet As Global.CALNENIX.Interfaces.IResultSet = Nothing
            customerCreditInfo = Nothing
            Dim req As CALNENIX.DataAccess.SimpleRequest
            Dim sqlCommand As New System.Text.StringBuilder()
            With sqlCommand
                .Append("Select Order_No, Order_Line_No ")
                .Append(" From FAR_TXN ")
                .Append(" Where BILL_MASTER_CUSTOMER_ID = '")
                ' Single quotes inside values are doubled before they are placed inside the SQL
                ' string literals.
                .Append(Replace(Me.BillMasterCustomerId, "'", "''"))
                .Append("' and BILL_SUB_CUSTOMER_ID = ")
                .Append(Me.BillSubCustomerId.ToString)
                .Append(" and ORG_ID = '")
                .Append(Replace(OrganizationId, "'", "''"))
                .Append("' and ORG_UNIT_ID = '")
                .Append(Replace(OrganizationUnitId, "'", "''"))
                .Append("' and ACTUAL_CURRENCY_CODE = '")
                .Append(Replace(CurrencyCodeString, "'", "''"))
                .Append("'")
                .Append(" Group By ")
                .Append(" ORDER_NO, ORDER_LINE_NO")
                .Append(" Having ")
                .Append(" sum(CASE payment_currency_code WHEN '")
                .Append(Replace(CurrencyCodeString, "'", "''"))
                .Append("' THEN (-1)*actual_amount else 0 END) > 0 ")
                .Append(" and sum((-1)*actual_amount ) > 0 ")

            End With
            req = New DataAccess.SimpleRequest("CustomerCredits", sqlCommand.ToString, Nothing)
            obj = New CALNENIX.DataAccess.RequestSet()
            ' GetData runs the request, and Unpack turns the result set into a DataSet.
            resultSet = App.GetData(req)
            customerCreditInfo = resultSet.Unpack
            If Not (obj Is Nothing) Then
                obj.Clear()
                obj = Nothing
            End If

            ' Any missing dataset, table or rows gives False; True needs at least one qualifying
            ' order line.
            If Not customerCreditInfo Is Nothing AndAlso _
                Not customerCreditInfo.Tables Is Nothing AndAlso _
                customerCreditInfo.Tables.Count > 0 AndAlso _
                Not customerCreditInfo.Tables(0).Rows Is Nothing AndAlso _
                customerCreditInfo.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides Property ReturnLineInfo() As IReturns
        Get
            Return _ReturnLineInfo
        End Get
        Set(ByVal Value As IReturns)
            _ReturnLineInfo = Value
        End Set
    End Property

    Public Overrides ReadOnly Property IsOrderMasterChange() As Boolean
        Get
            Return _IsOrderMasterChange
        End Get
    End Property

    ''' <summary>
    ''' Uses the business context's organization, not the order's OrganizationId as OrganizationInfo
    ''' does.
    ''' </summary>
    Public Overrides ReadOnly Property BaseCurrency() As String
        Get
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the media list only when the advertising contract id differs from the last one
    ''' seen. A Static local in an instance property is kept per instance, and its starting value of
    ''' -1 forces a build on the first read. A contract with media supplies the list; otherwise all
    ''' active media are loaded.
    ''' </summary>
    Public Overrides ReadOnly Property AdvertisingMediaList() As API.AdvertisingInfo.IAdvertisingMediaList
        Get
            Static lastContractId As Integer = -1
            If lastContractId <> AdvertisingContractId Then
                lastContractId = CInt(AdvertisingContractId)
                _AdvMediaList = Nothing
                _AdvMediaList = CType(GetCollection(Enumerations.NamespaceEnum.AdvertisingInfo, "AdvertisingMediaList"), API.AdvertisingInfo.IAdvertisingMediaList)

                With _AdvMediaList
                    If Not AdvertisingContract Is Nothing AndAlso AdvertisingContract.MediaList.Count > 0 Then
                        For Each medianow As API.AdvertisingInfo.IAdvertisingContractMedia In AdvertisingContract.MediaList
                            .Add(medianow.Media)
                        Next
                    Else
                        .Filter.Add("ActiveFlag", "Y")
                        .Fill()
                    End If
                    ' Accepting changes means the media added above are not treated as pending
                    ' inserts.
                    .Dataset.AcceptChanges()
                End With
            End If
            Return _AdvMediaList
        End Get
    End Property

    ''' <summary>
    ''' Generated once per instance on first read, as 32 hex digits without hyphens, then reused.
    ''' </summary>
    Public Overrides ReadOnly Property SessionID() As String
        Get
            If String.IsNullOrEmpty(_SessionID) Then
                _SessionID = System.Guid.NewGuid().ToString("N")
            End If
            Return _SessionID
        End Get
    End Property

#Region "Amounts calculation"

    ''' <summary>
    ''' Raises the negative-amount issue for a line whose base total is below zero, naming each
    ''' changed amount component; a line at zero or above clears the issue. If no listed component
    ''' changed, only the first sentence of the message remains.
    ''' </summary>
    Private Sub ValidateLineTotal(ByVal Detail As IOrderDetail)
        Dim changedColList As String = String.Empty

        If Detail.BaseTotalAmount < 0 Then
                If Detail.IsPropertyValueChanged("BaseUnitDiscount") Then
                    changedColList = AppendString(changedColList, "unit discount")
                End If
                If Detail.IsPropertyValueChanged("AgencyUnitDiscount") Then
                    changedColList = AppendString(changedColList, "agency discount")
                End If
                If Detail.IsPropertyValueChanged("BaseCouponAmount") Then
                    changedColList = AppendString(changedColList, "coupon")
                End If
                If Detail.IsPropertyValueChanged("BaseAdjustment") Then
                    changedColList = AppendString(changedColList, "adjustment")
                End If
                If Detail.IsPropertyValueChanged("BaseSpaceCreditAmount") Then
                    changedColList = AppendString(changedColList, "space credit")
                End If
                If Detail.IsPropertyValueChanged("BaseTradeForServiceAmount") Then
                    changedColList = AppendString(changedColList, "trade for service")
                End If
                If Detail.IsPropertyValueChanged("BaseTaxAmount") Then
                    changedColList = AppendString(changedColList, "tax")
                End If
                If Detail.IsPropertyValueChanged("BaseShipAmount") Then
                    changedColList = AppendString(changedColList, "ship")
                End If
                If Detail.IsPropertyValueChanged("BaseCancellationAmount") Then
                    changedColList = AppendString(changedColList, "cancellation")
                End If

                ' Changes the last separator to " and". For "unit discount, coupon, tax", pos
                ' falls after "coupon", which gives "unit discount, coupon and tax" and the plural
                ' wording. A single name has no comma and gets the singular wording.
                Dim pos As Integer = changedColList.LastIndexOf(",")

                If pos > 0 Then
                    changedColList = String.Concat(changedColList.Substring(0, pos), " and", changedColList.Substring(pos + 1, changedColList.Length - pos - 1))
                    changedColList = String.Concat("Please verify ", changedColList, " ammounts.")
                ElseIf Not String.IsNullOrEmpty(changedColList) Then
                    changedColList = String.Concat("Please verify ", changedColList, " ammount.")
                End If
                changedColList = String.Concat("Line amount cannot be negative. ", changedColList)
                NegativeLineAmountIssue.Assert(True, Detail, changedColList)
        Else
            NegativeLineAmountIssue.Assert(False, Detail, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Joins two strings with ", " and skips either one when it is empty, so a list can be built
    ''' from an empty start.
    ''' </summary>
    Private Function AppendString(ByVal String1 As String, ByVal String2 As String) As String
        If String.IsNullOrEmpty(String1) Then
            Return String2
        End If

        If String.IsNullOrEmpty(String2) Then
            Return String1
        End If

        Return String1 & ", " & String2
    End Function
#Region "Currency"

    ''' <summary>
    ''' The setter stores _IsOrderCurrencyLocked, but the getter works out its result from the lines
    ''' on every read. With no lines it returns False. Otherwise an order with a printed invoice or
    ''' a received payment is locked. A line whose product's currency lock code differs from a
    ''' non-empty LockedCurrency also locks it, unless that line was added by transfer from another
    ''' order. Lines being recalculated on currency lock are skipped.
    ''' </summary>
    Public Overrides Property IsOrderCurrencyLocked() As Boolean
        Set(ByVal Value As Boolean)
            _IsOrderCurrencyLocked = Value
        End Set
        Get
            Dim LockCurrency As Boolean
            If Details.Count > 0 Then
                Dim det As IOrderDetail
                For Each det In Details
                    If IsInvoicePrinted() OrElse IsPaymentReceived Then
                        LockCurrency = True
                    ElseIf (Not det.Product Is Nothing) AndAlso Not det.IsRecalculatingOnCurrencyLock Then
                        If det.Product.CurrencyLockCodeString.Length > 0 AndAlso LockedCurrency.Length > 0 AndAlso Not StringsEqual(det.Product.CurrencyLockCodeString, LockedCurrency) Then
                            '2/10/2009 - changed this IF statement to check for at least one line of a transfer order that's unchanged
                            '            when you are manually transferring from one order into another, the system should recognize
                            '            which lines you are currently touching, vs. which lines are part of the original order.
                            '            and Since part of the original order that has been moved over is unmodified, the currency
                            '            shouldn't be locked if one of these prior lines is in a mismatched currency vs. the target
                            '            order.
                            If Not (det.ObjectState = Enumerations.BusinessObjectState.Added And CBool(det.TransferFromOrder.Length > 0)) Then
                                LockCurrency = True
                            End If
                        End If
                    End If
                Next
            End If
            Return LockCurrency
        End Get
    End Property
#Region "Currency locking handling"

    ''' <summary>
    ''' Returns the current currency code when any line's product is locked to the previous
    ''' currency, and an empty string otherwise. Example: the order moves from USD to EUR while a
    ''' line is locked to USD, so this returns "EUR". IsOrderCurrencyLocked then finds USD differs
    ''' from EUR and locks the order. Reading this property clears _CurrencyChanged when a preserved
    ''' master exists.
    ''' </summary>
    Public Overrides ReadOnly Property LockedCurrency() As String
        Get
            Dim old_cc As String
            Dim result As String = String.Empty
            If IsCurrencyCodeChanged AndAlso Not _PreservedOrderMaster Is Nothing Then
                old_cc = CType(_PreservedOrderMaster.GetValue("CurrencyCode", 0), String)
                _CurrencyChanged = False
            Else
                old_cc = CurrencyCodeString
            End If
            If Details.Count > 0 Then
                Dim det As IOrderDetail
                For Each det In Details
                    If (Not det.Product Is Nothing) Then
                        If det.Product.CurrencyLockCodeString.Length > 0 AndAlso StringsEqual(det.Product.CurrencyLockCodeString, old_cc) Then
                            result = CurrencyCodeString
                        End If
                    End If
                Next
            End If
            Return result

        End Get
    End Property
#End Region

    ''' <summary>
    ''' Starts from the base currency and takes the bill-to customer's currency only when the
    ''' runtime parameter is set and that currency is non-empty and different.
    ''' </summary>
    Public Overrides Function GetCustomerCurrency() As String
        Dim cur_cc As String = BaseCurrency
        'get bill-to customer currency
        If App.ApplicationRuntimeParameters.UseCurrencyBasedOnPrimaryAddressOfBillTo Then
            If Not BillToCustomer Is Nothing AndAlso BillToCustomer.CurrencyCodeString.Length > 0 AndAlso Not StringsEqual(BillToCustomer.CurrencyCodeString, cur_cc) Then
                cur_cc = BillToCustomer.CurrencyCodeString
            End If
        End If
        Return cur_cc
    End Function

    ''' <summary>
    ''' In order-currency mode an empty currency code falls back to the base currency, so a currency
    ''' code is always returned.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayCurrency() As String
        Get
            If Me.AmountDisplayMode = CurrencyToDisplay.BaseCurrency Then
                Return BaseCurrency
            Else
                Dim ccs As String = Me.CurrencyCodeString
                If ccs.Length = 0 Then
                    Return BaseCurrency
                End If
                Return ccs
            End If

        End Get
    End Property

    ''' <summary>
    ''' Setting the mode recalculates each line's displayed amounts. It then tells bound lists and
    ''' the order-level total properties to refresh.
    ''' </summary>
    Public Overrides Property AmountDisplayMode() As CurrencyToDisplay
        Get
            Return MyBase.AmountDisplayMode
        End Get
        Set(ByVal Value As CurrencyToDisplay)
            MyBase.AmountDisplayMode = Value
            Dim det As IOrderDetail
            For Each det In Details
                det.SetDisplayAmountValues(AmountDisplayMode)
            Next
            ' The cast requires Details to be a BusinessObjectCollection; RaiseListChanged lets
            ' bound grids redraw the updated line amounts.
            CType(Details, BusinessObjectCollection).RaiseListChanged()
            RaisePropertyChange()
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceCurrencySymbol() As String
        Get
            ' Symbol and precision lookups use the cached currency entry for the order currency or
            ' the base currency.
            Return CachedApplicationData.ApplicationDataCache.Currency(CurrencyCodeString).CurrencySymbol
        End Get
    End Property

    Public Overrides ReadOnly Property BaseCurrencySymbol() As String
        Get
            Return CachedApplicationData.ApplicationDataCache.Currency(BaseCurrency).CurrencySymbol
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceCurrencyPrecision() As Integer
        Get
            ' The precision is converted with Convert.ToInt32 whatever numeric type the cache
            ' stores.
            Return Convert.ToInt32(CachedApplicationData.ApplicationDataCache.Currency(CurrencyCodeString).CurrencyPrecision)
        End Get
    End Property

    Public Overrides ReadOnly Property BaseCurrencyPrecision() As Integer
        Get
            Return Convert.ToInt32(CachedApplicationData.ApplicationDataCache.Currency(BaseCurrency).CurrencyPrecision)
        End Get
    End Property

    ''' <summary>
    ''' Compares the given currency with the base currency through StringsEqual.
    ''' </summary>
    Public Overrides Function IsBaseCurrency(ByVal Currency As String) As Boolean
        Return StringsEqual(BaseCurrency, Currency)
    End Function

#End Region

    ''' <summary>
    ''' Turns notifications on for a moment so that the totals announce their change even while
    ''' notification is suppressed, then restores the previous flag.
    ''' </summary>
    Private Sub RaisePropertyChange()
        Dim DisablePropNotif As Boolean = DisableNotifyPropertyChange
        DisableNotifyPropertyChange = False
        NotifyPropertyChanged("TotalProductAmount")
        NotifyPropertyChanged("TotalTaxAmount")
        NotifyPropertyChanged("TotalDiscountAmount")
        NotifyPropertyChanged("TotalShippingAmount")
        NotifyPropertyChanged("TotalOrderAmount")
        NotifyPropertyChanged("OrderBalance")
        NotifyPropertyChanged("TotalAgencyDiscountAmount")
        DisableNotifyPropertyChange = DisablePropNotif
    End Sub
#End Region

    ''' <summary>
    ''' Caches customers by "master id|sub id", for example "000123|0". The first customer object
    ''' seen for a key is filled with its purchasing group details and stored; later calls with that
    ''' key return the stored object, even when a different instance is passed in.
    ''' </summary>
    Public Overrides Function GetUpdatePurchasingGroup(ByVal Customer As ICustomer) As ICustomer
        Dim CustKey As String = Customer.MasterCustomerId & "|" & CType(Customer.SubCustomerId, String)
        If _CustomerOrderPurchasingGroupFetched Is Nothing Then
            _CustomerOrderPurchasingGroupFetched = New Hashtable
        End If
        If Not _CustomerOrderPurchasingGroupFetched.Contains(CustKey) Then
            Customer.OrderPurchasingGroupDetails.Fill(True, True, False)
            _CustomerOrderPurchasingGroupFetched.Add(CustKey, Customer)
        End If
        Return CType(_CustomerOrderPurchasingGroupFetched(CustKey), ICustomer)
    End Function

    ''' <summary>
    ''' Caches the waive-shipping flag by "package-product", for example "10-25". Exactly one
    ''' matching component row stores its value, and no rows stores "N". A failed query or several
    ''' rows caches nothing, so the next call queries again.
    ''' </summary>
    Public Overrides Function GetProductComponentsWaiveShipping(ByVal lngPackageId As Long, ByVal lngProductId As Long) As String
        Dim strKey As String = String.Format("{0}-{1}", lngPackageId, lngProductId)
        If _ProductComponentWaiveShipping Is Nothing Then
            _ProductComponentWaiveShipping = New Hashtable
        End If
        If Not _ProductComponentWaiveShipping.Contains(strKey) Then
            Dim req As SqlObjects.ISelectRequest
            req = New SqlObjects.SelectRequest("PRODUCT_COMPONENT")
            req.Tables.Add("PRODUCT_COMPONENT")
            req.Parameters.Add(New SqlObjects.ParameterItem("PRODUCT_COMPONENT", "PRODUCT_ID", "pPRODUCT_ID", lngPackageId))
            req.Parameters.Add(New SqlObjects.ParameterItem("PRODUCT_COMPONENT", "COMPONENT_PRODUCT_ID", "pCOMPONENT_PRODUCT_ID", lngProductId))
            req.Tables("PRODUCT_COMPONENT").ResultColumns.Add("WAIVE_SHIPPING_FLAG")
            Dim res As SqlObjects.IQueryResult = App.Execute(req)
            If (res.Success AndAlso Not res.DataSet Is Nothing AndAlso res.DataSet.Tables.Count > 0 AndAlso res.DataSet.Tables(0).Rows.Count = 1) Then
                _ProductComponentWaiveShipping.Add(strKey, res.DataSet.Tables(0).Rows(0)(0))
            ElseIf (res.Success AndAlso Not res.DataSet Is Nothing AndAlso res.DataSet.Tables.Count > 0 AndAlso res.DataSet.Tables(0).Rows.Count = 0) Then
                _ProductComponentWaiveShipping.Add(strKey, "N")
            End If
        End If
        Return CStr(_ProductComponentWaiveShipping(strKey))
    End Function

    ''' <summary>
    ''' Checks existence with a fresh lookup on every call; unlike the waive-shipping lookup,
    ''' nothing is cached.
    ''' </summary>
    Public Overrides Function IsComponentExistsInParentProduct(ByVal ProductID As Long, ByVal ComponentProductId As Long) As Boolean

        Dim parameters As Hashtable = Nothing
        parameters = New Hashtable
        parameters.Add("PRODUCT_ID", ProductID)
        parameters.Add("COMPONENT_PRODUCT_ID", ComponentProductId)

        Return FundRaisingCommon.IsRecordExist("PRODUCT_COMPONENT", parameters, Nothing)
    End Function

    ''' <summary>
    ''' Get the OrganizationInfo object int(Source: CachedApplicationData) relatedentity field(ORG_ID)
    ''' </summary>
    ''' <value></value>
    ''' <returns>ApplicationOrganization object</returns>
    ''' <remarks>PRB0044974</remarks>
    Public Overrides ReadOnly Property OrganizationInfo() As API.ApplicationInfo.IApplicationOrganization
        Get
            ' Keyed by the order's own OrganizationId, so a loaded order reports its stored
            ' organization rather than the session's.
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrganizationId)
        End Get
    End Property
    ''' <summary>
    ''' Get the OrganizationUnitInfo object int(Source: CachedApplicationData) relatedentity field(ORG_ID and ORG_UNIT_ID)
    ''' </summary>
    ''' <value></value>
    ''' <returns>ApplicationOrganizationUnit object</returns>
    ''' <remarks>PRB0044974</remarks>
    Public Overrides ReadOnly Property OrganizationUnitInfo() As API.ApplicationInfo.IApplicationOrganizationUnit
        Get
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId)
        End Get
    End Property

End Class
End Namespace

' Builds a read-only pricing summary by running the usp_CalculatePriceSummary stored procedure
' once, during construction, and copying its single result row into typed fields. Each constructor
' first stores the line status and date range through AssignParameterValues. It then records the
' key it was given: a contract ID, a master/sub customer pair with a label, or an order or
' insertion number. Finally it calls FillProperties with a summary type string, which picks the
' key parameter to send and the caption to build. FillProperties reads the row through
' GetIntegerValue and GetDecimalValue, which map database nulls to zero. The figures form three
' parallel groups, Orders, MasterProducts and Surcharges, exposed through getters that only return
' the loaded fields, while Container can be assigned once afterwards.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Shared
Imports CALNENIX.Shared.DataDictionaryQueries
Imports CALNENIX.SqlObjects

Namespace AdvertisingInfo

    ''' <summary>
    ''' The attributes mark the class as serializable and as bindable for list and property data
    ''' binding, and ToolboxItem(False) keeps it out of the designer toolbox.
    ''' </summary>
    <Serializable(), ToolboxItem(False), ListBindable(True), Bindable(True)>
    Public Class PriceSummary
        Implements IPriceSummary, INotifyPropertyChanged

#Region "Fields"

        ''' <summary>
        ''' Holds the first table of the procedure result. GetIntegerValue and GetDecimalValue read
        ''' its row 0, so it must be non-Nothing with at least one row before they run.
        ''' FillProperties guarantees this by requiring exactly one row.
        ''' </summary>
        Private _DataTableForProperty As DataTable = Nothing
        ''' <summary>
        ''' The three uninvoiced balances are loaded last in FillProperties, and like every other
        ''' total they stay at zero when no single result row is returned.
        ''' </summary>
        Private _SurchargesTotalUninvoicedBalance As Decimal
        Private _MasterProductsTotalUninvoicedBalance As Decimal
        Private _OrdersTotalUninvoicedBalance As Decimal
        ''' <summary>
        ''' These counts are filled through GetIntegerValue, so a DBNull column and a summary that
        ''' was never loaded both read as 0.
        ''' </summary>
        Private _NumberofContracts As Integer
        Private _NumberofInsertionOrders As Integer
        Private _NumberofOrderLines As Integer
        Private _NumberofOrderLinesForMasterProducts As Integer
        Private _NumberofOrderLinesForSurcharges As Integer

        ''' <summary>
        ''' Order totals, each read from the result column whose name matches the field without the
        ''' underscore. The MasterProducts and Surcharges groups below carry the same set of
        ''' measures under their own prefixes.
        ''' </summary>
        Private _OrdersTotalUnitPrice As Decimal
        Private _OrdersTotalDiscount As Decimal
        Private _OrdersTotalAgencyDiscount As Decimal
        Private _OrdersTotalUnitAmount As Decimal
        Private _OrdersTotalQuantity As Decimal
        Private _OrdersTotalCouponAmount As Decimal
        Private _OrdersTotalExtendedAmount As Decimal
        Private _OrdersTotalAdjustments As Decimal
        Private _OrdersTotalTax As Decimal
        Private _OrdersTotalShipping As Decimal
        Private _OrdersTotalCancellationFees As Decimal
        Private _OrdersTotalLineTotals As Decimal
        Private _MasterProductsTotalUnitPrice As Decimal
        Private _MasterProductsTotalDiscount As Decimal
        Private _MasterProductsTotalAgencyDiscount As Decimal
        Private _MasterProductsTotalUnitAmount As Decimal
        Private _MasterProductsTotalQuantity As Decimal
        Private _MasterProductsTotalCouponAmount As Decimal
        Private _MasterProductsTotalExtendedAmount As Decimal
        Private _MasterProductsTotalAdjustments As Decimal
        Private _MasterProductsTotalTax As Decimal
        Private _MasterProductsTotalShipping As Decimal
        Private _MasterProductsTotalCancellationFees As Decimal
        Private _MasterProductsTotalLineTotals As Decimal
        Private _SurchargesTotalUnitPrice As Decimal
        Private _SurchargesTotalDiscount As Decimal
        Private _SurchargesTotalAgencyDiscount As Decimal
        Private _SurchargesTotalUnitAmount As Decimal
        Private _SurchargesTotalQuantity As Decimal
        Private _SurchargesTotalCouponAmount As Decimal
        Private _SurchargesTotalExtendedAmount As Decimal
        Private _SurchargesTotalAdjustments As Decimal
        Private _SurchargesTotalTax As Decimal
        Private _SurchargesTotalShipping As Decimal
        Private _SurchargesTotalCancellationFees As Decimal
        Private _SurchargesTotalLineTotals As Decimal
        ''' <summary>
        ''' Payment, refund and balance figures for the same three groups, loaded from columns with
        ''' matching names in the same single row.
        ''' </summary>
        Private _OrdersSubTotalPayments As Decimal
        Private _OrdersSubTotalDeferredPayments As Decimal
        Private _OrdersTotalPayments As Decimal
        Private _OrdersTotalInvoicedBalance As Decimal
        Private _OrdersTotalRefunds As Decimal
        Private _OrdersTotalBalanceAsOfToday As Decimal
        Private _OrdersTotalBalance As Decimal
        Private _MasterProductsSubTotalPayments As Decimal
        Private _MasterProductsSubTotalDeferredPayments As Decimal
        Private _MasterProductsTotalPayments As Decimal
        Private _MasterProductsTotalInvoicedBalance As Decimal
        Private _MasterProductsTotalRefunds As Decimal
        Private _MasterProductsTotalBalanceAsOfToday As Decimal
        Private _MasterProductsTotalBalance As Decimal
        Private _SurchargesSubTotalPayments As Decimal
        Private _SurchargesSubTotalDeferredPayments As Decimal
        Private _SurchargesTotalPayments As Decimal
        Private _SurchargesTotalInvoicedBalance As Decimal
        Private _SurchargesTotalRefunds As Decimal
        Private _SurchargesTotalBalanceAsOfToday As Decimal
        Private _SurchargesTotalBalance As Decimal

        ''' <summary>
        ''' Only the third constructor sets these two, and only one of them, depending on whether
        ''' its Type is ORD or INS; the other stays Nothing.
        ''' </summary>
        Private _InsertionNo As String
        Private _OrderNo As String
        ''' <summary>
        ''' The customer key and label are set only by the first constructor. They are sent as the
        ''' advertiser, agency or bill customer parameter pair and appear in the caption as "ID:
        ''' master|sub".
        ''' </summary>
        Private _MasterCustomerID As String
        Private _SubCustomerID As Integer
        Private _LabelName As String
        ''' <summary>
        ''' Set only by the contract constructor and sent as ContractId when the summary type is
        ''' CONTRACT.
        ''' </summary>
        Private _ContractID As Int64
        ''' <summary>
        ''' Backing field for Container; its setter only writes it while it is still Nothing.
        ''' </summary>
        Private _Container As IPurchaseAnalysisList
        ''' <summary>
        ''' Sent as LineStatusCode on every call, even when Nothing, unlike the dates, which are
        ''' optional.
        ''' </summary>
        Private _LineStatus As String
        ''' <summary>
        ''' The dates are sent only as a pair, and only when neither equals the Date default; see
        ''' FillProperties.
        ''' </summary>
        Private _StartDate As Date
        Private _EndDate As Date

        ''' <summary>
        ''' Set by the matching branch in FillProperties; it stays Nothing when the summary type
        ''' matches no branch.
        ''' </summary>
        Private _CaptionString As String

#End Region

#Region "Constructors(s)"

#Region "Public"

        ''' <summary>
        ''' Customer summary. The key fields are assigned before FillProperties because
        ''' FillProperties reads them to build the parameters and caption. Type is uppercased, so
        ''' "adv" or "Adv" reaches the ADV branch, and a Nothing Type throws NullReferenceException
        ''' before any query runs.
        ''' </summary>
        Public Sub New(ByVal LineStatusCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer, ByVal LabelName As String, ByVal Type As String)
            ' This must run before FillProperties, which reads _LineStatus, _StartDate and
            ' _EndDate when building the parameter list.
            AssignParameterValues(LineStatusCode, StartDate, EndDate)
            _MasterCustomerID = MasterCustomerID
            _SubCustomerID = SubCustomerID
            _LabelName = LabelName
            FillProperties(Type.ToUpper())
        End Sub

        ''' <summary>
        ''' Contract summary. The type is fixed to CONTRACT, so only ContractId is sent as the key,
        ''' alongside the status and dates.
        ''' </summary>
        Public Sub New(ByVal LineStatusCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Id As Int64)
            _ContractID = Id
            AssignParameterValues(LineStatusCode, StartDate, EndDate)
            FillProperties("CONTRACT")
        End Sub

        ''' <summary>
        ''' Order or insertion summary. The OrderNo argument holds either number. For Type "ins",
        ''' the uppercased value "INS" stores it in _InsertionNo and FillProperties sends
        ''' InsertionOrderNo. A Type other than ORD or INS stores neither, so only the status and
        ''' dates are sent and the caption stays Nothing.
        ''' </summary>
        Public Sub New(ByVal LineStatusCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal OrderNo As String, ByVal Type As String)
            AssignParameterValues(LineStatusCode, StartDate, EndDate)
            ' Reassigning the uppercased value means both comparisons below and FillProperties see
            ' the same casing.
            Type = Type.ToUpper()
            If Type = "ORD" Then
                _OrderNo = OrderNo
            ElseIf Type = "INS" Then
                _InsertionNo = OrderNo
            End If
            FillProperties(Type)
        End Sub


#End Region

#End Region

#Region "Methods"

        ''' <summary>
        ''' Reads the named column of row 0 and returns 0 for DBNull. Any other value goes through
        ''' CInt, which rounds fractions to the nearest even integer (2.5 becomes 2, 3.5 becomes 4)
        ''' and throws on non-numeric text. A column name missing from the result makes the DataRow
        ''' indexer throw, so every name used must exist in the procedure output.
        ''' </summary>
        Private Function GetIntegerValue(ByVal PropertyName As String) As Integer
            If IsDBNull(_DataTableForProperty.Rows(0)(PropertyName)) Then Return 0
            Return CInt(_DataTableForProperty.Rows(0)(PropertyName))
        End Function

        ''' <summary>
        ''' Same as GetIntegerValue but converts with CDec, so fractional totals keep their
        ''' precision. DBNull again becomes 0, which makes an empty column indistinguishable from a
        ''' real zero total.
        ''' </summary>
        Private Function GetDecimalValue(ByVal PropertyName As String) As Decimal
            If IsDBNull(_DataTableForProperty.Rows(0)(PropertyName)) Then Return 0
            Return CDec(_DataTableForProperty.Rows(0)(PropertyName))
        End Function

        ''' <summary>
        ''' Runs the summary procedure and loads every count and total. SummaryType selects which
        ''' key parameter pair, or single key, is added and which caption text is stored. The fields
        ''' it reads must already be set by the calling constructor, and it is only called from the
        ''' constructors, so the loaded values never change after construction.
        ''' </summary>
        Private Sub FillProperties(ByVal SummaryType As String)

            ' Clearing the table first means the row-count check further down only sees a table
            ' from this call's result.
            _DataTableForProperty = Nothing

            Dim lAppRequest As IQueryRequest
            Dim lAppResult As IQueryResult
            ' Parameters are added to this request in the order below: optional dates, then the
            ' status, then the key for the selected summary type.
            Dim lPricingSummaryRequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_CalculatePriceSummary")

            ' Comparing a Date with Nothing compares it with Date.MinValue. If a caller sets
            ' StartDate but leaves EndDate at its default, neither date is sent and the procedure
            ' runs without a date range.
            If _StartDate <> Nothing AndAlso _EndDate <> Nothing Then
                lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("StartDate", _StartDate, ParameterDirection.Input))
                lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("EndDate", _EndDate, ParameterDirection.Input))
            End If

            ' The status filter is sent unconditionally, whatever the summary type.
            lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("LineStatusCode", _LineStatus, ParameterDirection.Input))

            ' CONTRACT sends only ContractId. For contract 42 the caption becomes "Insertion
            ' Orders Pricing Summary - Contract ID: 42".
            If Utilities.StringsEqual(SummaryType.ToUpper(), "CONTRACT") Then
                lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ContractId", _ContractID, ParameterDirection.Input))
                _CaptionString = String.Format("Insertion Orders Pricing Summary - Contract ID: {0}", _ContractID)
            Else
                ' The advertiser, agency and bill branches each send a master/sub customer pair
                ' under role-specific parameter names. With label North, master ID M1 and sub ID
                ' 2, the caption is "Insertion Orders Pricing Summary - Advertiser: North ID:
                ' M1|2".
                If Utilities.StringsEqual(SummaryType.ToUpper(), "ADV") Then
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("AdvertiserMasterCustomerId", _MasterCustomerID, ParameterDirection.Input))
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("AdvertiserSubCustomerId", _SubCustomerID, ParameterDirection.Input))
                    _CaptionString = String.Format("Insertion Orders Pricing Summary - Advertiser: {0} ID: {1}{2}{3}", _LabelName, _MasterCustomerID, "|", _SubCustomerID)
                ElseIf Utilities.StringsEqual(SummaryType.ToUpper(), "AGN") Then
                    ' Same pair as the advertiser branch, sent under the agency parameter names so
                    ' the procedure filters by agency instead.
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("AgencyMasterCustomerId", _MasterCustomerID, ParameterDirection.Input))
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("AgencySubCustomerId", _SubCustomerID, ParameterDirection.Input))
                    _CaptionString = String.Format("Insertion Orders Pricing Summary - Agency: {0} ID: {1}{2}{3}", _LabelName, _MasterCustomerID, "|", _SubCustomerID)
                ElseIf Utilities.StringsEqual(SummaryType.ToUpper(), "Bill") Then
                    ' Bill customer pair, built the same way as the advertiser and agency pairs,
                    ' with its own parameter names and caption prefix.
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("BillCustomerMasterCustomerId", _MasterCustomerID, ParameterDirection.Input))
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("BillCustomerSubCustomerId", _SubCustomerID, ParameterDirection.Input))
                    _CaptionString = String.Format("Insertion Orders Pricing Summary - Bill Customer: {0} ID: {1}{2}{3}", _LabelName, _MasterCustomerID, "|", _SubCustomerID)
                ElseIf Utilities.StringsEqual(SummaryType.ToUpper(), "INS") Then
                    ' Sends the insertion number stored by the third constructor; the caption
                    ' shows it as "Insertion No.: value".
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("InsertionOrderNo", _InsertionNo, ParameterDirection.Input))
                    _CaptionString = String.Format("Insertion Orders Pricing Summary - Insertion No.: {0}", _InsertionNo)
                ElseIf Utilities.StringsEqual(SummaryType.ToUpper(), "ORD") Then
                    ' Sends the order number stored by the third constructor; the caption shows it
                    ' as "Order No.: value".
                    lPricingSummaryRequest.InvocationParameters.Add(New StoredProcedureParameterItem("OrderNo", _OrderNo, ParameterDirection.Input))
                    _CaptionString = String.Format("Insertion Orders Pricing Summary - Order No.: {0}", _OrderNo)
                End If
            End If

            If lPricingSummaryRequest IsNot Nothing Then
                ' The procedure request is wrapped in a QueryRequest and run synchronously through
                ' [Global].App.Execute. Nothing here catches errors, so anything Execute throws
                ' propagates out of the constructor.
                lAppRequest = New QueryRequest(lPricingSummaryRequest, Nothing)
                lAppResult = [Global].App.Execute(lAppRequest)

                ' Only the first table is used. A missing DataSet or one with no tables leaves
                ' _DataTableForProperty Nothing, which skips all loading below.
                If lAppResult.DataSet IsNot Nothing AndAlso lAppResult.DataSet.Tables.Count > 0 Then
                    _DataTableForProperty = lAppResult.DataSet.Tables(0)
                End If
            End If

            ' Exactly one row is required. If the procedure returns zero rows or two rows, nothing
            ' is copied and every count and total keeps its default of zero, while the caption has
            ' already been set.
            If _DataTableForProperty IsNot Nothing AndAlso _DataTableForProperty.Rows.Count = 1 Then
                ' Each column name equals its field name without the underscore. Adding a new
                ' figure needs a field, a line here and a getter, plus the matching column in the
                ' procedure output.
                _NumberofContracts = GetIntegerValue("NumberofContracts")
                _NumberofInsertionOrders = GetIntegerValue("NumberofInsertionOrders")
                _NumberofOrderLines = GetIntegerValue("NumberofOrderLines")
                _NumberofOrderLinesForMasterProducts = GetIntegerValue("NumberofOrderLinesForMasterProducts")
                _NumberofOrderLinesForSurcharges = GetIntegerValue("NumberofOrderLinesForSurcharges")
                _OrdersTotalUnitPrice = GetDecimalValue("OrdersTotalUnitPrice")
                _OrdersTotalDiscount = GetDecimalValue("OrdersTotalDiscount")
                _OrdersTotalAgencyDiscount = GetDecimalValue("OrdersTotalAgencyDiscount")
                _OrdersTotalUnitAmount = GetDecimalValue("OrdersTotalUnitAmount")
                _OrdersTotalQuantity = GetDecimalValue("OrdersTotalQuantity")
                _OrdersTotalCouponAmount = GetDecimalValue("OrdersTotalCouponAmount")
                _OrdersTotalExtendedAmount = GetDecimalValue("OrdersTotalExtendedAmount")
                _OrdersTotalAdjustments = GetDecimalValue("OrdersTotalAdjustments")
                _OrdersTotalTax = GetDecimalValue("OrdersTotalTax")
                _OrdersTotalShipping = GetDecimalValue("OrdersTotalShipping")
                _OrdersTotalCancellationFees = GetDecimalValue("OrdersTotalCancellationFees")
                _OrdersTotalLineTotals = GetDecimalValue("OrdersTotalLineTotals")
                _MasterProductsTotalUnitPrice = GetDecimalValue("MasterProductsTotalUnitPrice")
                _MasterProductsTotalDiscount = GetDecimalValue("MasterProductsTotalDiscount")
                _MasterProductsTotalAgencyDiscount = GetDecimalValue("MasterProductsTotalAgencyDiscount")
                _MasterProductsTotalUnitAmount = GetDecimalValue("MasterProductsTotalUnitAmount")
                _MasterProductsTotalQuantity = GetDecimalValue("MasterProductsTotalQuantity")
                _MasterProductsTotalCouponAmount = GetDecimalValue("MasterProductsTotalCouponAmount")
                _MasterProductsTotalExtendedAmount = GetDecimalValue("MasterProductsTotalExtendedAmount")
                _MasterProductsTotalAdjustments = GetDecimalValue("MasterProductsTotalAdjustments")
                _MasterProductsTotalTax = GetDecimalValue("MasterProductsTotalTax")
                _MasterProductsTotalShipping = GetDecimalValue("MasterProductsTotalShipping")
                _MasterProductsTotalCancellationFees = GetDecimalValue("MasterProductsTotalCancellationFees")
                _MasterProductsTotalLineTotals = GetDecimalValue("MasterProductsTotalLineTotals")
                _SurchargesTotalUnitPrice = GetDecimalValue("SurchargesTotalUnitPrice")
                _SurchargesTotalDiscount = GetDecimalValue("SurchargesTotalDiscount")
                _SurchargesTotalAgencyDiscount = GetDecimalValue("SurchargesTotalAgencyDiscount")
                _SurchargesTotalUnitAmount = GetDecimalValue("SurchargesTotalUnitAmount")
                _SurchargesTotalQuantity = GetDecimalValue("SurchargesTotalQuantity")
                _SurchargesTotalCouponAmount = GetDecimalValue("SurchargesTotalCouponAmount")
                _SurchargesTotalExtendedAmount = GetDecimalValue("SurchargesTotalExtendedAmount")
                _SurchargesTotalAdjustments = GetDecimalValue("SurchargesTotalAdjustments")
                _SurchargesTotalTax = GetDecimalValue("SurchargesTotalTax")
                _SurchargesTotalShipping = GetDecimalValue("SurchargesTotalShipping")
                _SurchargesTotalCancellationFees = GetDecimalValue("SurchargesTotalCancellationFees")
                _SurchargesTotalLineTotals = GetDecimalValue("SurchargesTotalLineTotals")
                _OrdersSubTotalPayments = GetDecimalValue("OrdersSubTotalPayments")
                _OrdersSubTotalDeferredPayments = GetDecimalValue("OrdersSubTotalDeferredPayments")
                _OrdersTotalPayments = GetDecimalValue("OrdersTotalPayments")
                _OrdersTotalInvoicedBalance = GetDecimalValue("OrdersTotalInvoicedBalance")
                _OrdersTotalRefunds = GetDecimalValue("OrdersTotalRefunds")
                _OrdersTotalBalanceAsOfToday = GetDecimalValue("OrdersTotalBalanceAsOfToday")
                _OrdersTotalBalance = GetDecimalValue("OrdersTotalBalance")
                _MasterProductsSubTotalPayments = GetDecimalValue("MasterProductsSubTotalPayments")
                _MasterProductsSubTotalDeferredPayments = GetDecimalValue("MasterProductsSubTotalDeferredPayments")
                _MasterProductsTotalPayments = GetDecimalValue("MasterProductsTotalPayments")
                _MasterProductsTotalInvoicedBalance = GetDecimalValue("MasterProductsTotalInvoicedBalance")
                _MasterProductsTotalRefunds = GetDecimalValue("MasterProductsTotalRefunds")
                _MasterProductsTotalBalanceAsOfToday = GetDecimalValue("MasterProductsTotalBalanceAsOfToday")
                _MasterProductsTotalBalance = GetDecimalValue("MasterProductsTotalBalance")
                _SurchargesSubTotalPayments = GetDecimalValue("SurchargesSubTotalPayments")
                _SurchargesSubTotalDeferredPayments = GetDecimalValue("SurchargesSubTotalDeferredPayments")
                _SurchargesTotalPayments = GetDecimalValue("SurchargesTotalPayments")
                _SurchargesTotalInvoicedBalance = GetDecimalValue("SurchargesTotalInvoicedBalance")
                _SurchargesTotalRefunds = GetDecimalValue("SurchargesTotalRefunds")
                _SurchargesTotalBalanceAsOfToday = GetDecimalValue("SurchargesTotalBalanceAsOfToday")
                _SurchargesTotalBalance = GetDecimalValue("SurchargesTotalBalance")
                ' The uninvoiced balances are read last, but each call reads its own column
                ' independently, so the order of these assignments does not affect the results.
                _SurchargesTotalUninvoicedBalance = GetDecimalValue("SurchargesTotalUninvoicedBalance")
                _MasterProductsTotalUninvoicedBalance = GetDecimalValue("MasterProductsTotalUninvoicedBalance")
                _OrdersTotalUninvoicedBalance = GetDecimalValue("OrdersTotalUninvoicedBalance")

            End If
        End Sub

        ''' <summary>
        ''' Stores the status and date filters shared by every summary type; each constructor calls
        ''' it before FillProperties.
        ''' </summary>
        Private Sub AssignParameterValues(ByVal LineStatusCode As String, ByVal StartDate As Date, ByVal EndDate As Date)
            _LineStatus = LineStatusCode
            _StartDate = StartDate
            _EndDate = EndDate
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Links this summary to its owning list. Only the first non-Nothing assignment takes
        ''' effect, so a later attempt to move the summary to another list is silently ignored.
        ''' </summary>
        Public Property Container As IPriceSummaryList Implements IPriceSummary.Container
            Get
                Return _Container
            End Get
            Set(value As IPriceSummaryList)
                ' Assigning Nothing while the field is still Nothing leaves it unset, so a later
                ' real assignment still succeeds; once a list is stored, no setter call can
                ' replace or clear it.
                If _Container Is Nothing Then _Container = value
            End Set
        End Property

        ''' <summary>
        ''' Caption text built in FillProperties from the summary type and key, for example
        ''' "Insertion Orders Pricing Summary - Order No.: value". It is Nothing when the type
        ''' matched no branch.
        ''' </summary>
        Public ReadOnly Property CaptionString() As String Implements IPriceSummary.CaptionString
            Get
                Return _CaptionString
            End Get
        End Property

        ''' <summary>
        ''' These getters have no setters and never raise PropertyChanged. The fields behind them
        ''' are written only by FillProperties during construction, so they read the same for the
        ''' object's whole life.
        ''' </summary>
        Public ReadOnly Property NumberofOrderLinesForSurcharges() As Integer Implements IPriceSummary.NumberofOrderLinesForSurcharges
            Get
                Return _NumberofOrderLinesForSurcharges
            End Get
        End Property

        Public ReadOnly Property NumberofOrderLinesForMasterProducts() As Integer Implements IPriceSummary.NumberofOrderLinesForMasterProducts
            Get
                Return _NumberofOrderLinesForMasterProducts
            End Get
        End Property

        ''' <summary>
        ''' MasterProducts payment figures come from the MasterProductsSubTotal and
        ''' MasterProductsTotal columns of the one result row, or 0 when that column was DBNull.
        ''' </summary>
        Public ReadOnly Property MasterProductsSubTotalDeferredPayments() As Decimal Implements IPriceSummary.MasterProductsSubTotalDeferredPayments
            Get
                Return _MasterProductsSubTotalDeferredPayments
            End Get
        End Property

        Public ReadOnly Property MasterProductsSubTotalPayments() As Decimal Implements IPriceSummary.MasterProductsSubTotalPayments
            Get
                Return _MasterProductsSubTotalPayments
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalAdjustments() As Decimal Implements IPriceSummary.MasterProductsTotalAdjustments
            Get
                Return _MasterProductsTotalAdjustments
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalAgencyDiscount() As Decimal Implements IPriceSummary.MasterProductsTotalAgencyDiscount
            Get
                Return _MasterProductsTotalAgencyDiscount
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalBalance() As Decimal Implements IPriceSummary.MasterProductsTotalBalance
            Get
                Return _MasterProductsTotalBalance
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalBalanceAsOfToday() As Decimal Implements IPriceSummary.MasterProductsTotalBalanceAsOfToday
            Get
                Return _MasterProductsTotalBalanceAsOfToday
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalCancellationFees() As Decimal Implements IPriceSummary.MasterProductsTotalCancellationFees
            Get
                Return _MasterProductsTotalCancellationFees
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalCouponAmount() As Decimal Implements IPriceSummary.MasterProductsTotalCouponAmount
            Get
                Return _MasterProductsTotalCouponAmount
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalDiscount() As Decimal Implements IPriceSummary.MasterProductsTotalDiscount
            Get
                Return _MasterProductsTotalDiscount
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalExtendedAmount() As Decimal Implements IPriceSummary.MasterProductsTotalExtendedAmount
            Get
                Return _MasterProductsTotalExtendedAmount
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalInvoicedBalance() As Decimal Implements IPriceSummary.MasterProductsTotalInvoicedBalance
            Get
                Return _MasterProductsTotalInvoicedBalance
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalLineTotals() As Decimal Implements IPriceSummary.MasterProductsTotalLineTotals
            Get
                Return _MasterProductsTotalLineTotals
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalPayments() As Decimal Implements IPriceSummary.MasterProductsTotalPayments
            Get
                Return _MasterProductsTotalPayments
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalQuantity() As Decimal Implements IPriceSummary.MasterProductsTotalQuantity
            Get
                Return _MasterProductsTotalQuantity
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalRefunds() As Decimal Implements IPriceSummary.MasterProductsTotalRefunds
            Get
                Return _MasterProductsTotalRefunds
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalShipping() As Decimal Implements IPriceSummary.MasterProductsTotalShipping
            Get
                Return _MasterProductsTotalShipping
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalTax() As Decimal Implements IPriceSummary.MasterProductsTotalTax
            Get
                Return _MasterProductsTotalTax
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalUnitAmount() As Decimal Implements IPriceSummary.MasterProductsTotalUnitAmount
            Get
                Return _MasterProductsTotalUnitAmount
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalUnitPrice() As Decimal Implements IPriceSummary.MasterProductsTotalUnitPrice
            Get
                Return _MasterProductsTotalUnitPrice
            End Get
        End Property

        ''' <summary>
        ''' The counts come from GetIntegerValue, so their values pass through CInt conversion and a
        ''' DBNull column reads as 0.
        ''' </summary>
        Public ReadOnly Property NumberofContracts() As Integer Implements IPriceSummary.NumberofContracts
            Get
                Return _NumberofContracts
            End Get
        End Property

        Public ReadOnly Property NumberofInsertionOrders() As Integer Implements IPriceSummary.NumberofInsertionOrders
            Get
                Return _NumberofInsertionOrders
            End Get
        End Property

        Public ReadOnly Property NumberofOrderLines() As Integer Implements IPriceSummary.NumberofOrderLines
            Get
                Return _NumberofOrderLines
            End Get
        End Property

        ''' <summary>
        ''' The Orders group getters below mirror the MasterProducts ones above, each returning the
        ''' field loaded from the identically named column.
        ''' </summary>
        Public ReadOnly Property OrdersSubTotalDeferredPayments() As Decimal Implements IPriceSummary.OrdersSubTotalDeferredPayments
            Get
                Return _OrdersSubTotalDeferredPayments
            End Get
        End Property

        Public ReadOnly Property OrdersSubTotalPayments() As Decimal Implements IPriceSummary.OrdersSubTotalPayments
            Get
                Return _OrdersSubTotalPayments
            End Get
        End Property

        Public ReadOnly Property OrdersTotalAdjustments() As Decimal Implements IPriceSummary.OrdersTotalAdjustments
            Get
                Return _OrdersTotalAdjustments
            End Get
        End Property

        Public ReadOnly Property OrdersTotalAgencyDiscount() As Decimal Implements IPriceSummary.OrdersTotalAgencyDiscount
            Get
                Return _OrdersTotalAgencyDiscount
            End Get
        End Property

        Public ReadOnly Property OrdersTotalBalance() As Decimal Implements IPriceSummary.OrdersTotalBalance
            Get
                Return _OrdersTotalBalance
            End Get
        End Property

        Public ReadOnly Property OrdersTotalBalanceAsOfToday() As Decimal Implements IPriceSummary.OrdersTotalBalanceAsOfToday
            Get
                Return _OrdersTotalBalanceAsOfToday
            End Get
        End Property

        Public ReadOnly Property OrdersTotalCancellationFees() As Decimal Implements IPriceSummary.OrdersTotalCancellationFees
            Get
                Return _OrdersTotalCancellationFees
            End Get
        End Property

        Public ReadOnly Property OrdersTotalCouponAmount() As Decimal Implements IPriceSummary.OrdersTotalCouponAmount
            Get
                Return _OrdersTotalCouponAmount
            End Get
        End Property

        Public ReadOnly Property OrdersTotalDiscount() As Decimal Implements IPriceSummary.OrdersTotalDiscount
            Get
                Return _OrdersTotalDiscount
            End Get
        End Property

        Public ReadOnly Property OrdersTotalExtendedAmount() As Decimal Implements IPriceSummary.OrdersTotalExtendedAmount
            Get
                Return _OrdersTotalExtendedAmount
            End Get
        End Property

        Public ReadOnly Property OrdersTotalInvoicedBalance() As Decimal Implements IPriceSummary.OrdersTotalInvoicedBalance
            Get
                Return _OrdersTotalInvoicedBalance
            End Get
        End Property

        Public ReadOnly Property OrdersTotalLineTotals() As Decimal Implements IPriceSummary.OrdersTotalLineTotals
            Get
                Return _OrdersTotalLineTotals
            End Get
        End Property

        Public ReadOnly Property OrdersTotalPayments() As Decimal Implements IPriceSummary.OrdersTotalPayments
            Get
                Return _OrdersTotalPayments
            End Get
        End Property

        Public ReadOnly Property OrdersTotalQuantity() As Decimal Implements IPriceSummary.OrdersTotalQuantity
            Get
                Return _OrdersTotalQuantity
            End Get
        End Property

        Public ReadOnly Property OrdersTotalRefunds() As Decimal Implements IPriceSummary.OrdersTotalRefunds
            Get
                Return _OrdersTotalRefunds
            End Get
        End Property

        Public ReadOnly Property OrdersTotalShipping() As Decimal Implements IPriceSummary.OrdersTotalShipping
            Get
                Return _OrdersTotalShipping
            End Get
        End Property

        Public ReadOnly Property OrdersTotalTax() As Decimal Implements IPriceSummary.OrdersTotalTax
            Get
                Return _OrdersTotalTax
            End Get
        End Property

        Public ReadOnly Property OrdersTotalUnitAmount() As Decimal Implements IPriceSummary.OrdersTotalUnitAmount
            Get
                Return _OrdersTotalUnitAmount
            End Get
        End Property

        Public ReadOnly Property OrdersTotalUnitPrice() As Decimal Implements IPriceSummary.OrdersTotalUnitPrice
            Get
                Return _OrdersTotalUnitPrice
            End Get
        End Property

        ''' <summary>
        ''' The Surcharges group getters follow the same pattern again, returning values read from
        ''' the Surcharges-prefixed columns.
        ''' </summary>
        Public ReadOnly Property SurchargesSubTotalDeferredPayments() As Decimal Implements IPriceSummary.SurchargesSubTotalDeferredPayments
            Get
                Return _SurchargesSubTotalDeferredPayments
            End Get
        End Property

        Public ReadOnly Property SurchargesSubTotalPayments() As Decimal Implements IPriceSummary.SurchargesSubTotalPayments
            Get
                Return _SurchargesSubTotalPayments
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalAdjustments() As Decimal Implements IPriceSummary.SurchargesTotalAdjustments
            Get
                Return _SurchargesTotalAdjustments
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalAgencyDiscount() As Decimal Implements IPriceSummary.SurchargesTotalAgencyDiscount
            Get
                Return _SurchargesTotalAgencyDiscount
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalBalance() As Decimal Implements IPriceSummary.SurchargesTotalBalance
            Get
                Return _SurchargesTotalBalance
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalBalanceAsOfToday() As Decimal Implements IPriceSummary.SurchargesTotalBalanceAsOfToday
            Get
                Return _SurchargesTotalBalanceAsOfToday
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalCancellationFees() As Decimal Implements IPriceSummary.SurchargesTotalCancellationFees
            Get
                Return _SurchargesTotalCancellationFees
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalCouponAmount() As Decimal Implements IPriceSummary.SurchargesTotalCouponAmount
            Get
                Return _SurchargesTotalCouponAmount
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalDiscount() As Decimal Implements IPriceSummary.SurchargesTotalDiscount
            Get
                Return _SurchargesTotalDiscount
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalExtendedAmount() As Decimal Implements IPriceSummary.SurchargesTotalExtendedAmount
            Get
                Return _SurchargesTotalExtendedAmount
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalInvoicedBalance() As Decimal Implements IPriceSummary.SurchargesTotalInvoicedBalance
            Get
                Return _SurchargesTotalInvoicedBalance
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalLineTotals() As Decimal Implements IPriceSummary.SurchargesTotalLineTotals
            Get
                Return _SurchargesTotalLineTotals
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalPayments() As Decimal Implements IPriceSummary.SurchargesTotalPayments
            Get
                Return _SurchargesTotalPayments
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalQuantity() As Decimal Implements IPriceSummary.SurchargesTotalQuantity
            Get
                Return _SurchargesTotalQuantity
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalRefunds() As Decimal Implements IPriceSummary.SurchargesTotalRefunds
            Get
                Return _SurchargesTotalRefunds
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalShipping() As Decimal Implements IPriceSummary.SurchargesTotalShipping
            Get
                Return _SurchargesTotalShipping
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalTax() As Decimal Implements IPriceSummary.SurchargesTotalTax
            Get
                Return _SurchargesTotalTax
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalUnitAmount() As Decimal Implements IPriceSummary.SurchargesTotalUnitAmount
            Get
                Return _SurchargesTotalUnitAmount
            End Get
        End Property

        Public ReadOnly Property SurchargesTotalUnitPrice() As Decimal Implements IPriceSummary.SurchargesTotalUnitPrice
            Get
                Return _SurchargesTotalUnitPrice
            End Get
        End Property

        ''' <summary>
        ''' The three uninvoiced balances are exposed separately per group, each loaded from its own
        ''' column rather than computed from the other totals.
        ''' </summary>
        Public ReadOnly Property SurchargesTotalUninvoicedBalance() As Decimal Implements IPriceSummary.SurchargesTotalUninvoicedBalance
            Get
                Return _SurchargesTotalUninvoicedBalance
            End Get
        End Property

        Public ReadOnly Property MasterProductsTotalUninvoicedBalance() As Decimal Implements IPriceSummary.MasterProductsTotalUninvoicedBalance
            Get
                Return _MasterProductsTotalUninvoicedBalance
            End Get
        End Property

        Public ReadOnly Property OrdersTotalUninvoicedBalance() As Decimal Implements IPriceSummary.OrdersTotalUninvoicedBalance
            Get
                Return _OrdersTotalUninvoicedBalance
            End Get
        End Property

#End Region

#Region "Events"

        ''' <summary>
        ''' Declared for INotifyPropertyChanged, so binding clients can subscribe; it is raised only
        ''' through NotifyPropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

        ''' <summary>
        ''' Raises PropertyChanged with the given name and this instance as sender. The Catch
        ''' rethrows with Throw, which keeps the original stack trace, so an exception from a
        ''' handler reaches the caller unchanged.
        ''' </summary>
        Public Sub NotifyPropertyChanged(propertyName As String)
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Class

End Namespace

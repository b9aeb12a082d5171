' Computes a shipping charge for each eligible line of an order and holds the results as a
' strongly typed list of ShippingCharge objects. The order-master constructors drive the whole
' calculation. CreateShippingCharges flattens the order details into a working DataTable. A first
' pass prices each line through GetShippingChargesPerOrderLine and records one per-order amount
' per ship-via, calculation code and customer group with BuildPerOrderRs. SetPercentageForLine
' then gives each line its share, the per-order amount is split across the lines, and any rounding
' remainder goes to one line. A final pass folds component lines into their parent, applies
' manual, payment and status overrides, rounds, and adds one ShippingCharge per qualifying row,
' while GetTotalsForOrder's group sums are cached in two hashtables for the life of the object.
Imports CALNENIX.Common.Functions
Imports System.Data.SqlClient
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Shared
Imports System.Collections.ObjectModel
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

''' <summary>
''' A strongly typed collection of ShippingCharge results. It is filled only by the constructors
''' that take an order master, and no member recalculates it later, so a changed order needs a new
''' instance.
''' </summary>
<Serializable()>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)>
Public Class ShippingCharges
    Inherits System.Collections.CollectionBase
    Implements IDisposable

    ''' <summary>
    ''' Holds the order whose details, order number and shopping-cart location feed
    ''' CreateShippingCharges and IsComponentRemoved. It is set only by the order-master
    ''' constructors and stays Nothing when the org-only constructor is used.
    ''' </summary>
    Private _OrderMaster As IOrderMaster
    ''' <summary>
    ''' Holds the org and org-unit ids that key every cached lookup of rates, schedules, shipping
    ''' masters, domestic countries and organisation defaults.
    ''' </summary>
    Private _BusinessContext As BusinessContext
    ''' <summary>
    ''' Caches GetTotalsForOrder results over all matching lines, invoiced or not. Each group has
    ''' five entries, keyed "shipvia-calccode-master|sub" plus a suffix such as "-WEIGHT".
    ''' </summary>
    Private _Totals As New Hashtable
    ''' <summary>
    ''' Caches the same five totals as _Totals, but counted over uninvoiced lines only. Keeping the
    ''' two apart stops the all-lines and uninvoiced totals of one group from overwriting each
    ''' other.
    ''' </summary>
    Private _TotalsUninvoced As New Hashtable

    ''' <summary>
    ''' Holds the base currency used to round every base amount in the final pass. It is copied from
    ''' the order master before the calculation runs.
    ''' </summary>
    Private _BaseCurrencyCode As String

    ''' <summary>
    ''' When True, CreateShippingCharges never creates the payments_flag column. Every read of that
    ''' column is therefore guarded by a check of this flag, and paid lines are priced like unpaid
    ''' ones.
    ''' </summary>
    Private _boolIgnorePayments As Boolean = False

#Region "Member properties and methods"

    ''' <summary>
    ''' Disposes each held item that implements IDisposable and skips the others. It then empties
    ''' the list, so the collection no longer hands out the disposed charges.
    ''' </summary>
    Friend Shadows Sub Dispose() Implements IDisposable.Dispose
        For Each item As Object In List
            Dim disposableItem As IDisposable = TryCast(item, IDisposable)
            If Not disposableItem Is Nothing Then
                disposableItem.Dispose()
            End If
        Next
        List.Clear()
    End Sub

#End Region

#Region "Collection methods"
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ShippingCharge
        Get
            ' The appropriate item is retrieved from the List object and
            ' explicitly cast to the ShippingCharge type, then returned to the 
            ' caller.
            If nIndex >= 0 And nIndex < List.Count Then
                Return CType(List.Item(nIndex), ShippingCharge)
            Else
                ' An index below zero, or at or past Count, yields Nothing rather than an
                ' exception, so callers must test the result. For example, Item(0) on an empty
                ' collection returns Nothing.
                Return Nothing
            End If
        End Get

    End Property


    ' The Add method is implemented to enforce strong typing on the
    ' ShippingCharges collection. Rather than have the return value (an object)
    ' which normally is a smain type anyone can use, we will be 
    ' explicitly casting to the appropriate type. Consequently this method
    ' will now only take a variable of that type.
    Public Sub Add(ByVal oObject As ShippingCharge)
        ' No check is made against existing entries here, so a charge for an order line that is
        ' already listed is simply appended as another item.
        List.Add(oObject)
    End Sub

    ''' <summary>
    ''' Builds an empty collection that holds only a business context. No order master is stored and
    ''' no calculation runs.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New()

        _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal oMaster As IOrderMaster)
        ' Chains to the org-only constructor with the ids from the order's own business context,
        ' so every rate lookup uses the same organisation and unit as the order.
        MyClass.New(oMaster.Container.BusinessContext.OrgId, oMaster.Container.BusinessContext.OrgUnitId)
        _BaseCurrencyCode = oMaster.BaseCurrency
        _OrderMaster = oMaster

        ' Must run last, after _BaseCurrencyCode and _OrderMaster are set, because the calculation
        ' reads both.
        Me.CalculateShippingChargesForOrderDetails()

    End Sub

    Public Sub New(ByVal oMaster As IOrderMaster, ByVal boolIgnorePayments As Boolean)
        MyClass.New(oMaster.Container.BusinessContext.OrgId, oMaster.Container.BusinessContext.OrgUnitId)
        ' Set before the calculation because CreateShippingCharges decides from this flag whether
        ' the payments_flag column exists at all.
        _boolIgnorePayments = boolIgnorePayments
        _BaseCurrencyCode = oMaster.BaseCurrency
        _OrderMaster = oMaster

        Me.CalculateShippingChargesForOrderDetails()

    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property BusinessContext() As BusinessContext
        Get
            Return _BusinessContext
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds the list in five passes over one working table. The first pass prices each line and
    ''' groups per-order amounts by ship via, calc code and customer. The second lowers uninvoiced
    ''' per-order charges by amounts already charged. The third assigns each line's percentage, and
    ''' the fourth splits each group's per-order amount by those percentages with a remainder fix.
    ''' The fifth sums per-line, per-order, surcharge and component amounts per line, applies
    ''' overrides, and adds ShippingCharge objects. The locals are reused across passes, so a
    ''' variable's meaning depends on the pass it is read in.
    ''' </summary>
    Private Sub CalculateShippingChargesForOrderDetails()

        Dim otblMainShipping As New DataTable
        Dim otblAmtPerShipVia As New DataTable
        Dim otblOrderAmt As New DataTable

        Dim dblBaseShipAmount As Decimal
        Dim dblActualShipAmount As Decimal
        Dim dblBaseExtendedAmt As Decimal
        Dim dblActualExtendedAmt As Decimal
        Dim dblWeight As Decimal
        Dim decActualExtendedAmount As Decimal
        Dim dblBaseShipAmount_OrderLevel As Decimal
        Dim dblActualShipAmount_OrderLevel As Decimal

        Dim dblBaseShipAmount_OrderLevel_Original As Decimal
        Dim dblActualShipAmount_OrderLevel_Original As Decimal

        Dim strCustomer As String
        Dim strShipVia As String
        Dim strShipCalcCode As String
        Dim strWaiveShipping As String
        Dim decOrderDateTotalWeight As Decimal
        Dim dblSubStandardBaseShipAmt_OrderLevel As Decimal
        Dim dblSubStandardActualShipAmt_OrderLevel As Decimal
        Dim dblBaseSpaceCredit As Decimal
        Dim dblTotalSurcharge_Orderline As Decimal
        Dim dblTotalOverride_Orderline As Decimal
        Dim decTotalQuantity As Decimal
        Dim decTotalZeroOrderQty As Decimal
        Dim decActualSurchargeAmt As Decimal
        Dim intOldOrderlineNo As Integer = 0

        Dim intCounter As Integer

        Dim dblTotalAmount As Decimal

        Dim charManualShipping As Char
        ' Zero rows also covers the case where no detail qualified and the table was returned with
        ' no columns at all. In either case the collection stays empty.
        otblMainShipping = CreateShippingCharges()
        If otblMainShipping.Rows.Count = 0 Then Exit Sub

        ' Starts an empty table with one row per ship-via, calc code and customer group.
        ' BuildPerOrderRs adds or updates a group's row as each line is priced.
        otblAmtPerShipVia = CreatePerOrderRs()

        ' First pass: prices each line that has a ship via and a calc code, is not waived and is
        ' not manual. Every other row keeps the zero per-line and per-order amounts set in
        ' CreateShippingCharges.
        For intCounter = 0 To otblMainShipping.Rows.Count - 1
            strShipVia = NVLString(otblMainShipping.Rows(intCounter)("ship_via_code"))
            strShipCalcCode = NVLString(otblMainShipping.Rows(intCounter)("shipping_calculation_code"))
            ' A CType to Char keeps only the first character, so the flags compare as single
            ' letters against "N".
            strWaiveShipping = CType(NVLString(otblMainShipping.Rows(intCounter)("waive_shipping_flag")), Char)
            charManualShipping = CType(NVLString(otblMainShipping.Rows(intCounter)("manual_ship_flag")), Char)

            If String.IsNullOrEmpty(strShipVia) = False AndAlso String.IsNullOrEmpty(strShipCalcCode) = False Then
                If StringsEqual(strWaiveShipping, "N") Then

                    If StringsEqual(charManualShipping, "N") Then
                        Dim charPaymentsExist As Char
                        Dim intProductId As Long
                        Dim strLineOrderNo As String
                        Dim intOrderLineNo As Integer
                        Dim strInvoiceNo As String

                        intProductId = CType(otblMainShipping.Rows(intCounter)("Product_Id"), Long)
                        strLineOrderNo = CType(otblMainShipping.Rows(intCounter)("order_no"), String)
                        intOrderLineNo = CType(otblMainShipping.Rows(intCounter)("order_line_no"), Integer)
                        strInvoiceNo = NVLString(otblMainShipping.Rows(intCounter)("invoice_no"))

                        ' The customer key is master and sub id joined with no separator.
                        ' SetPercentageForLine and the split pass build the same form when they
                        ' match rows to groups, while GetTotalsForOrder takes the "master|sub"
                        ' form.
                        strCustomer = CStr(otblMainShipping.Rows(intCounter)("ship_master_customer_id") & otblMainShipping.Rows(intCounter)("ship_sub_customer_id"))


                        Dim strShipToCountry As String
                        strShipToCountry = NVLString(otblMainShipping.Rows(intCounter)("ShipTo_country_code"))
                        Dim strShipSubsystem As String
                        strShipSubsystem = CStr(otblMainShipping.Rows(intCounter)("Subsystem"))
                        Dim strOrg_ID As String
                        strOrg_ID = CStr(otblMainShipping.Rows(intCounter)("Org_ID"))
                        Dim strOrg_Unit_ID As String
                        strOrg_Unit_ID = CStr(otblMainShipping.Rows(intCounter)("Org_Unit_ID"))

                        If Not _boolIgnorePayments Then
                            ' Read only when payments are honoured, since otherwise the
                            ' payments_flag column does not exist.
                            charPaymentsExist = CType(NVLString(otblMainShipping.Rows(intCounter)("payments_flag")), Char)
                        End If

                        ' Despite their names, these locals hold amounts. dblWeight is the base
                        ' extended amount, dblBaseExtendedAmt the base adjustment,
                        ' dblBaseShipAmount the base trade-for-service amount and
                        ' dblTotalOverride_Orderline the actual space credit.
                        dblWeight = CDec(otblMainShipping.Rows(intCounter)("base_extended_amount"))
                        decActualExtendedAmount = CDec(otblMainShipping.Rows(intCounter)("actual_extended_amount"))

                        dblBaseExtendedAmt = CDec(otblMainShipping.Rows(intCounter)("base_adjustment"))
                        dblActualExtendedAmt = CDec(otblMainShipping.Rows(intCounter)("actual_adjustment"))

                        dblBaseSpaceCredit = CDec(otblMainShipping.Rows(intCounter)("base_space_credit_amount"))
                        dblTotalOverride_Orderline = CDec(otblMainShipping.Rows(intCounter)("actual_space_credit_amount"))

                        dblBaseShipAmount = CDec(otblMainShipping.Rows(intCounter)("base_trade_for_service_amount"))
                        dblActualShipAmount = CDec(otblMainShipping.Rows(intCounter)("actual_trade_for_service_amount"))

                        Dim dtOrderDate As Date
                        Dim intQty As Integer
                        Dim decXRate As Decimal
                        Dim strCurrencyCode As String
                        Dim decUnitWeight As Decimal
                        dtOrderDate = CType(otblMainShipping.Rows(intCounter)("order_date"), Date)
                        intQty = CType(otblMainShipping.Rows(intCounter)("order_qty"), Integer)
                        decXRate = CDec(otblMainShipping.Rows(intCounter)("XRate"))
                        strCurrencyCode = CStr(otblMainShipping.Rows(intCounter)("Currency_Code"))
                        decUnitWeight = CType(otblMainShipping.Rows(intCounter)("Weight"), Decimal)
                        ' Schedule pricing picks its band from the whole group's totals, not from
                        ' the single line.
                        If strShipCalcCode = "BY_SCHEDULE" Then

                            ' Sums over every non-waived, non-manual line of the same ship via,
                            ' calc code and customer, invoiced lines included. Only the first line
                            ' of a group scans the table; later lines read the cached sums.
                            GetTotalsForOrder(False, otblMainShipping, strShipCalcCode, strShipVia, String.Format("{0}|{1}", otblMainShipping.Rows(intCounter)("ship_master_customer_id"), otblMainShipping.Rows(intCounter)("ship_sub_customer_id")), _
                                                decOrderDateTotalWeight, dblSubStandardBaseShipAmt_OrderLevel, dblSubStandardActualShipAmt_OrderLevel, decTotalQuantity, decTotalZeroOrderQty)

                        Else
                            ' Other methods use the line's own net amount, meaning extended plus
                            ' adjustment minus trade-for-service minus space credit. For example,
                            ' 100 + (-10) - 5 - 0 gives 85.
                            dblSubStandardBaseShipAmt_OrderLevel = dblWeight + dblBaseExtendedAmt - dblBaseShipAmount - dblBaseSpaceCredit
                            dblSubStandardActualShipAmt_OrderLevel = decActualExtendedAmount + dblActualExtendedAmt - dblActualShipAmount - dblTotalOverride_Orderline

                        End If
                        ' The two adjustment arguments are adjustment minus trade-for-service
                        ' minus space credit. BY_SCHEDULE adds them back to the extended amounts,
                        ' so its percentage applies to this line's own net while its band is
                        ' chosen from the group total.
                        otblOrderAmt = Me.GetShippingChargesPerOrderLine(strShipVia, strShipToCountry, dblSubStandardBaseShipAmt_OrderLevel, dblSubStandardActualShipAmt_OrderLevel, dblBaseExtendedAmt - dblBaseShipAmount - dblBaseSpaceCredit, dblActualExtendedAmt - dblActualShipAmount - dblTotalOverride_Orderline, intQty, strShipCalcCode, strShipSubsystem, dtOrderDate, decXRate, strCurrencyCode, decOrderDateTotalWeight, decUnitWeight, dblWeight, decActualExtendedAmount)

                        ' Rates from FLAT_RATE, BY_WEIGHT and BY_PRICE never set
                        ' schedule_by_wieght, so DBNull is read as False. Only the first line of a
                        ' group fixes the group's schedule flag; later lines overwrite only its
                        ' order amounts.
                        Me.BuildPerOrderRs(ptblAmtPerShipVia:=otblAmtPerShipVia, pstrShipViaCode:=strShipVia, pdblBaseOrderAmt:=CDbl(otblOrderAmt.Rows(0)("base_shipping_charge_perorder")), pdblActualOrderAmt:=CDbl(otblOrderAmt.Rows(0)("actual_shipping_charge_perorder")), pstrShipCalcCode:=strShipCalcCode, pstrCustomer:=strCustomer, pstrScheduleByWieght:=CBool(IIf(otblOrderAmt.Rows(0)("schedule_by_wieght") Is DBNull.Value, False, otblOrderAmt.Rows(0)("schedule_by_wieght"))))

                        ' Only inventory lines get priced amounts, because
                        ' GetShippingChargesPerOrderLine returns zeros for any other subsystem.
                        If strShipSubsystem = "INV" Then
                            If strShipCalcCode = "OVERRIDE" Then
                                otblMainShipping.Rows(intCounter)("base_ship_amt_perline") = otblMainShipping.Rows(intCounter)("override_amount")
                                ' The override is a per-line amount that is not multiplied by
                                ' quantity. For example, an override of 12 at XRate 0.9 gives an
                                ' actual per-line charge of 10.80 after currency rounding.
                                otblMainShipping.Rows(intCounter)("actual_ship_amt_perline") = Currency.Round(CDec(otblMainShipping.Rows(intCounter)("override_amount")) * CDec(otblMainShipping.Rows(intCounter)("XRate")), CStr(otblMainShipping.Rows(intCounter)("Currency_Code")))

                            Else


                                ' A rate row that left a column unset comes back as DBNull, which
                                ' is stored as 0.
                                otblMainShipping.Rows(intCounter)("base_ship_amt_perline") = IIf(otblOrderAmt.Rows(0)("base_shipping_charge_perline") Is DBNull.Value, 0, otblOrderAmt.Rows(0)("base_shipping_charge_perline"))
                                otblMainShipping.Rows(intCounter)("actual_ship_amt_perline") = IIf(otblOrderAmt.Rows(0)("actual_shipping_charge_perline") Is DBNull.Value, 0, otblOrderAmt.Rows(0)("actual_shipping_charge_perline"))
                                ' Only uninvoiced lines take the per-order charge. An invoiced
                                ' line keeps a zero per-order amount, so it gets no share when the
                                ' order-level charge is split.
                                If String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("INVOICE_NO"))) Then
                                    otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") = IIf(otblOrderAmt.Rows(0)("base_shipping_charge_perorder") Is DBNull.Value, 0, otblOrderAmt.Rows(0)("base_shipping_charge_perorder"))
                                    otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder") = IIf(otblOrderAmt.Rows(0)("actual_shipping_charge_perorder") Is DBNull.Value, 0, otblOrderAmt.Rows(0)("actual_shipping_charge_perorder"))
                                Else
                                    ' intOldOrderlineNo is still 0 here, so the invoiced line's
                                    ' per-line charge is subtracted from the base_ship_amount of
                                    ' the first row in the table. The same applies to the actual
                                    ' amount below.
                                    otblMainShipping.Rows(intOldOrderlineNo)("base_ship_amount") = otblMainShipping.Rows(intOldOrderlineNo)("base_ship_amount") - otblMainShipping.Rows(intCounter)("base_ship_amt_perline")

                                    otblMainShipping.Rows(intOldOrderlineNo)("actual_ship_amount") = otblMainShipping.Rows(intOldOrderlineNo)("actual_ship_amount") - otblMainShipping.Rows(intCounter)("actual_ship_amt_perline")
                                End If
                            End If

                        ElseIf strShipCalcCode = "OVERRIDE" Then

                            ' For non-inventory lines the override is moved into surcharge_amount,
                            ' which the final pass multiplies by quantity. For example, an
                            ' override of 3 with quantity 4 adds 12.
                            otblMainShipping.Rows(intCounter)("surcharge_amount") = otblMainShipping.Rows(intCounter)("override_amount")

                        End If

                    End If

                End If

            End If

        Next

        ' Second pass. It runs only when the first row of the table is not waived, because
        ' intOldOrderlineNo is still 0.
        If StringsEqual(CStr(otblMainShipping.Rows(intOldOrderlineNo)("waive_shipping_flag")), "N") Then
            ' The sum starts from the shipping already recorded on BY_SCHEDULE and BY_PRICE lines
            ' that are paid or invoiced.
            dblTotalAmount = 0
            dblBaseShipAmount_OrderLevel = 0
            For intCounter = 0 To otblMainShipping.Rows.Count - 1
                Dim strTempShippingCalcCode As String = CStr(otblMainShipping.Rows(intCounter)("shipping_calculation_code"))
                If StringInArr(strTempShippingCalcCode, "BY_SCHEDULE", "BY_PRICE") Then
                    ' The empty Then branch lets a paid line fall through to the sum. An unpaid,
                    ' uninvoiced line is skipped, and an invoiced line also reaches the sum.
                    If Not _boolIgnorePayments AndAlso StringsEqual(CStr(otblMainShipping.Rows(intCounter)("Payments_Flag")), "Y") Then
                    ElseIf String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("INVOICE_NO"))) Then
                        Continue For
                    End If

                    dblTotalAmount = CDec(dblTotalAmount + otblMainShipping.Rows(intCounter)("base_ship_amount"))
                End If

            Next
            ' Each uninvoiced schedule or price line has its per-order charge lowered by what was
            ' already charged, so the order-level fee is not collected twice.
            If dblTotalAmount > 0 Then
                For intCounter = 0 To otblMainShipping.Rows.Count - 1
                    Dim strTempShippingCalcCode As String = CStr(otblMainShipping.Rows(intCounter)("shipping_calculation_code"))
                    If StringInArr(strTempShippingCalcCode, "BY_SCHEDULE", "BY_PRICE") Then

                        If String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("INVOICE_NO"))) = False Then
                            Continue For
                        End If

                        ' The reduction is floored at zero. With a per-order charge of 10 and 4
                        ' already charged, 6 remains; with 12 already charged, nothing remains.
                        If dblTotalAmount >= otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") Then
                            dblBaseShipAmount_OrderLevel = 0
                        Else
                            dblBaseShipAmount_OrderLevel = CDec(otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") - dblTotalAmount)
                        End If

                        otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") = dblBaseShipAmount_OrderLevel
                        ' The actual per-order amount is recomputed from the reduced base amount
                        ' and the line's XRate, then rounded in the line's currency.
                        otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder") = Currency.Round(dblBaseShipAmount_OrderLevel * CDec(otblMainShipping.Rows(intCounter)("XRate")), CStr(otblMainShipping.Rows(intCounter)("Currency_Code")))

                    End If

                Next
            End If

            otblMainShipping.AcceptChanges()
        End If

        Dim dtAllCodes As New DataTable
        Dim strOrderNo As String = String.Empty
        Dim strCombinedCustomers As String = String.Empty
        Dim intNewOrderlineNo As Integer

        ' Percentages must be set before the split pass, because that pass multiplies each group's
        ' per-order amount by line_percentage.
        SetPercentageForLine(otblAmtPerShipVia, otblMainShipping)

        ' Fourth pass, for each group: a forward pass gives every matching line its rounded share
        ' and keeps a running sum, then a backward pass puts the rounding remainder on one line.
        For intCustCounter As Integer = 0 To otblAmtPerShipVia.Rows.Count - 1
            For intCounter = 0 To otblMainShipping.Rows.Count - 1
                If String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("INVOICE_NO"))) Then

                    strCombinedCustomers = CStr(otblMainShipping.Rows(intCounter)("ship_master_customer_id") & otblMainShipping.Rows(intCounter)("ship_sub_customer_id"))
                    strShipVia = NVLString(otblMainShipping.Rows(intCounter)("ship_via_code"))
                    strShipCalcCode = NVLString(otblMainShipping.Rows(intCounter)("shipping_calculation_code"))


                    dblBaseShipAmount_OrderLevel_Original = CDec(otblMainShipping.Rows(intCounter)("base_Ship_Amt_PerLine"))
                    dblActualShipAmount_OrderLevel_Original = CDec(otblMainShipping.Rows(intCounter)("actual_Ship_Amt_PerLine"))
                    dblBaseShipAmount_OrderLevel = CDec(otblMainShipping.Rows(intCounter)("base_ship_amt_perorder"))
                    dblActualShipAmount_OrderLevel = CDec(otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder"))
                    dblTotalSurcharge_Orderline = CDec(otblMainShipping.Rows(intCounter)("surcharge_amount"))

                    ' A row joins the group only if it carries some positive per-line, per-order
                    ' or surcharge amount. Rows with nothing to charge keep their values.
                    If otblAmtPerShipVia.Rows(intCustCounter)("ship_via_code") = strShipVia And _
                                        otblAmtPerShipVia.Rows(intCustCounter)("ship_calculation_code") = strShipCalcCode And _
                                        otblAmtPerShipVia.Rows(intCustCounter)("ship_customer") = strCombinedCustomers And _
                                        (((dblActualShipAmount_OrderLevel_Original > 0 OrElse dblBaseShipAmount_OrderLevel_Original > 0 OrElse dblTotalSurcharge_Orderline > 0) Or dblBaseShipAmount_OrderLevel > 0) OrElse dblActualShipAmount_OrderLevel > 0) Then

                        ' For schedule and price groups, the group amount is replaced by this
                        ' row's per-order amount, which already reflects the second-pass
                        ' reduction. That value is the one split for this row.
                        If StringInArr(strShipCalcCode, "BY_SCHEDULE", "BY_PRICE") Then
                            otblAmtPerShipVia.Rows(intCustCounter)("base_order_amount") = dblBaseShipAmount_OrderLevel
                            otblAmtPerShipVia.Rows(intCustCounter)("actual_order_amount") = dblActualShipAmount_OrderLevel
                        End If

                        If StringsEqual(CStr(otblMainShipping.Rows(intCounter)("waive_shipping_flag")), "N") Then
                            If _boolIgnorePayments OrElse StringsEqual(CStr(otblMainShipping.Rows(intCounter)("payments_flag")), "N") Then
                                If String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("invoice_no"))) Then
                                    ' Only rows that already had a positive per-order charge get a
                                    ' share. The test uses the value read from the row before the
                                    ' group amount was written, and a share of 10.00 at 25 percent
                                    ' becomes 2.50.
                                    If dblBaseShipAmount_OrderLevel > 0 Then
                                        otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") = Math.Round((otblAmtPerShipVia.Rows(intCustCounter)("base_order_amount") * otblMainShipping.Rows(intCounter)("line_percentage")) / 100, 2)
                                        ' The running sum of rounded shares is compared with the
                                        ' group amount in the backward pass. It starts at 0
                                        ' because BuildPerOrderRs creates each group row that way.
                                        otblAmtPerShipVia.Rows(intCustCounter)("base_last_line_correction") = otblAmtPerShipVia.Rows(intCustCounter)("base_last_line_correction") + otblMainShipping.Rows(intCounter)("base_ship_amt_perorder")
                                    End If


                                    If dblActualShipAmount_OrderLevel > 0 Then
                                        otblMainShipping.Rows(intCounter)("Actual_ship_amt_perorder") = Math.Round((otblAmtPerShipVia.Rows(intCustCounter)("actual_order_amount") * otblMainShipping.Rows(intCounter)("line_percentage")) / 100, 2)
                                        otblAmtPerShipVia.Rows(intCustCounter)("Actual_last_line_correction") = otblAmtPerShipVia.Rows(intCustCounter)("actual_last_line_correction") + otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder")
                                    End If

                                    strOrderNo = CStr(otblMainShipping.Rows(intCounter)("order_no"))
                                    intNewOrderlineNo = CType(otblMainShipping.Rows(intCounter)("order_line_no"), Integer)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Scanning from the end, the last matching row with a positive per-order charge takes
            ' the difference between the group amount and the shares already given. For example,
            ' 10.00 over three lines of 33.333 percent gives 3.33 each, and the last line becomes
            ' 3.34.
            For intCounter = otblMainShipping.Rows.Count - 1 To 0 Step -1
                strCombinedCustomers = CStr(otblMainShipping.Rows(intCounter)("ship_master_customer_id") & otblMainShipping.Rows(intCounter)("ship_sub_customer_id"))
                strShipVia = NVLString(otblMainShipping.Rows(intCounter)("ship_via_code"))
                strShipCalcCode = NVLString(otblMainShipping.Rows(intCounter)("shipping_calculation_code"))
                If otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") > 0 AndAlso _
                                        otblAmtPerShipVia.Rows(intCustCounter)("ship_via_code") = strShipVia AndAlso _
                                        otblAmtPerShipVia.Rows(intCustCounter)("ship_calculation_code") = strShipCalcCode AndAlso _
                                        otblAmtPerShipVia.Rows(intCustCounter)("ship_customer") = strCombinedCustomers Then
                    otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") = otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") + _
                                                                                ((otblAmtPerShipVia.Rows(intCustCounter)("base_order_amount") - _
                                                                                  otblAmtPerShipVia.Rows(intCustCounter)("base_last_line_correction")))

                    otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder") = otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder") + _
                                                                                   ((otblAmtPerShipVia.Rows(intCustCounter)("actual_order_amount") - _
                                                                                     otblAmtPerShipVia.Rows(intCustCounter)("actual_last_line_correction")))

                    Exit For
                End If
            Next

        Next

        ' Fifth pass. A row is charged if it is uninvoiced and valid, or if one of its component
        ' lines was removed. Every other row is skipped and gets no ShippingCharge.
        For intCounter = 0 To otblMainShipping.Rows.Count - 1
            If (String.IsNullOrEmpty(CStr(otblMainShipping.Rows(intCounter)("INVOICE_NO"))) AndAlso otblMainShipping.Rows(intCounter)("is_line_valid") = True) OrElse IsComponentRemoved(CInt(otblMainShipping.Rows(intCounter)("Order_line_no"))) Then
                ' Component lines carry no charge of their own. Their amounts are added into the
                ' parent line through GetAllComponentsShipTotal instead.
                If (otblMainShipping.Rows(intCounter)("line_type_code") = "IC") Then
                    dblBaseShipAmount = 0
                    dblActualShipAmount = 0
                    dblTotalSurcharge_Orderline = 0
                    decActualSurchargeAmt = 0
                Else
                    Dim dblTempBaseShipAmount_Component As Decimal = 0
                    Dim dblTempActualShipAmount_Component As Decimal = 0
                    ' Despite the names, the *_OrderLevel locals now hold the row's per-line
                    ' amounts and the SubStandard locals hold its per-order amounts. DBNull is
                    ' read as 0.
                    dblBaseShipAmount_OrderLevel = CDec(IIf(otblMainShipping.Rows(intCounter)("base_ship_amt_perline") Is DBNull.Value, 0, otblMainShipping.Rows(intCounter)("base_ship_amt_perline")))
                    dblSubStandardBaseShipAmt_OrderLevel = CDec(IIf(otblMainShipping.Rows(intCounter)("base_ship_amt_perorder") Is DBNull.Value, 0, otblMainShipping.Rows(intCounter)("base_ship_amt_perorder")))
                    dblActualShipAmount_OrderLevel = CDec(IIf(otblMainShipping.Rows(intCounter)("actual_ship_amt_perline") Is DBNull.Value, 0, otblMainShipping.Rows(intCounter)("actual_ship_amt_perline")))
                    dblSubStandardActualShipAmt_OrderLevel = CDec(IIf(otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder") Is DBNull.Value, 0, otblMainShipping.Rows(intCounter)("actual_ship_amt_perorder")))
                    ' surcharge_amount is a per-unit amount. For example, 1.50 with quantity 4
                    ' gives 6.00, and at XRate 1.2 the actual surcharge is 7.20.
                    dblTotalSurcharge_Orderline = CDec(IIf(otblMainShipping.Rows(intCounter)("surcharge_amount") Is DBNull.Value, 0, otblMainShipping.Rows(intCounter)("surcharge_amount") * otblMainShipping.Rows(intCounter)("order_qty")))

                    decActualSurchargeAmt = CDec(dblTotalSurcharge_Orderline * otblMainShipping.Rows(intCounter)("XRate"))

                    ' Adds the per-line, per-order and surcharge amounts of every component below
                    ' this line, at any depth. Both accumulators start at 0 for each line.
                    GetAllComponentsShipTotal(otblMainShipping, CInt(otblMainShipping.Rows(intCounter)("order_line_no")), dblTempBaseShipAmount_Component, dblTempActualShipAmount_Component)

                    dblBaseShipAmount = dblSubStandardBaseShipAmt_OrderLevel + dblBaseShipAmount_OrderLevel + dblTotalSurcharge_Orderline + dblTempBaseShipAmount_Component
                    ' The actual total converts the surcharge with the line's XRate, while the
                    ' per-line and per-order parts are already actual amounts.
                    dblActualShipAmount = dblSubStandardActualShipAmt_OrderLevel + dblActualShipAmount_OrderLevel + (dblTotalSurcharge_Orderline * otblMainShipping.Rows(intCounter)("XRate")) + dblTempActualShipAmount_Component

                    dblActualShipAmount = Currency.Round(dblActualShipAmount, CStr(otblMainShipping.Rows(intCounter)("Currency_Code")))
                End If
            Else
                Continue For
            End If

            ' A manual line keeps the ship amounts already on the order detail instead of the
            ' computed ones.
            If otblMainShipping.Rows(intCounter)("manual_ship_flag") = "Y" Then
                dblBaseShipAmount = CDec(otblMainShipping.Rows(intCounter)("base_ship_amount"))
                dblActualShipAmount = CDec(otblMainShipping.Rows(intCounter)("actual_ship_amount"))
            End If

            ' A paid line, or a line that is shipped, cancelled, returned or still in status P
            ' from before, keeps its original ship amounts. The payment test applies only when the
            ' payments_flag column exists.
            If Not _boolIgnorePayments Then
                If (Not otblMainShipping.Rows(intCounter)("payments_flag") Is DBNull.Value AndAlso otblMainShipping.Rows(intCounter)("payments_flag") = "Y") OrElse
                    otblMainShipping.Rows(intCounter)("fulfill_status_code") = "S" OrElse
                    (otblMainShipping.Rows(intCounter)("fulfill_status_code") = "P" AndAlso otblMainShipping.Rows(intCounter)("old_fulfill_status_code") = "P") OrElse
                    otblMainShipping.Rows(intCounter)("fulfill_status_code") = "X" OrElse
                    otblMainShipping.Rows(intCounter)("line_status_code") = "R" OrElse
                    otblMainShipping.Rows(intCounter)("line_status_code") = "C" Then
                    dblBaseShipAmount = CDec(otblMainShipping.Rows(intCounter)("original_base_ship_amount"))
                    dblActualShipAmount = CDec(otblMainShipping.Rows(intCounter)("original_actual_ship_amount"))
                End If
            Else
                If otblMainShipping.Rows(intCounter)("fulfill_status_code") = "S" OrElse
                    (otblMainShipping.Rows(intCounter)("fulfill_status_code") = "P" AndAlso otblMainShipping.Rows(intCounter)("old_fulfill_status_code") = "P") OrElse
                    otblMainShipping.Rows(intCounter)("fulfill_status_code") = "X" OrElse
                    otblMainShipping.Rows(intCounter)("line_status_code") = "R" OrElse
                    otblMainShipping.Rows(intCounter)("line_status_code") = "C" Then
                    dblBaseShipAmount = CDec(otblMainShipping.Rows(intCounter)("original_base_ship_amount"))
                    dblActualShipAmount = CDec(otblMainShipping.Rows(intCounter)("original_actual_ship_amount"))
                End If
            End If
            ' Base amounts are rounded in the base currency and actual amounts in the line's own
            ' currency.
            dblBaseShipAmount = Currency.Round(dblBaseShipAmount, _BaseCurrencyCode)
            dblActualShipAmount = Currency.Round(dblActualShipAmount, CStr(otblMainShipping.Rows(intCounter)("Currency_Code")))

            ' One charge is added per row that reached this point, in the same order as the rows
            ' of the working table.
            List.Add(New ShippingCharge(CStr(otblMainShipping.Rows(intCounter)("order_no")), CInt(otblMainShipping.Rows(intCounter)("order_line_no")), dblBaseShipAmount, dblActualShipAmount, dblTotalSurcharge_Orderline, decActualSurchargeAmt))
        Next

    End Sub

    ''' <summary>
    ''' Reports whether any component line below the given line has been deleted or newly cancelled,
    ''' at any depth. The final pass uses this to recharge a parent that would otherwise be skipped.
    ''' </summary>
    Private Function IsComponentRemoved(ByVal intOrderLineNumber As Integer) As Boolean
        Dim tblRemovedItems As DataTable
        Dim htFieldCritera As Specialized.ListDictionary = New Specialized.ListDictionary
        Dim blnRemoved As Boolean
        Dim oDetail As OrderDetail
        Dim pke As Array

        ' GetChanges with the Deleted state returns only deleted rows, or Nothing when there are
        ' none.
        tblRemovedItems = _OrderMaster.Details.Dataset.Tables("ORDER_DETAIL").GetChanges(DataRowState.Deleted)


        If tblRemovedItems IsNot Nothing Then
            ' Selecting with DataViewRowState.Deleted reads the deleted rows' original values.
            ' This finds removed component lines that point at this line, excluding the line
            ' itself.
            Dim dtr() As DataRow = tblRemovedItems.Select("line_type_code = 'IC' AND order_line_no <> " & intOrderLineNumber & " AND related_line_no = " & intOrderLineNumber, String.Empty, DataViewRowState.Deleted)
            If dtr IsNot Nothing AndAlso dtr.Length > 0 Then
                blnRemoved = True
                Return blnRemoved
            End If
        End If

        htFieldCritera.Add("LineTypeCode", "IC")
        htFieldCritera.Add("RelatedLineNumber", intOrderLineNumber)

        ' Finds the live component details whose related line number is this line.
        pke = _OrderMaster.Details.FindAll(htFieldCritera)
        For Each bo As IOrderDetail In pke
            oDetail = CType(bo, OrderDetail)
            ' A newly cancelled component has status C now but did not have it originally. A
            ' component that was already cancelled before this edit does not count.
            If Not oDetail.OrderLineNumber = intOrderLineNumber AndAlso StringsEqual(oDetail.LineStatusCodeString, "C") AndAlso
                Not StringsEqual(CStr(oDetail.GetOriginalPropertyValue("LineStatusCode")), "C") Then
                blnRemoved = True
                Exit For
            End If
            ' Recurses into each component's own components. The first removal found anywhere ends
            ' the search.
            If Not oDetail.OrderLineNumber = intOrderLineNumber AndAlso IsComponentRemoved(oDetail.OrderLineNumber) Then
                blnRemoved = True
                Exit For
            End If
        Next

        Return blnRemoved
    End Function
    ''' <summary>
    ''' Adds the amounts of every component row below the given line, depth-first, into the ByRef
    ''' accumulators. They are never reset here, so the caller must pass them in at zero.
    ''' </summary>
    Private Sub GetAllComponentsShipTotal(ByVal ShippingAmtTable As DataTable, ByVal OrderLineNumber As Integer,
                                    ByRef BaseAmount As Decimal, ByRef ActualAmount As Decimal)

        Dim drCollection() As DataRow = ShippingAmtTable.Select("line_type_code = 'IC' AND order_line_no <> " & OrderLineNumber & " AND related_line_no = " & OrderLineNumber)

        For Each row As DataRow In drCollection

            ' Each component contributes per-line plus per-order plus surcharge times quantity.
            ' For example, 2 + 0 + 0.50 × 4 adds 4. The actual sum adds the same unconverted
            ' surcharge term.
            BaseAmount = BaseAmount + row("base_ship_amt_perline") + row("base_ship_amt_perorder") + (row("surcharge_amount") * row("order_qty"))
            ActualAmount = ActualAmount + row("actual_ship_amt_perline") + row("actual_ship_amt_perorder") + (row("surcharge_amount") * row("order_qty"))
            ' Repeats the scan for this component's own components, so amounts from nested
            ' components also reach the top parent.
            GetAllComponentsShipTotal(ShippingAmtTable, CType(row("order_line_no"), Integer), BaseAmount, ActualAmount)
        Next
    End Sub

    ''' <summary>
    ''' Returns five sums for one group of lines: total weight, base and actual net amounts, total
    ''' quantity and the quantity on zero-net lines. Only non-waived, non-manual rows count,
    ''' optionally uninvoiced ones only. Results are cached per group and per mode on first call.
    ''' The columns summed are never written during the calculation, so cached values stay
    ''' consistent with the table.
    ''' </summary>
    Public Sub GetTotalsForOrder(ByVal CheckUnInvoicedLineOnly As Boolean, ByVal otblMainShipping As DataTable, ByVal ShipCalcCode As String, ByVal ShipViaCode As String, ByVal Customer As String,
                                     ByRef TotalWeight As Decimal, ByRef BaseTotalAmount As Decimal, ByRef ActualTotalAmount As Decimal, ByRef TotalQty As Decimal, ByRef TotalZeroOrderQty As Decimal)

        Dim decBaseAmount As Decimal = 0
        Dim decActualAmount As Decimal = 0
        Dim strCustomers() As String


        Dim strCustomerId As String
        Dim intSubCcustomerid As Integer


        ' Customer must be in "master|sub" form, because a value without "|" has no second
        ' element. A sub id that does not parse leaves 0.
        strCustomers = Customer.Split(CChar("|"))
        strCustomerId = strCustomers(0)
        Integer.TryParse(strCustomers(1), intSubCcustomerid)
        Dim strHashkey As String
        Dim ht As Hashtable

        Dim rowFound As DataRow
        ' All outputs are reset first, so values passed in by the caller never leak into the
        ' result.
        TotalWeight = 0
        BaseTotalAmount = 0
        ActualTotalAmount = 0
        TotalQty = 0
        TotalZeroOrderQty = 0

        strHashkey = ShipViaCode & "-" & ShipCalcCode & "-" & Customer
        ' Choosing the cache by mode keeps all-lines sums and uninvoiced-only sums for the same
        ' group apart.
        If CheckUnInvoicedLineOnly = False Then
            ht = _Totals
        Else
            ht = _TotalsUninvoced
        End If

        ' The five keys are always added together, so finding "-WEIGHT" means the other four are
        ' present.
        If ht.ContainsKey(strHashkey & "-WEIGHT") Then
            TotalWeight = CDec(ht(strHashkey & "-WEIGHT"))
            BaseTotalAmount = CDec(ht(strHashkey & "-BASEAMOUNT"))
            ActualTotalAmount = CDec(ht(strHashkey & "-ACTUALAMOUNT"))
            TotalQty = CDec(ht(strHashkey & "-TotalQuantity"))
            TotalZeroOrderQty = CDec(ht(strHashkey & "-TotalZeroOrderQty"))
        Else

            ' The customer values are placed into a DataTable filter, so the master id is compared
            ' as text and the sub id as a number.
            For Each rowFound In otblMainShipping.Select(String.Format("ship_via_code = '{0}' and shipping_calculation_code = '{1}' and ship_master_customer_id='{2}' and ship_sub_customer_id={3} and waive_shipping_flag='N' AND manual_ship_flag = 'N'", ShipViaCode, ShipCalcCode, strCustomerId, intSubCcustomerid.ToString))
                If CheckUnInvoicedLineOnly = True Then
                    If String.IsNullOrEmpty(CStr(rowFound("invoice_no"))) = False Then
                        Continue For
                    End If
                End If

                ' Weight is unit weight times quantity. For example, 2.5 × 4 adds 10.
                TotalWeight = CDec(TotalWeight + rowFound("Weight") * rowFound("order_qty"))
                ' Net base amount is extended plus adjustment minus trade-for-service minus space
                ' credit, the same net used when pricing non-schedule lines.
                decBaseAmount = CDec(rowFound("base_extended_amount") + rowFound("base_adjustment") - rowFound("base_trade_for_service_amount") - rowFound("base_space_credit_amount"))
                BaseTotalAmount += decBaseAmount

                decActualAmount = CDec(rowFound("actual_extended_amount") + rowFound("actual_adjustment") - rowFound("actual_trade_for_service_amount") - rowFound("actual_space_credit_amount"))
                ActualTotalAmount += decActualAmount
                TotalQty += rowFound("order_qty")
                ' Quantities on lines whose net base amount is exactly zero are also totalled
                ' apart. SetPercentageForLine uses that sum to reserve a share for those lines.
                If decBaseAmount = 0 Then
                    TotalZeroOrderQty += rowFound("order_qty")
                End If
            Next
            ' Hashtable.Add would throw on a duplicate key. The check above ensures a group is
            ' only stored once per cache.
            ht.Add(strHashkey & "-WEIGHT", TotalWeight)
            ht.Add(strHashkey & "-BASEAMOUNT", BaseTotalAmount)
            ht.Add(strHashkey & "-ACTUALAMOUNT", ActualTotalAmount)
            ht.Add(strHashkey & "-TotalQuantity", TotalQty)
            ht.Add(strHashkey & "-TotalZeroOrderQty", TotalZeroOrderQty)
        End If
    End Sub

    ''' <summary>
    ''' Sets line_percentage on each row that belongs to a group and carries some amount. Rows
    ''' outside every group keep the default of 100 set in CreateShippingCharges. Totals come from
    ''' the uninvoiced-only cache of GetTotalsForOrder, and the rule applied depends on the group's
    ''' calc code and schedule flag.
    ''' </summary>
    Private Sub SetPercentageForLine(ByVal otblOrderAmt As DataTable, ByRef otblMainShipping As DataTable)

        Dim intCustCounter As Integer
        Dim intListCounter As Integer
        Dim strCombinedCustomers As String
        Dim decTotalAmount As Decimal
        Dim decPrice As Decimal
        Dim decTotalWeight As Decimal
        Dim decTotalQuantity As Decimal
        Dim decTotalZeroOrderQty As Decimal
        Dim intZeroDetailsCount As Integer = 0

        Dim objOrderShippingSchedules As IOrderShippingSchedules = Nothing
        Dim strCountryCode As String
        Dim strShipViaCode As String

        For intCustCounter = 0 To otblOrderAmt.Rows.Count - 1

            For intListCounter = 0 To otblMainShipping.Rows.Count - 1
                Dim rowFound As DataRow = otblMainShipping.Rows(intListCounter)

                strCombinedCustomers = CStr(rowFound("ship_master_customer_id") & rowFound("ship_sub_customer_id"))
                strCountryCode = NVLString(rowFound("ShipTo_country_code"))
                strShipViaCode = NVLString(rowFound("ship_via_code"))

                objOrderShippingSchedules = CachedApplicationData.ApplicationDataCache.OrderShippingSchedules(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, strShipViaCode, strCountryCode)

                If otblOrderAmt.Rows(intCustCounter)("ship_via_code") = CStr(NVLString(rowFound("ship_via_code"))) And
                    otblOrderAmt.Rows(intCustCounter)("ship_calculation_code") = CStr(NVLString(rowFound("shipping_calculation_code"))) And
                                        otblOrderAmt.Rows(intCustCounter)("ship_customer") = strCombinedCustomers And
                                        (rowFound("base_Ship_Amt_PerLine") > 0 OrElse rowFound("surcharge_amount") > 0 OrElse rowFound("base_ship_amt_perorder") > 0) Then


                    ' The percentage is reset to 0 first. A matching row that is waived or paid
                    ' therefore ends with no share.
                    rowFound("line_percentage") = 0

                    If StringsEqual(CStr(rowFound("waive_shipping_flag")), "N") Then
                        If _boolIgnorePayments OrElse rowFound("payments_flag") = "N" Then

                            Call GetTotalsForOrder(True, otblMainShipping, CStr(rowFound("shipping_calculation_code")), CStr(rowFound("ship_via_code")), String.Format("{0}|{1}", rowFound("ship_master_customer_id"), rowFound("ship_sub_customer_id")), decTotalWeight, decTotalAmount, decPrice, decTotalQuantity, decTotalZeroOrderQty)

                            ' Weight rule example: unit weight 2 and quantity 3 against a total
                            ' weight of 12 gives 50 percent.
                            If (otblOrderAmt.Rows(intCustCounter)("ship_calculation_code") = "BY_WEIGHT" OrElse otblOrderAmt.Rows(intCustCounter)("schedule_by_wieght")) Then
                                ' A zero total weight is replaced by 1 so the division cannot
                                ' fail. Every line then gets weight times quantity times 100.
                                If CDec(decTotalWeight) = 0 Then decTotalWeight = 1
                                rowFound("line_percentage") = (rowFound("Weight") * rowFound("order_qty") / decTotalWeight) * 100
                            ElseIf otblOrderAmt.Rows(intCustCounter)("ship_calculation_code") = "FLAT_RATE" Then

                                ' The flat-rate share divides evenly among all non-waived,
                                ' non-manual FLAT_RATE rows of the ship via, regardless of
                                ' customer or invoice. Four such rows give 25 percent each.
                                intZeroDetailsCount = otblMainShipping.Select("Ship_via_code = '" & otblOrderAmt.Rows(intCustCounter)("ship_via_code") & "' AND shipping_calculation_code = 'FLAT_RATE'" & _
                                                                              " AND waive_shipping_flag = 'N' AND manual_ship_flag = 'N' ").Count

                                rowFound("line_percentage") = (1 / intZeroDetailsCount) * 100
                            Else

                                ' A zero total amount is replaced by 1 so the divisions below
                                ' cannot fail.
                                If CDec(decTotalAmount) = 0 Then decTotalAmount = 1
                                Dim objOrderShipMaster As IOrderShippingMaster = CachedApplicationData.ApplicationDataCache.OrderShippingMaster(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, strShipViaCode, strCountryCode)
                                If objOrderShipMaster Is Nothing Then
                                    ' Falls back to the ship via's "[ALL]" country entry when the
                                    ' ship-to country has no shipping master.
                                    objOrderShipMaster = CachedApplicationData.ApplicationDataCache.OrderShippingMaster(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, strShipViaCode, "[ALL]")
                                End If
                                If StringsEqual(objOrderShipMaster.FixedShipFeeZeroLineCodeString, "BY_PRICE") Then
                                    ' Price share example: an extended amount of 30 against a
                                    ' total of 120 gives 25 percent.
                                    rowFound("line_percentage") = (rowFound("base_extended_amount") / decTotalAmount) * 100
                                Else
                                    If ((rowFound("base_extended_amount") + rowFound("base_adjustment") - rowFound("base_trade_for_service_amount") - rowFound("base_space_credit_amount"))) = 0 Then
                                        ' A zero-net line is shared by quantity. For example,
                                        ' quantity 2 of a total 10 gives 20 percent.
                                        rowFound("line_percentage") = rowFound("order_qty") * 100 / decTotalQuantity
                                    Else
                                        ' Lines with value share what the zero-net lines leave.
                                        ' With total quantity 10 and zero-net quantity 2 the
                                        ' fraction is 80, so an extended amount of 60 of 120 gets
                                        ' 40 percent.
                                        Dim decFraction As Decimal = 100 - (decTotalZeroOrderQty * 100 / decTotalQuantity)
                                        rowFound("line_percentage") = ((rowFound("base_extended_amount") / decTotalAmount) * decFraction)
                                    End If
                                End If
                            End If

                        End If
                    End If

                End If


            Next

        Next
    End Sub

    ''' <summary>
    ''' Records a group's per-order amounts. The first row matching ship via, calc code and customer
    ''' has only its order amounts overwritten, so it ends with the values of the last line priced.
    ''' With no match, a new row is added with frequency 1, both corrections at 0 and the schedule
    ''' flag.
    ''' </summary>
    Private Sub BuildPerOrderRs(ByRef ptblAmtPerShipVia As DataTable, ByVal pstrShipViaCode As String, ByVal pdblBaseOrderAmt As Double, ByVal pdblActualOrderAmt As Double, ByVal pstrShipCalcCode As String, ByVal pstrCustomer As String, ByVal pstrScheduleByWieght As Boolean)
        Dim i As Integer
        Dim rowAmt As DataRow
        Dim boolRowFound As Boolean

        For i = 0 To ptblAmtPerShipVia.Rows.Count - 1
            ' boolRowFound makes only the first matching row take the update, even if duplicates
            ' exist.
            If boolRowFound = False AndAlso (ptblAmtPerShipVia.Rows(i)("ship_via_code") = pstrShipViaCode And ptblAmtPerShipVia.Rows(i)("ship_calculation_code") = pstrShipCalcCode And ptblAmtPerShipVia.Rows(i)("ship_customer") = pstrCustomer) Then
                ptblAmtPerShipVia.Rows(i)("base_order_amount") = pdblBaseOrderAmt
                ptblAmtPerShipVia.Rows(i)("actual_order_amount") = pdblActualOrderAmt
                boolRowFound = True
            End If

        Next

        If boolRowFound = False Then
            rowAmt = ptblAmtPerShipVia.NewRow()
            rowAmt("ship_via_code") = pstrShipViaCode
            rowAmt("ship_calculation_code") = pstrShipCalcCode
            rowAmt("ship_customer") = pstrCustomer
            rowAmt("base_order_amount") = pdblBaseOrderAmt
            rowAmt("actual_order_amount") = pdblActualOrderAmt
            rowAmt("frequency") = 1
            rowAmt("base_amount_perline") = pdblBaseOrderAmt
            rowAmt("actual_amount_perline") = pdblActualOrderAmt
            rowAmt("base_last_line_correction") = 0
            rowAmt("actual_last_line_correction") = 0
            rowAmt("schedule_by_wieght") = pstrScheduleByWieght

            ptblAmtPerShipVia.Rows.Add(rowAmt)

        End If

    End Sub


    ''' <summary>
    ''' Prices one line and always returns a table with exactly one row of base and actual per-line
    ''' and per-order amounts plus the schedule-by-weight flag. Non-inventory lines, calc codes with
    ''' no case here and lookups with no valid rate all produce a zero row, so callers can read
    ''' Rows(0) without checking.
    ''' </summary>
    Private Function GetShippingChargesPerOrderLine(ByVal pstrShipViaCode As String, ByVal pstrShipToCountry As String, ByVal pnBaseExtendedAmt As Decimal, ByVal pnActualExtendedAmt As Decimal, ByVal pnBaseAdjustment As Decimal, ByVal pnActualAdjustment As Decimal, ByVal pintQty As Integer, ByVal pstrCalcMethodCode As String, ByVal pstrSubsystem As String, ByVal pdtOrderDate As Date, ByVal pnXRate As Decimal, ByVal pnCurrencyCode As String, ByVal pnTotalWeight As Decimal, ByVal pnUnitWeight As Decimal, ByVal BaseExtendedAmount As Decimal, ByVal ActualExtendedAmount As Decimal) As DataTable

        Dim ptblReturn As New DataTable
        Dim pnTotalBasePrice As Decimal
        Dim pNTotalActualPrice As Decimal
        Dim rowReturn As DataRow


        pnTotalBasePrice = pnBaseExtendedAmt
        pNTotalActualPrice = pnActualExtendedAmt

        With ptblReturn.Columns
            .Add("base_shipping_charge_perline", GetType(Double))
            .Add("base_shipping_charge_perorder", GetType(Double))
            .Add("actual_shipping_charge_perline", GetType(Double))
            .Add("actual_shipping_charge_perorder", GetType(Double))
            .Add("schedule_by_wieght", GetType(Boolean))
        End With

        ' Lines outside the inventory subsystem are never priced and always get zeros.
        If pstrSubsystem <> "INV" Then
            rowReturn = ptblReturn.NewRow
            rowReturn("base_shipping_charge_perline") = 0
            rowReturn("base_shipping_charge_perorder") = 0
            rowReturn("actual_shipping_charge_perline") = 0
            rowReturn("actual_shipping_charge_perorder") = 0
            rowReturn("schedule_by_wieght") = False
            ptblReturn.Rows.Add(rowReturn)
            Return ptblReturn
        Else
            ' A calc code not listed here, such as OVERRIDE, adds no row and falls through to the
            ' zero row below.
            Select Case pstrCalcMethodCode

                Case "BY_WEIGHT"
                    ' Weight pricing uses the line's unit weight and quantity only, converted to
                    ' Single.
                    Call CalculateShipChargesByWeight(ptblReturn, pstrShipViaCode, pstrShipToCountry, CSng(pnUnitWeight), pintQty, pstrCalcMethodCode, pdtOrderDate, pnXRate, pnCurrencyCode)

                Case "BY_PRICE"
                    ' Price and flat-rate pricing receive the amount passed in as
                    ' pnBaseExtendedAmt. For non-schedule lines that is the line's own net amount.
                    Call CalculateShipChargesByPrice(ptblReturn, pstrShipViaCode, pstrShipToCountry, pnTotalBasePrice, pNTotalActualPrice, pintQty, pstrCalcMethodCode, pdtOrderDate, pnXRate, pnCurrencyCode)

                Case "FLAT_RATE"

                    Call CalculateShipChargesByFlatRate(ptblReturn, pstrShipViaCode, pstrShipToCountry, pnTotalBasePrice, pNTotalActualPrice, pintQty, pstrCalcMethodCode, pdtOrderDate, pnXRate, pnCurrencyCode)

                Case "BY_SCHEDULE"
                    ' The schedule band is chosen from the group's base total or total weight. The
                    ' percentage applies to the line's own net, which is the extended amount plus
                    ' the net adjustment.
                    Call CalculateShipChargesBySchedule(ptblReturn, pstrShipViaCode, pstrShipToCountry, pnTotalBasePrice, pNTotalActualPrice, pintQty, pstrCalcMethodCode, pdtOrderDate, pnXRate, pnCurrencyCode, CType(pnTotalWeight, Single), BaseExtendedAmount + pnBaseAdjustment, ActualExtendedAmount + pnActualAdjustment)

            End Select

            ' No valid rate was found for the ship via, country or "[ALL]" fallback, so zeros are
            ' returned.
            If ptblReturn.Rows.Count = 0 Then
                rowReturn = ptblReturn.NewRow
                rowReturn("base_shipping_charge_perline") = 0
                rowReturn("base_shipping_charge_perorder") = 0
                rowReturn("actual_shipping_charge_perline") = 0
                rowReturn("actual_shipping_charge_perorder") = 0
                rowReturn("schedule_by_wieght") = False
                ptblReturn.Rows.Add(rowReturn)
                Return ptblReturn

            End If
        End If
        Return ptblReturn
    End Function

    ''' <summary>
    ''' Weight pricing: the first cached rate for the ship via, country and calc code whose date
    ''' range covers the order date gives a per-order fee and a per-unit-weight rate. If no rate
    ''' fits, the "[ALL]" country entry is tried once. At most one row is added in total.
    ''' </summary>
    Private Sub CalculateShipChargesByWeight(ByRef ptblReturn As DataTable, ByVal pstrShipVia As String, ByVal pstrCountry As String, ByVal pnUnitWeight As Single, ByVal pintQty As Integer, ByVal pstrShipCalcCode As String, ByVal pdtOrderDate As Date, ByVal pnXRate As Decimal, ByVal pstrCurrencyCode As String)
        Dim isValidFlag As Boolean
        Dim ItemCounter As Integer

        Dim pShippingRatesCollection As IOrderShippingSimpleDetails = CachedApplicationData.ApplicationDataCache.OrderShippingSimpleDetails(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrShipVia, pstrCountry, pstrShipCalcCode)
        Dim rowReturn As DataRow

        ''*****Please note that the assumption is that the base rates are stored by ship via in the base currency of the client******* 
        For ItemCounter = 0 To pShippingRatesCollection.Count - 1
            ' The first rate in range wins. ItemCounter keeps its index after Exit For and is read
            ' only when isValidFlag is True.
            If CheckOrderDateIsInValidRange(pShippingRatesCollection(ItemCounter).EffectiveBeginDate, pShippingRatesCollection(ItemCounter).EffectiveEndDate, pdtOrderDate) = True Then
                isValidFlag = True
                Exit For

            End If
        Next
        If isValidFlag = False AndAlso pstrCountry <> "[ALL]" Then
            ' The fallback call adds the row itself. This call then adds nothing because its own
            ' flag stays False.
            Call CalculateShipChargesByWeight(ptblReturn, pstrShipVia, "[ALL]", pnUnitWeight, pintQty, pstrShipCalcCode, pdtOrderDate, pnXRate, pstrCurrencyCode)
        End If
        If isValidFlag = True Then
            With ptblReturn

                rowReturn = .NewRow

                rowReturn("base_shipping_charge_perorder") = pShippingRatesCollection(ItemCounter).BaseOrderShipAmount

                ' Per-line charge is quantity times unit weight times rate, in Single arithmetic.
                ' For example, 3 × 2.5 × 1.2 gives 9.
                rowReturn("base_shipping_charge_perline") = pintQty * pnUnitWeight * Convert.ToSingle(pShippingRatesCollection(ItemCounter).AmountOrPercent)


                rowReturn("actual_shipping_charge_perorder") = Currency.Round(pnXRate * pShippingRatesCollection(ItemCounter).BaseOrderShipAmount, pstrCurrencyCode)
                ' The actual per-line charge multiplies by XRate before currency rounding. For
                ' example, 9 at XRate 1.1 gives 9.90.
                rowReturn("actual_shipping_charge_perline") = Currency.Round(CDec(pintQty * pnUnitWeight * Convert.ToSingle(pShippingRatesCollection(ItemCounter).AmountOrPercent) * CSng(pnXRate)), pstrCurrencyCode)

                .Rows.Add(rowReturn)
            End With
        End If

    End Sub


    ''' <summary>
    ''' Flat-rate pricing: the first cached rate in date range, with one fallback to "[ALL]", gives
    ''' only a per-order fee. Price and quantity do not affect the result.
    ''' </summary>
    Private Sub CalculateShipChargesByFlatRate(ByRef ptblReturn As DataTable, ByVal pstrShipVia As String, ByVal pstrCountry As String, ByVal pnBasePrice As Decimal, ByVal pnActualPrice As Decimal, ByVal pintQty As Integer, ByVal pstrShipCalcCode As String, ByVal pdtOrderDate As Date, ByVal pnXRate As Decimal, ByVal pnCurrencyCode As String)
        Dim isValidFlag As Boolean
        Dim ItemCounter As Integer

        Dim pShippingRatesCollection As IOrderShippingSimpleDetails = CachedApplicationData.ApplicationDataCache.OrderShippingSimpleDetails(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrShipVia, pstrCountry, pstrShipCalcCode)
        Dim rowReturn As DataRow

        ''*****Please note that the assumption is that the base rates are stored by ship via in the base currency of the client******* 
        For ItemCounter = 0 To pShippingRatesCollection.Count - 1
            If CheckOrderDateIsInValidRange(pShippingRatesCollection(ItemCounter).EffectiveBeginDate, pShippingRatesCollection(ItemCounter).EffectiveEndDate, pdtOrderDate) = True Then
                isValidFlag = True
                Exit For

            End If
        Next
        If isValidFlag = False AndAlso pstrCountry <> "[ALL]" Then
            Call CalculateShipChargesByFlatRate(ptblReturn, pstrShipVia, "[ALL]", pnBasePrice, pnActualPrice, pintQty, pstrShipCalcCode, pdtOrderDate, pnXRate, pnCurrencyCode)
        End If
        If isValidFlag = True Then

            With ptblReturn
                rowReturn = .NewRow

                rowReturn("base_shipping_charge_perorder") = pShippingRatesCollection(ItemCounter).BaseOrderShipAmount
                ' The per-line charge is always 0 here. schedule_by_wieght is left unset, so the
                ' caller reads it as DBNull.
                rowReturn("base_shipping_charge_perline") = 0
                rowReturn("actual_shipping_charge_perorder") = Currency.Round(pShippingRatesCollection(ItemCounter).BaseOrderShipAmount * pnXRate, pnCurrencyCode)
                rowReturn("actual_shipping_charge_perline") = 0
                .Rows.Add(rowReturn)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Price pricing: the first cached rate in date range, with one fallback to "[ALL]", gives a
    ''' per-order fee plus a percentage of the price.
    ''' </summary>
    Private Sub CalculateShipChargesByPrice(ByRef ptblReturn As DataTable, ByVal pstrShipVia As String, ByVal pstrCountry As String, ByVal pnBasePrice As Decimal, ByVal pnActualPrice As Decimal, ByVal pintQty As Integer, ByVal pstrShipCalcCode As String, ByVal pdtOrderDate As Date, ByVal pnXRate As Decimal, ByVal pnCurrencyCode As String)
        Dim isValidFlag As Boolean
        Dim ItemCounter As Integer

        Dim pShippingRatesCollection As IOrderShippingSimpleDetails = CachedApplicationData.ApplicationDataCache.OrderShippingSimpleDetails(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrShipVia, pstrCountry, pstrShipCalcCode)
        Dim rowReturn As DataRow

        ''*****Please note that the assumption is that the base rates are stored by ship via in the base currency of the client******* 
        For ItemCounter = 0 To pShippingRatesCollection.Count - 1
            If CheckOrderDateIsInValidRange(pShippingRatesCollection(ItemCounter).EffectiveBeginDate, pShippingRatesCollection(ItemCounter).EffectiveEndDate, pdtOrderDate) = True Then
                isValidFlag = True
                Exit For

            End If
        Next
        If isValidFlag = False AndAlso pstrCountry <> "[ALL]" Then
            Call CalculateShipChargesByPrice(ptblReturn, pstrShipVia, "[ALL]", pnBasePrice, pnActualPrice, pintQty, pstrShipCalcCode, pdtOrderDate, pnXRate, pnCurrencyCode)
        End If
        If isValidFlag = True Then
            With ptblReturn

                rowReturn = .NewRow

                rowReturn("base_shipping_charge_perorder") = pShippingRatesCollection(ItemCounter).BaseOrderShipAmount
                rowReturn("actual_shipping_charge_perorder") = Currency.Round(pShippingRatesCollection(ItemCounter).BaseOrderShipAmount * pnXRate, pnCurrencyCode)
                ' Per-line charge is a percentage of the base price, rounded to two decimals. For
                ' example, 200 at 5 percent gives 10.00.
                rowReturn("base_shipping_charge_perline") = Math.Round(pnBasePrice * (pShippingRatesCollection(ItemCounter).AmountOrPercent / 100), 2)
                ' The actual per-line charge applies the same percentage to the actual price, with
                ' no XRate and ordinary two-decimal rounding.
                rowReturn("actual_shipping_charge_perline") = Math.Round(pnActualPrice * (pShippingRatesCollection(ItemCounter).AmountOrPercent / 100), 2)
                .Rows.Add(rowReturn)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Schedule pricing: the first schedule for the ship via and country whose band and date range
    ''' fit is used, with one fallback to "[ALL]". Weight schedules test the total weight and other
    ''' schedules test the base price total, both against inclusive low and high limits.
    ''' </summary>
    Private Sub CalculateShipChargesBySchedule(ByRef ptblReturn As DataTable, ByVal pstrShipVia As String, ByVal pstrCountry As String, ByVal pnTotalBasePrice As Decimal, ByVal pnTotalActualPrice As Decimal, ByVal pintQty As Integer, ByVal pstrShipCalcCode As String, ByVal pdtOrderDate As Date, ByVal pnXRate As Decimal, ByVal pnCurrencyCode As String, ByVal pnTotalWeight As Single, ByVal BaseExtendedAmount As Decimal, ByVal ActualExtendedAmount As Decimal)
        Dim isValidFlag As Boolean
        Dim ItemCounter As Integer
        Dim rowReturn As DataRow

        Dim pShippingRatesCollection As IOrderShippingSchedules = CachedApplicationData.ApplicationDataCache.OrderShippingSchedules(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrShipVia, pstrCountry)

        For ItemCounter = 0 To pShippingRatesCollection.Count - 1
            If pShippingRatesCollection(ItemCounter).ScheduleByWeight Then
                ' Both limits are inclusive. A total weight of 10 fits a band from 5 to 10, and so
                ' does 5.
                If CSng(pShippingRatesCollection(ItemCounter).LowLimit) <= pnTotalWeight And CSng(pShippingRatesCollection(ItemCounter).HighLimit) >= pnTotalWeight Then
                    If CheckOrderDateIsInValidRange(pShippingRatesCollection(ItemCounter).EffectiveBeginDate, pShippingRatesCollection(ItemCounter).EffectiveEndDate, pdtOrderDate) = True Then
                        isValidFlag = True
                        Exit For

                    End If
                End If
            Else

                '*******Please note that the assumption is that the schedule is denominated in terms of the base currency
                If pShippingRatesCollection(ItemCounter).LowLimit <= pnTotalBasePrice And pShippingRatesCollection(ItemCounter).HighLimit >= pnTotalBasePrice Then
                    If CheckOrderDateIsInValidRange(pShippingRatesCollection(ItemCounter).EffectiveBeginDate, pShippingRatesCollection(ItemCounter).EffectiveEndDate, pdtOrderDate) = True Then
                        isValidFlag = True
                        Exit For
                    End If

                End If
            End If
        Next
        If isValidFlag = False AndAlso pstrCountry <> "[ALL]" Then
            'Schedule based shipping has not been setup for this country. So lets look up at the [ALL] entry
            Call CalculateShipChargesBySchedule(ptblReturn, pstrShipVia, "[ALL]", pnTotalBasePrice, pnTotalActualPrice, pintQty, pstrShipCalcCode, pdtOrderDate, pnXRate, pnCurrencyCode, pnTotalWeight, BaseExtendedAmount, ActualExtendedAmount)

        End If
        If isValidFlag = True Then
            With ptblReturn
                rowReturn = .NewRow
                ' A FIXED schedule charges a per-order fee only. The schedule amount plus the base
                ' order fee, 8 + 2, gives 10, which is 15 at XRate 1.5.
                If pShippingRatesCollection(ItemCounter).FixedPercentCodeString = "FIXED" Then
                    rowReturn("base_shipping_charge_perorder") = pShippingRatesCollection(ItemCounter).AmountOrPercent + pShippingRatesCollection(ItemCounter).BaseOrderShipAmount
                    rowReturn("base_shipping_charge_perline") = 0
                    rowReturn("actual_shipping_charge_perorder") = Currency.Round(CDec(rowReturn("base_shipping_charge_perorder") * pnXRate), pnCurrencyCode)
                    rowReturn("actual_shipping_charge_perline") = 0
                    rowReturn("schedule_by_wieght") = pShippingRatesCollection(ItemCounter).ScheduleByWeight

                Else
                    rowReturn("base_shipping_charge_perorder") = pShippingRatesCollection(ItemCounter).BaseOrderShipAmount
                    ' A percentage schedule charges the line's own net amount times the
                    ' percentage. For example, 80 at 5 percent gives 4.00 per line, alongside the
                    ' base order fee.
                    rowReturn("base_shipping_charge_perline") = Math.Round(BaseExtendedAmount * (pShippingRatesCollection(ItemCounter).AmountOrPercent / 100), 2)

                    rowReturn("actual_shipping_charge_perorder") = Currency.Round(CDec(rowReturn("base_shipping_charge_perorder") * pnXRate), pnCurrencyCode)
                    rowReturn("actual_shipping_charge_perline") = Currency.Round(CDec(rowReturn("base_shipping_charge_perline") * pnXRate), pnCurrencyCode)

                    rowReturn("schedule_by_wieght") = False
                End If
                .Rows.Add(rowReturn)
            End With
        End If


    End Sub

#Region "Functions which should be moved to Common Functions"

    ''' <summary>
    ''' Both ends of the range are inclusive. An end date left at the Date default (Nothing) means
    ''' the range has no end, so any date on or after the start is valid.
    ''' </summary>
    Private Function CheckOrderDateIsInValidRange(ByVal pdtStartDate As Date, ByVal pdtEndDate As Date, ByVal pdtDateToCheck As Date) As Boolean
        If pdtStartDate > pdtDateToCheck OrElse (pdtEndDate <> Nothing AndAlso pdtEndDate < pdtDateToCheck) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False for a missing detail, and for an inventory line that is in fulfil status P or
    ''' whose product is not inventoried, has no inventory details and is not of type S. Callers
    ''' force the waive flag to "Y" when it returns False.
    ''' </summary>
    Private Function CanParticipateInShipping(ByVal oDetail As IOrderDetail) As Boolean
        If oDetail Is Nothing Then Return False
        If StringsEqual(oDetail.SubsystemString, "INV") AndAlso (StringsEqual(oDetail.FulfillStatusCodeString, "P") OrElse
            (Not oDetail.Product.InventoryProduct.InventoriedFlag AndAlso oDetail.Product.InventoryProduct.Details.Count <= 0 _
               AndAlso Not StringsEqual(oDetail.Product.ProductTypeCodeString, "S"))) Then

            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' Builds the working table with one row per order detail that has a ship customer or is a
    ''' shopping-cart order, and that has a ship via. Lines of product type P or CAC, lines in
    ''' status R or C, manual, donation, invalid and deleted lines are left out. Each row carries
    ''' the line's amounts, invoice number, waive and manual flags, ship-to location, domestic flag,
    ''' payment flag, calc code and surcharge.
    ''' </summary>
    Private Function CreateShippingCharges() As DataTable
        Dim rowShippingCharge As DataRow
        Dim htm As New DataTable
        Dim blnTableIsCreated As Boolean
        Dim intCounter As Integer
        Dim tblOriginalShippingChargess As DataTable
        Dim oDetail As IOrderDetail
        Dim rowsfound() As DataRow

        tblOriginalShippingChargess = Nothing
        ' Only a saved order has stored data to read. For a new order, the stored-procedure
        ' lookups below are all skipped.
        If _OrderMaster.IsNewObjectFlag = False Then

            Dim sprocRequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_GetInfoForShippingCalculation")
            sprocRequest.InvocationParameters.Add(New StoredProcedureParameterItem("PARAM_ORDER_NO", _OrderMaster.OrderNumber, ParameterDirection.Input))

            Dim sqlRequest As New QueryRequest(sprocRequest, Nothing)

            Dim sqlResult As IQueryResult = App.Execute(sqlRequest)

            ' If the call fails or returns no table, the stored data stays Nothing. Lines then
            ' fall back to a weight of 0, and unchanged rates leave the waive flag empty.
            If sqlResult.Success = True AndAlso Not sqlResult.DataSet Is Nothing AndAlso sqlResult.DataSet.Tables.Count > 0 Then
                tblOriginalShippingChargess = sqlResult.DataSet.Tables(0)

            End If

        End If
        Dim dtmBeginDate As Date
        Dim dtmEndDate As Date
        For intCounter = 0 To _OrderMaster.Details.Count - 1
            oDetail = _OrderMaster.Details(intCounter)

            If Not oDetail.ShipMasterCustomerId.Length = 0 OrElse _OrderMaster.IsShoppingCartOrder Then
                If oDetail.ShipViaCodeString.Length > 0 Then

                    If Not StringInArr(oDetail.ProductTypeCodeString, "P", "CAC") AndAlso Not StringInArr(oDetail.LineStatusCodeString, "R", "C") Then

                        If oDetail.ManualShipFlag = False AndAlso oDetail.IsRecordTypeDonation = False Then
                            If oDetail.IsLineValid = True AndAlso oDetail.SourceRow.RowState <> DataRowState.Deleted Then

                                ' Columns are created on the first qualifying detail only. If no
                                ' detail qualifies, the table has neither columns nor rows.
                                If blnTableIsCreated = False Then
                                    With htm.Columns
                                        .Add("order_no", GetType(String))
                                        .Add("order_line_no", GetType(Integer))
                                        .Add("product_id", GetType(Integer))
                                        .Add("org_id", GetType(String))
                                        .Add("org_unit_id", GetType(String))
                                        .Add("ship_via_code", GetType(String))
                                        .Add("ship_address_id", GetType(Integer))
                                        .Add("invoice_no", GetType(String))
                                        .Add("base_extended_amount", GetType(Decimal))
                                        .Add("actual_extended_amount", GetType(Decimal))
                                        .Add("base_adjustment", GetType(Decimal))
                                        .Add("actual_adjustment", GetType(Decimal))
                                        .Add("base_space_credit_amount", GetType(Decimal))
                                        .Add("actual_space_credit_amount", GetType(Decimal))
                                        .Add("base_trade_for_service_amount", GetType(Decimal))
                                        .Add("actual_trade_for_service_amount", GetType(Decimal))
                                        .Add("order_qty", GetType(Integer))
                                        .Add("subsystem", GetType(String))
                                        .Add("default_country_code", GetType(String))
                                        .Add("shipto_country_code", GetType(String))
                                        .Add("domestic_foreign_flag", GetType(String))
                                        .Add("shipping_calculation_code", GetType(String))
                                        .Add("surcharge_amount", GetType(Decimal))
                                        .Add("override_amount", GetType(Decimal))
                                        ' The column exists only when payments are honoured, which
                                        ' is why every later read of payments_flag checks
                                        ' _boolIgnorePayments first.
                                        If _boolIgnorePayments = False Then
                                            .Add("payments_flag", GetType(String))
                                        End If
                                        .Add("base_ship_amt_perline", GetType(Decimal))
                                        .Add("actual_ship_amt_perline", GetType(Decimal))
                                        .Add("base_ship_amt_perorder", GetType(Decimal))
                                        .Add("actual_ship_amt_perorder", GetType(Decimal))
                                        .Add("shipto_state_code", GetType(String))
                                        .Add("shipto_city_code", GetType(String))
                                        .Add("shipto_county_code", GetType(String))
                                        .Add("shipto_postal_code", GetType(String))
                                        .Add("waive_shipping_flag", GetType(String))
                                        .Add("manual_ship_flag", GetType(String))

                                        .Add("base_ship_amount", GetType(Decimal))
                                        .Add("actual_ship_amount", GetType(Decimal))
                                        .Add("original_base_ship_amount", GetType(Decimal))
                                        .Add("original_actual_ship_amount", GetType(Decimal))

                                        .Add("recognition_status_code", GetType(String))
                                        .Add("ship_master_customer_id", GetType(String))
                                        .Add("ship_sub_customer_id", GetType(Int32))
                                        .Add("order_date", GetType(Date))

                                        .Add("tax_shipping_flag", GetType(String))
                                        .Add("line_percentage", GetType(Decimal))
                                        .Add("Weight", GetType(Decimal))

                                        .Add("related_line_no", GetType(Integer))
                                        .Add("line_type_code", GetType(String))

                                        .Add("XRate", GetType(Decimal))
                                        .Add("Currency_Code", GetType(String))

                                        .Add("is_line_valid", GetType(Boolean))
                                        .Add("line_status_code", GetType(String))

                                        .Add("fulfill_status_code", GetType(String))
                                        .Add("old_fulfill_status_code", GetType(String))

                                    End With
                                    blnTableIsCreated = True

                                End If

                                rowsfound = Nothing
                                ' Stored values are looked up only for lines that already existed,
                                ' matched by order line number.
                                If Not tblOriginalShippingChargess Is Nothing AndAlso Not oDetail.IsNewObjectFlag Then
                                    rowsfound = tblOriginalShippingChargess.Select(String.Format("ORDER_LINE_NO={0}", oDetail.OrderLineNumber))
                                End If

                                rowShippingCharge = htm.NewRow()
                                rowShippingCharge("order_no") = oDetail.OrderNumber
                                rowShippingCharge("order_line_no") = oDetail.OrderLineNumber
                                rowShippingCharge("product_id") = oDetail.ProductId
                                rowShippingCharge("org_id") = oDetail.OrganizationId
                                rowShippingCharge("org_unit_id") = oDetail.OrganizationUnitId
                                rowShippingCharge("ship_via_code") = oDetail.ShipViaCodeString
                                ' The invoice number is kept only for an unchanged line whose ship
                                ' via was not changed by hand, or for an inserted line. Any other
                                ' line is treated as uninvoiced and is repriced.
                                rowShippingCharge("invoice_no") = ""
                                rowShippingCharge("related_line_no") = oDetail.RelatedLineNumber
                                rowShippingCharge("line_type_code") = oDetail.LineTypeCodeString

                                If (oDetail.ObjectState = Enumerations.BusinessObjectState.None AndAlso oDetail.IsShipViaChangedManually = False) OrElse oDetail.ObjectState = Enumerations.BusinessObjectState.Inserted Then
                                    rowShippingCharge("invoice_no") = oDetail.InvoiceNumber
                                End If
                                rowShippingCharge("ship_address_id") = oDetail.ShipAddressId
                                rowShippingCharge("base_extended_amount") = oDetail.BaseExtendedAmount
                                rowShippingCharge("actual_extended_amount") = oDetail.ActualExtendedAmount
                                rowShippingCharge("base_adjustment") = oDetail.BaseAdjustment
                                rowShippingCharge("actual_adjustment") = oDetail.ActualAdjustment
                                rowShippingCharge("base_space_credit_amount") = oDetail.BaseSpaceCreditAmount
                                rowShippingCharge("actual_space_credit_amount") = oDetail.ActualSpaceCreditAmount
                                rowShippingCharge("base_trade_for_service_amount") = oDetail.BaseTradeForServiceAmount
                                rowShippingCharge("actual_trade_for_service_amount") = oDetail.ActualTradeForServiceAmount
                                rowShippingCharge("order_qty") = oDetail.OrderQuantity
                                rowShippingCharge("subsystem") = oDetail.Subsystem
                                rowShippingCharge("recognition_status_code") = oDetail.RecognitionStatusCode

                                ' Priced amounts start at zero and the line percentage at 100, so
                                ' a line that no later pass touches contributes nothing or a full
                                ' share.
                                rowShippingCharge("base_ship_amt_perline") = 0
                                rowShippingCharge("actual_ship_amt_perline") = 0
                                rowShippingCharge("base_ship_amt_perorder") = 0
                                rowShippingCharge("actual_ship_amt_perorder") = 0
                                rowShippingCharge("ship_sub_customer_id") = oDetail.ShipSubCustomerId
                                rowShippingCharge("ship_master_customer_id") = oDetail.ShipMasterCustomerId
                                rowShippingCharge("order_date") = oDetail.OrderDate
                                rowShippingCharge("surcharge_amount") = 0
                                rowShippingCharge("line_percentage") = 100
                                rowShippingCharge("Waive_shipping_flag") = ""
                                rowShippingCharge("Shipto_Country_Code") = ""
                                If _boolIgnorePayments = False Then
                                    rowShippingCharge("Payments_Flag") = ""
                                End If
                                rowShippingCharge("Shipping_Calculation_Code") = ""
                                rowShippingCharge("Override_Amount") = 0
                                rowShippingCharge("Override_Amount") = 0
                                rowShippingCharge("Weight") = 0

                                rowShippingCharge("XRate") = oDetail.Xrate
                                rowShippingCharge("Currency_code") = oDetail.CurrencyCode

                                rowShippingCharge("is_line_valid") = oDetail.IsLineValid
                                rowShippingCharge("line_status_code") = oDetail.LineStatusCodeString

                                rowShippingCharge("fulfill_status_code") = oDetail.FulfillStatusCodeString
                                ' The fulfil status saved before editing is used by the final pass
                                ' to spot lines that were already in status P. A missing or DBNull
                                ' value becomes an empty string.
                                If Not oDetail.OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", oDetail.OrderLineNumber) Is Nothing AndAlso oDetail.OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", oDetail.OrderLineNumber) IsNot DBNull.Value Then
                                    rowShippingCharge("old_fulfill_status_code") = oDetail.OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", oDetail.OrderLineNumber)
                                Else
                                    rowShippingCharge("old_fulfill_status_code") = String.Empty
                                End If

                                ' A new inventory line takes its unit weight from the product. An
                                ' existing one takes it from the stored data only when exactly one
                                ' row matched.
                                If oDetail.Subsystem = "INV" AndAlso oDetail.IsNewObjectFlag Then
                                    rowShippingCharge("Weight") = oDetail.Product.InventoryProduct.UnitWeight
                                ElseIf oDetail.Subsystem = "INV" AndAlso Not rowsfound Is Nothing AndAlso rowsfound.Length = 1 Then
                                    rowShippingCharge("Weight") = rowsfound(0)("UNIT_WEIGHT")

                                End If

                                If oDetail.ManualShipFlag = True Then
                                    rowShippingCharge("manual_ship_flag") = "Y"
                                Else
                                    rowShippingCharge("manual_ship_flag") = "N"
                                End If
                                ' A point-of-sale order line whose warehouse is empty or is the
                                ' point-of-sale warehouse is treated as manual. It keeps its
                                ' existing ship amounts and is never priced.
                                If oDetail.ManualShipFlag = True OrElse (oDetail.OrderMaster.PosFlag AndAlso (oDetail.WarehouseIdString = "" OrElse oDetail.WarehouseIdString = oDetail.OrderMaster.POSWarehouseId)) Then
                                    rowShippingCharge("manual_ship_flag") = "Y"
                                End If
                                rowShippingCharge("base_ship_amount") = oDetail.BaseShipAmount
                                rowShippingCharge("actual_ship_amount") = oDetail.ActualShipAmount

                                ' For a newly added line the current amounts serve as originals.
                                ' Otherwise the originals come from the detail's saved values, and
                                ' the final pass reverts to them for paid or closed lines.
                                If oDetail.SourceRow.RowState = DataRowState.Added Then
                                    rowShippingCharge("original_base_ship_amount") = oDetail.BaseShipAmount
                                    rowShippingCharge("original_actual_ship_amount") = oDetail.ActualShipAmount
                                Else
                                    rowShippingCharge("original_base_ship_amount") = oDetail.GetOriginalPropertyValue("BaseShipAmount")
                                    rowShippingCharge("original_actual_ship_amount") = oDetail.GetOriginalPropertyValue("ActualShipAmount")
                                End If


                                If NVLString(oDetail.ShipViaCodeString).ToString <> "" Then

                                    ' The waive flag is recomputed only when the line is new or
                                    ' its rate structure or rate code changed. Otherwise it is
                                    ' taken from the stored data.
                                    If oDetail.IsNewObjectFlag = True OrElse oDetail.IsPropertyValueChanged("RateStructure") OrElse oDetail.IsPropertyValueChanged("RateCode") Then
                                        If StringsEqual(oDetail.Subsystem, "INV") AndAlso
                                            CanParticipateInShipping(oDetail) = False Then
                                            rowShippingCharge("waive_shipping_flag") = "Y"
                                        ElseIf oDetail.RateCodeItem Is Nothing OrElse Not oDetail.RateCodeItem.WaiveShippingFlag AndAlso Not oDetail.Product.ZeroPriceFlag Then
                                            rowShippingCharge("waive_shipping_flag") = "N"
                                        Else
                                            rowShippingCharge("waive_shipping_flag") = "Y"
                                        End If

                                    Else
                                        ' With no single stored row, the flag stays an empty
                                        ' string. The line is then neither "N" nor "Y" and is
                                        ' skipped by every pricing step that requires "N".
                                        If Not rowsfound Is Nothing AndAlso rowsfound.Length = 1 Then
                                            rowShippingCharge("waive_shipping_flag") = rowsfound(0)("RATE_WAIVE_SHIPPING_FLAG")
                                            If StringsEqual(oDetail.Subsystem, "INV") AndAlso
                                            CanParticipateInShipping(oDetail) = False Then
                                                rowShippingCharge("waive_shipping_flag") = "Y"
                                            End If
                                        End If
                                    End If


                                    ' A package component can still be waived by the package's own
                                    ' settings, taken from the order master for new lines and from
                                    ' the stored data for existing ones.
                                    If rowShippingCharge("waive_shipping_flag") = "N" Then
                                        If oDetail.PackageProductId <> 0 AndAlso oDetail.IsNewObjectFlag Then
                                            If StringsEqual(oDetail.Subsystem, "INV") AndAlso CanParticipateInShipping(oDetail) = False Then
                                                rowShippingCharge("waive_shipping_flag") = "Y"
                                            Else
                                                rowShippingCharge("waive_shipping_flag") = Me._OrderMaster.GetProductComponentsWaiveShipping(oDetail.PackageProductId, oDetail.ProductId)
                                            End If
                                        ElseIf oDetail.PackageProductId <> 0 AndAlso Not rowsfound Is Nothing AndAlso rowsfound.Length = 1 Then
                                            rowShippingCharge("waive_shipping_flag") = rowsfound(0)("PRODUCT_COMPONENT_WAIVE_SHIPPING_FLAG")
                                            If StringsEqual(oDetail.Subsystem, "INV") AndAlso
                                           CanParticipateInShipping(oDetail) = False Then
                                                rowShippingCharge("waive_shipping_flag") = "Y"
                                            End If
                                        End If
                                    End If

                                    rowShippingCharge("default_country_code") = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString
                                    ' A shopping-cart order takes its ship-to location from the
                                    ' cart tuple in the order city, state, postal code, country.
                                    ' Other orders use the line's ship address, or else the
                                    ' organisation's default country.
                                    If Me._OrderMaster.IsShoppingCartOrder Then
                                        rowShippingCharge("shipto_city_code") = Me._OrderMaster.GetShoppingCartShippingLocation().Item1
                                        rowShippingCharge("shipto_county_code") = String.Empty
                                        rowShippingCharge("shipto_state_code") = Me._OrderMaster.GetShoppingCartShippingLocation().Item2
                                        rowShippingCharge("shipto_postal_code") = Me._OrderMaster.GetShoppingCartShippingLocation().Item3
                                        rowShippingCharge("shipto_country_code") = Me._OrderMaster.GetShoppingCartShippingLocation().Item4
                                    Else
                                        If oDetail.ShipAddress IsNot Nothing Then
                                            rowShippingCharge("shipto_country_code") = oDetail.ShipAddress.CountryCodeString
                                            rowShippingCharge("shipto_state_code") = oDetail.ShipAddress.State
                                            rowShippingCharge("shipto_county_code") = oDetail.ShipAddress.County
                                            rowShippingCharge("shipto_city_code") = oDetail.ShipAddress.City
                                            rowShippingCharge("shipto_postal_code") = oDetail.ShipAddress.PostalCode
                                        Else
                                            rowShippingCharge("shipto_country_code") = rowShippingCharge("default_country_code")
                                        End If
                                    End If
                                    ' A ship-to country in the domestic-country list is domestic
                                    ' ("N"). Any other country is foreign ("Y") unless it equals
                                    ' the organisation's default country.
                                    Dim blnDoMyCountriesExist As Boolean = False

                                    For Each objOrderDomesticShipCountry As IOrderDomesticShipCountry In CachedApplicationData.ApplicationDataCache.OrderDomesticShipCountries(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                                        If objOrderDomesticShipCountry.CountryCode = rowShippingCharge("shipto_country_code") Then
                                            blnDoMyCountriesExist = True
                                            Exit For
                                        End If
                                    Next
                                    If blnDoMyCountriesExist = False Then

                                        rowShippingCharge("domestic_foreign_flag") = "Y"
                                        If rowShippingCharge("default_country_code") = rowShippingCharge("shipto_country_code") Then
                                            rowShippingCharge("domestic_foreign_flag") = "N"
                                        End If

                                    Else
                                        rowShippingCharge("domestic_foreign_flag") = "N"
                                    End If

                                    If _boolIgnorePayments = False Then
                                        ' A line is marked paid only when it is fully paid and is
                                        ' not newly added. It also must not be a modified booth
                                        ' line with a booth number and size, or an inventory
                                        ' component line.
                                        If oDetail.PaidAmount >= oDetail.BaseTotalAmount Then

                                            If Not oDetail.SourceRow.RowState = DataRowState.Added AndAlso
                                                Not (oDetail.SourceRow.RowState = DataRowState.Modified AndAlso StringsEqual(oDetail.Subsystem, "XBT") AndAlso StringsEqual(oDetail.ProductTypeCodeString, "BOOTH") AndAlso
                                                    oDetail.BoothNumber.Length > 0 AndAlso oDetail.BoothLength > 0 AndAlso oDetail.BoothWidth > 0) AndAlso
                                                Not (oDetail.LineTypeCodeString = "IC" AndAlso oDetail.Subsystem = "INV") Then

                                                rowShippingCharge("payments_flag") = "Y"
                                            Else
                                                rowShippingCharge("payments_flag") = "N"

                                            End If

                                        Else
                                            rowShippingCharge("payments_flag") = "N"
                                        End If
                                    End If

                                    If rowShippingCharge("waive_shipping_flag") = "N" Then
                                        Dim bln As Boolean = False
                                        dtmBeginDate = oDetail.OrderDate

                                        ' Membership and subscription lines test the product
                                        ' shipping rule's dates against the cycle begin date. All
                                        ' other lines use the order date.
                                        If StringInArr(oDetail.Subsystem, "MBR", "SUB") Then
                                            dtmEndDate = oDetail.CycleBeginDate
                                        Else
                                            dtmEndDate = dtmBeginDate
                                        End If
                                        Dim intCountCounter As Integer


                                        For intCountCounter = 0 To oDetail.Product.Shippings.Count - 1


                                            ' The first product shipping rule with the same ship
                                            ' via and domestic flag, in effect on that date,
                                            ' supplies the calc code and charges.
                                            If (oDetail.Product.Shippings(intCountCounter).ShipViaCodeString = oDetail.ShipViaCodeString AndAlso _
                                               String.Equals(oDetail.Product.Shippings(intCountCounter).DomesticOrForeignString, rowShippingCharge("domestic_foreign_flag").ToString())) And
                                               CheckOrderDateIsInValidRange(oDetail.Product.Shippings(intCountCounter).EffectiveBeginDate, oDetail.Product.Shippings(intCountCounter).EffectiveEndDate, dtmEndDate) Then
                                                bln = True
                                                Exit For


                                            End If
                                        Next intCountCounter
                                        ' With no matching rule, the calc code stays empty and the
                                        ' charges stay zero. An inventory line that is not of
                                        ' product type S takes the org unit's default calc code
                                        ' instead.
                                        If Not bln Then
                                            rowShippingCharge("shipping_calculation_code") = ""
                                            rowShippingCharge("surcharge_amount") = 0
                                            rowShippingCharge("override_amount") = 0

                                            If oDetail.Subsystem = "INV" AndAlso Not StringsEqual(oDetail.ProductTypeCodeString, "S") Then
                                                rowShippingCharge("shipping_calculation_code") = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).ShippingCalculationCodeString

                                            End If
                                        Else
                                            rowShippingCharge("shipping_calculation_code") = oDetail.Product.Shippings(intCountCounter).ShippingCalculationCodeString

                                            ' The surcharge and override are taken only for lines
                                            ' with a positive base extended amount, or for
                                            ' component-type lines under override, weight,
                                            ' flat-rate or schedule-by-weight methods. Otherwise
                                            ' both stay at their initial zero.
                                            If rowShippingCharge("base_extended_amount") > 0 OrElse (StringInArr(oDetail.LineTypeCodeString, "IC", "IP", "PC") AndAlso StringInArr(rowShippingCharge("shipping_calculation_code").ToString(), "OVERRIDE", "BY_WEIGHT", "FLAT_RATE", "BY_SCHEDULE_BY_WEIGHT")) Then
                                                rowShippingCharge("surcharge_amount") = oDetail.Product.Shippings(intCountCounter).SurchargeAmount
                                                rowShippingCharge("override_amount") = oDetail.Product.Shippings(intCountCounter).OverrideAmount
                                            End If
                                        End If
                                    Else
                                        ' Waived lines, or lines whose waive flag stayed empty,
                                        ' carry no surcharge or override.
                                        rowShippingCharge("surcharge_amount") = 0
                                        rowShippingCharge("override_amount") = 0
                                    End If

                                End If

                                htm.Rows.Add(rowShippingCharge)
                            End If
                        End If
                    End If

                End If
            End If
        Next

        Return htm
    End Function

    ''' <summary>
    ''' Creates the empty group table that BuildPerOrderRs fills. Names are written here in mixed
    ''' case, but DataTable column lookups ignore case when no exact match exists, so reads such as
    ''' "base_order_amount" reach these columns.
    ''' </summary>
    Private Function CreatePerOrderRs() As DataTable
        Dim ptblShippingCharges As New DataTable

        With ptblShippingCharges.Columns
            .Add("Ship_Via_Code", GetType(String))
            .Add("ship_calculation_code", GetType(String))
            .Add("schedule_by_wieght", GetType(Boolean))
            .Add("ship_customer", GetType(String))
            .Add("Base_Order_Amount", GetType(Double))
            .Add("Actual_Order_Amount", GetType(Double))
            .Add("Frequency", GetType(Int32))
            .Add("Base_Amount_PerLine", GetType(Double))
            .Add("Actual_Amount_PerLine", GetType(Double))
            .Add("Base_Last_Line_Correction", GetType(Decimal))
            .Add("Actual_Last_Line_Correction", GetType(Decimal))
        End With

        Return ptblShippingCharges

    End Function

#End Region

#End Region

End Class
End Namespace

Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.ComponentModel


Namespace OrderInfo

    Partial Public Class OrderTransfer
        Implements IOrderTransfer

#Region "Declarations"
        Private _OriginalOrderPayFrequencyCodes As SortedList

#End Region

#Region "Properties"

#Region ":: Container"
        Public Property Container As CALNENIX.API.Core.IOrderTransfers Implements CALNENIX.API.Core.IOrderTransfer.Container
            Get
                Return _Container
            End Get
            Set(ByVal Value As CALNENIX.API.Core.IOrderTransfers)
                ' Only the first non-Nothing value is kept. Later assignments are ignored.
                If _Container Is Nothing Then
                    _Container = Value
                End If
            End Set
        End Property
#End Region

#Region ":: NewOrderLineInExistingOrder"
        Public Property NewOrderLineInExistingOrder As IBusinessObject Implements IOrderTransfer.NewOrderLineInExistingOrder
            Get
                Return _NewOrderLineInExistingOrder
            End Get
            Set(ByVal Value As IBusinessObject)
                _NewOrderLineInExistingOrder = DirectCast(Value, IOrderDetail)
            End Set
        End Property
#End Region

#Region ":: NewOrderLineInNewOrder"
        Public Property NewOrderLineInNewOrder As IBusinessObject Implements IOrderTransfer.NewOrderLineInNewOrder
            Get
                Return _NewOrderLineInNewOrder
            End Get
            Set(ByVal Value As IBusinessObject)
                _NewOrderLineInNewOrder = DirectCast(Value, IOrderDetail)
            End Set
        End Property
#End Region

#Region ":: Code Definition ::"

        Public Property NewOrderLineInExistingOrderRateStructure As String Implements IOrderTransfer.NewOrderLineInExistingOrderRateStructure
            Get
                Return _NewOrderLineInExistingOrder.RateStructure.Description
            End Get
            Set(ByVal Value As String)
                If _NewOrderLineInExistingOrder.RateStructureString = Value Then
                    Exit Property
                End If
                If _NewOrderLineInExistingOrder.RateStructure.List.Contains(Value) Then
                    Dim ReadOnlyStatus As Boolean = False
                    ' The read-only state is saved, lifted for the write and then restored, so a
                    ' locked field stays locked. OrderDate, by contrast, is always left read-only
                    ' afterwards, whatever it was before.
                    ReadOnlyStatus = _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure")
                    _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure") = False
                    _NewOrderLineInExistingOrder.RateStructure.Code = Value
                    _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure") = ReadOnlyStatus
                    _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = False
                    _NewOrderLineInExistingOrder.OrderDate = GetOrderDate()
                    _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = True

                    'now handle recalculating the prices
                    If _NewOrderLineInExistingOrder.CurrencyCode <> _NewOrderLineInExistingOrder.OrderMaster.OrganizationInfo.CurrencyCodeString Then
                        SetOrderDetailExchangeRate(_NewOrderLineInExistingOrder)
                        UpdateAmountsAfterXRateChange(_NewOrderLineInExistingOrder)
                    End If
                Else 'raise a list change event to refresh the UI data
                    ' The value is not in the list, so nothing changes. The event makes the UI
                    ' show the current value again.
                    If Container IsNot Nothing Then
                        DirectCast(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If
                End If
            End Set
        End Property

        Public Property NewOrderLineInExistingOrderRateCode As String Implements IOrderTransfer.NewOrderLineInExistingOrderRateCode
            Get
                Return _NewOrderLineInExistingOrder.RateCode.Description
            End Get
            Set(ByVal Value As String)
                If _NewOrderLineInExistingOrder.RateCodeString = Value Then
                    Exit Property
                End If
                If _NewOrderLineInExistingOrder.RateCode.List.Contains(Value) Then
                    Dim ReadOnlyStatus As Boolean = False
                    Dim OldNumberOfUnits As Integer = 0

                    ReadOnlyStatus = _NewOrderLineInExistingOrder.[ReadOnly]("RateCode")
                    _NewOrderLineInExistingOrder.[ReadOnly]("RateCode") = False
                    ' The unit count is taken before the rate code changes so the check below can
                    ' tell whether the new rate covers the same number of units.
                    OldNumberOfUnits = _NewOrderLineInExistingOrder.RateCodeItem.NumberOfUnits

                    ' The guard is cleared before the rate code changes. It is set again only
                    ' around the date writes below.
                    _NewOrderLineInExistingOrder.PreventRecursion = False
                    _NewOrderLineInExistingOrder.RateCode.Code = Value
                    _NewOrderLineInExistingOrder.DisplayUnitPrice = _NewOrderLineInExistingOrder.PriceItem.Price
                    ' The display price is refreshed from the new rate's price item and recorded
                    ' as the updated new-line price.
                    UpdatedNewLinePrice = _NewOrderLineInExistingOrder.DisplayUnitPrice

                    If Container IsNot Nothing Then
                        DirectCast(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If

                    ' The unit count did not change, so the user's begin and end dates are kept on
                    ' the line. The guard is held on while they are written, and proration is
                    ' turned off only for the dates that actually change.
                    If _NewOrderLineInExistingOrder.RateCodeItem.NumberOfUnits = OldNumberOfUnits Then
                        _NewOrderLineInExistingOrder.[ReadOnly]("CycleBeginDate") = False
                        _NewOrderLineInExistingOrder.PreventRecursion = True
                        If _NewOrderLineInExistingOrder.CycleBeginDate <> NewBeginDate Then
                            _NewOrderLineInExistingOrder.CycleBeginDate = NewBeginDate
                            _NewOrderLineInExistingOrder.IsProrationRequired = False
                        End If

                        _NewOrderLineInExistingOrder.[ReadOnly]("CycleEndDate") = False
                        If _NewOrderLineInExistingOrder.CycleEndDate <> NewEndDate Then
                            _NewOrderLineInExistingOrder.CycleEndDate = NewEndDate
                            _NewOrderLineInExistingOrder.[ReadOnly]("GraceDate") = False
                            _NewOrderLineInExistingOrder.GraceDate = CDate(_NewOrderLineInExistingOrder.CycleEndDate.AddMonths(_NewOrderLineInExistingOrder.RateCodeItem.GraceUnits).ToShortDateString())
                            _NewOrderLineInExistingOrder.IsProrationRequired = False
                        End If
                        _NewOrderLineInExistingOrder.PreventRecursion = False
                    Else
                        ' The new rate covers a different number of units, so the line's own
                        ' recalculated end date is pushed through the NewEndDate setter. The
                        ' user's begin and end dates are not reapplied.
                        NewEndDate = _NewOrderLineInExistingOrder.CycleEndDate 'this triggers proration
                        ' This flag must be set after the NewEndDate assignment above, because
                        ' that setter always resets it to False.
                        _EndDateChangeDueToRateChange = True
                    End If

                    _NewOrderLineInExistingOrder.[ReadOnly]("RateCode") = ReadOnlyStatus

                    _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = False
                    _NewOrderLineInExistingOrder.OrderDate = GetOrderDate()
                    _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = True

                    'now handle recalculating the prices
                    If _NewOrderLineInExistingOrder.CurrencyCode <> _NewOrderLineInExistingOrder.OrderMaster.OrganizationInfo.CurrencyCodeString Then
                        SetOrderDetailExchangeRate(_NewOrderLineInExistingOrder)
                        UpdateAmountsAfterXRateChange(_NewOrderLineInExistingOrder)
                    End If
                Else 'raise a list change event to refresh the UI data
                    If Container IsNot Nothing Then
                        DirectCast(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If
                End If
            End Set
        End Property

        Public Property NewOrderLineInNewOrderRateStructure As String Implements IOrderTransfer.NewOrderLineInNewOrderRateStructure
            Get
                ' Falls back to the existing-order line when no new-order line exists.
                If _NewOrderLineInNewOrder IsNot Nothing Then

                    Return _NewOrderLineInNewOrder.RateStructure.Description
                Else
                    Return _NewOrderLineInExistingOrder.RateStructure.Description
                End If
            End Get
            Set(ByVal Value As String)
                ' The setter exits if either line already holds the value.
                If _NewOrderLineInNewOrder IsNot Nothing AndAlso _NewOrderLineInNewOrder.RateStructureString = Value Then
                    Exit Property
                ElseIf _NewOrderLineInExistingOrder.RateStructureString = Value Then
                    Exit Property
                End If

                If _NewOrderLineInNewOrder IsNot Nothing AndAlso _NewOrderLineInNewOrder.RateStructure.List.Contains(Value) Then
                    Dim ReadOnlyStatus As Boolean = False
                    ReadOnlyStatus = _NewOrderLineInNewOrder.[ReadOnly]("RateStructure")
                    _NewOrderLineInNewOrder.[ReadOnly]("RateStructure") = False
                    _NewOrderLineInNewOrder.RateStructure.Code = Value
                    _NewOrderLineInNewOrder.[ReadOnly]("RateStructure") = ReadOnlyStatus
                    _NewOrderLineInNewOrder.[ReadOnly]("OrderDate") = False
                    _NewOrderLineInNewOrder.OrderDate = GetOrderDate()
                    _NewOrderLineInNewOrder.[ReadOnly]("OrderDate") = True

                    'now handle recalculating the prices
                    If _NewOrderLineInNewOrder.CurrencyCode <> _NewOrderLineInNewOrder.OrderMaster.OrganizationInfo.CurrencyCodeString Then
                        SetOrderDetailExchangeRate(_NewOrderLineInNewOrder)
                        UpdateAmountsAfterXRateChange(_NewOrderLineInNewOrder)
                    End If

                    ' The existing-order line follows the new-order line only when its own list
                    ' also contains the value.
                    If _NewOrderLineInExistingOrder.RateStructure.List.Contains(Value) Then
                        ReadOnlyStatus = _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure")
                        _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure") = False
                        _NewOrderLineInExistingOrder.RateStructure.Code = Value
                        _NewOrderLineInExistingOrder.[ReadOnly]("RateStructure") = ReadOnlyStatus
                        _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = False
                        _NewOrderLineInExistingOrder.OrderDate = GetOrderDate()
                        _NewOrderLineInExistingOrder.[ReadOnly]("OrderDate") = True

                        'now handle recalculating the prices
                        If _NewOrderLineInExistingOrder.CurrencyCode <> _NewOrderLineInExistingOrder.OrderMaster.OrganizationInfo.CurrencyCodeString Then
                            SetOrderDetailExchangeRate(_NewOrderLineInExistingOrder)
                            UpdateAmountsAfterXRateChange(_NewOrderLineInExistingOrder)
                        End If
                    Else 'raise a list change event to refresh the UI data
                        If Container IsNot Nothing Then
                            DirectCast(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                        End If
                    End If
                Else 'raise a list change event to refresh the UI data
                    If Container IsNot Nothing Then
                        DirectCast(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If
                End If
            End Set
        End Property


#End Region

#End Region

#Region "Fascade/Wrapper Properties"

#Region ":: TransferDate"

        Public Property NewEndDate As Date Implements CALNENIX.API.Core.IOrderTransfer.NewEndDate
            Get
                Return _NewEndDate
            End Get
            Set(ByVal Value As Date)
                Dim NewEndDateinCycleLength As Date = Nothing
                Dim EndIssue As Integer = -1
                Dim TransferToOrder As Boolean = False
                Dim OldReadOnlyStatus As Boolean = False
                ' True only when an end date was already held and a real date is being set. The
                ' first assignment, coming from Nothing, is treated as the default: it is not
                ' fitted to the product cycle and does not rerun
                ' UpdateAfterNewEndDateModification.
                Dim EndDateChangedFromDefaultOrUser As Boolean = (_NewEndDate <> Nothing And Value <> Nothing)

                'Invalid end date issues must be caught and reported here.
                If Value = Nothing Then
                    ' Nothing clears the end date and the rate-change flag and leaves every order
                    ' line untouched.
                    _NewEndDate = Value
                    _EndDateChangeDueToRateChange = False
                    Exit Property
                End If

                If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                    If EndDateChangedFromDefaultOrUser AndAlso _NewMainTransferToOrderLine IsNot Nothing Then
                        ' Subscription end dates entered after the default are fitted to the
                        ' product's cycle. A Nothing result means the date cannot be fitted: an
                        ' issue is logged on the transferred line and the stored end date stays
                        ' unchanged.
                        NewEndDateinCycleLength = GetEndDateForSubscriptionOrderLine(TransferToProductID, _NewMainTransferToOrderLine.CycleEndDate, -1, Value, EndIssue)
                        If NewEndDateinCycleLength = Nothing Then
                            Dim iss As OrderTransferIssue = Me.GetOrderTransferIssue("InvalidEndDateIssue")
                            iss.InvalidEndDateIssue = True
                            _MainTransferredOrderDetailLine.ValidationIssues.Add(iss)
                            Exit Property
                        Else
                            ' The fitted date replaces the entered one, so the stored value can
                            ' differ from what was typed.
                            Value = NewEndDateinCycleLength
                        End If
                    End If
                End If

                _NewEndDate = Value
                _EndDateChangeDueToRateChange = False

                'Prevent recursion
                If _NewMainTransferToOrderLine IsNot Nothing Then TransferToOrder = _NewMainTransferToOrderLine.PreventRecursion
                ' The line's recursion guard is saved here and restored at the end of the setter,
                ' so it ends in the state the caller left it in.
                If _NewMainTransferToOrderLine IsNot Nothing Then _NewMainTransferToOrderLine.PreventRecursion = True

                'if Value = Nothing this prevents changes to the new line.
                If Value <> Nothing AndAlso _NewMainTransferToOrderLine IsNot Nothing Then
                    If _NewMainTransferToOrderLine.CycleEndDate <> _NewEndDate Then
                        _NewMainTransferToOrderLine.[ReadOnly]("CycleEndDate") = False
                        _NewMainTransferToOrderLine.CycleEndDate = _NewEndDate
                        _NewMainTransferToOrderLine.[ReadOnly]("GraceDate") = False
                        ' The grace date is the end date plus GraceUnits months, with the time
                        ' part dropped. AddMonths clamps the day, so an end date on the 31st with
                        ' one grace month lands on the last day of a 30-day month.
                        _NewMainTransferToOrderLine.GraceDate = CDate(_NewMainTransferToOrderLine.CycleEndDate.AddMonths(_NewMainTransferToOrderLine.RateCodeItem.GraceUnits).ToShortDateString())

                        'If Subscription then add the member end date recalculation
                        If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                            _NewMainTransferToOrderLine.EndIssue = EndIssue
                        End If

                        _NewMainTransferToOrderLine.IsProrationRequired = False

                        'apply end date to Members as they will not get prorated
                        For i As Integer = 0 To _TransferToOrderMaster.Details.Count - 1
                            ' Only member or subscription lines tied to the main line and already
                            ' in the Changed state get the new end date. Each gets the main line's
                            ' grace date, and proration is turned off for it.
                            If _
                                _TransferToOrderMaster.Details(i).CycleEndDate <> _NewEndDate And
                                _TransferToOrderMaster.Details(i).RelatedLineNumber = _NewMainTransferToOrderLine.OrderLineNumber And
                                _TransferToOrderMaster.Details(i).ObjectState = BusinessObjectState.Changed And
                                (_TransferToOrderMaster.Details(i).Subsystem = "MBR" Or _TransferToOrderMaster.Details(i).Subsystem = "SUB") Then

                                'enable the Member end date
                                _TransferToOrderMaster.Details(i).[ReadOnly]("CycleEndDate") = False
                                'prevent recursion
                                OldReadOnlyStatus = _TransferToOrderMaster.Details(i).PreventRecursion
                                _TransferToOrderMaster.Details(i).PreventRecursion = True

                                'set the new value for the member end date
                                _TransferToOrderMaster.Details(i).CycleEndDate = _NewEndDate

                                'the grace date is based on member's end date
                                'hence, it has to be set entirely independently of the parent line
                                _TransferToOrderMaster.Details(i).[ReadOnly]("GraceDate") = False
                                _TransferToOrderMaster.Details(i).GraceDate = _NewMainTransferToOrderLine.GraceDate
                                'reset recursion prevention
                                _TransferToOrderMaster.Details(i).PreventRecursion = OldReadOnlyStatus
                                _TransferToOrderMaster.Details(i).IsProrationRequired = False
                            End If
                        Next
                    End If
                    ' The guard is cleared before UpdateAfterNewEndDateModification so that its
                    ' changes are not suppressed.
                    _NewMainTransferToOrderLine.PreventRecursion = False
                    If EndDateChangedFromDefaultOrUser Then
                        'this procedure sets the IsProrationRequired to false
                        'which fires the proration logic.
                        UpdateAfterNewEndDateModification()

                        ' The UI is refreshed only after a ship-to customer has been chosen.
                        If Container IsNot Nothing AndAlso XferToShipMasterCustomerId <> "" Then
                            DirectCast(Container, orderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                        End If
                    End If
                End If
                If _NewMainTransferToOrderLine IsNot Nothing Then _NewMainTransferToOrderLine.PreventRecursion = TransferToOrder
            End Set
        End Property

        Public Property TransferDate As Date Implements CALNENIX.API.Core.IOrderTransfer.TransferDate
            Get
                Return _TransferDate
            End Get
            Set(ByVal value As Date)
                ' The previous date, kept so it can be restored if the update fails.
                Dim tmp As Date = _TransferDate
                ' Issues on both orders are cleared on every assignment, before validation adds
                ' new ones, so only issues from the latest date remain.
                If _TransferredFromOrderMaster IsNot Nothing Then _TransferredFromOrderMaster.ValidationIssues.RemoveAll()
                If _NewOrderMaster IsNot Nothing Then _NewOrderMaster.ValidationIssues.RemoveAll()
                'if date is set (not nothing)
                If value <> Nothing Then
                    'validate the date passed in 
                    If ValidateTransferDate(value) Then
                        _MainTransferredOrderDetailLine.SetPropertyAccess(False)
                        _MainTransferredOrderDetailLine.TransferDate = value

                        'if the previous value is not nothing then
                        'evaluate if a change is being made
                        'that means at least one transfer was made
                        If _TransferDate <> Nothing Then
                            ' A transfer date already exists, so this is a change, and the
                            ' dependent lines are recalculated. On the first valid date the value
                            ' is only stored.
                            _TransferDate = value

                            If _NewMainTransferToOrderLine IsNot Nothing Then 'Null during CustomDeserialization.
                                'if value is Nothing this allows a reset of the dates in the code immediately below
                                If Not UpdateAfterXferDateModification() Then
                                    ' If the update rejects the new date, the previous date is
                                    ' restored and the update is run again so the lines are
                                    ' recalculated for the old date.
                                    _TransferDate = tmp
                                    UpdateAfterXferDateModification()
                                End If

                                If Container IsNot Nothing AndAlso XferToShipMasterCustomerId <> "" Then
                                    DirectCast(Container, orderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                                End If
                            End If
                        Else
                            _TransferDate = value
                        End If
                    End If
                    ' This event is raised for any non-Nothing value, even when validation fails,
                    ' and may follow the event raised just above.
                    If Container IsNot Nothing AndAlso XferToShipMasterCustomerId <> "" Then
                        DirectCast(Container, orderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If
                Else
                    ' Clearing the date leaves the transferred line's own TransferDate as it was.
                    _TransferDate = Nothing
                End If
            End Set
        End Property
#End Region

#Region ":: RateInfo"

        Public ReadOnly Property OriginalRateCode As String Implements IOrderTransfer.OriginalRateCode
            Get
                Return _MainTransferredOrderDetailLine.RateCode.Description
            End Get
        End Property

        Public ReadOnly Property OriginalRateStructure As String Implements IOrderTransfer.OriginalRateStructure
            Get
                Return _MainTransferredOrderDetailLine.RateStructure.Description
            End Get
        End Property

        Public ReadOnly Property NewRateCode As String Implements IOrderTransfer.NewRateCode
            Get
                If XferToNewOrder Then
                    Return NewOrderLineInNewOrderRateCode
                Else
                    Return NewOrderLineInExistingOrderRateCode
                End If
            End Get
        End Property

        Public ReadOnly Property NewRateStructure As String Implements IOrderTransfer.NewRateStructure
            Get
                If XferToNewOrder Then
                    Return NewOrderLineInNewOrderRateStructure
                Else
                    Return NewOrderLineInExistingOrderRateStructure
                End If
            End Get
        End Property

        Public ReadOnly Property XferToOrderXRate As Decimal Implements CALNENIX.API.Core.IOrderTransfer.XferToOrderXRate
            Get
                If _TransferToOrderMaster IsNot Nothing Then
                    Return _TransferToOrderMaster.Xrate
                End If
                ' Zero when no target order is set.
                Return 0
            End Get
        End Property

        Public Property XferToOrderCurrencyCode As String Implements CALNENIX.API.Core.IOrderTransfer.XferToOrderCurrencyCode
            Get
                Return _XferToOrderCurrencyCode
            End Get
            Set(ByVal value As String)
                'validate the product if a product has been selected
                If TransferToProductID <> 0 AndAlso Not ValidateProductCurrency(TransferToProductID) Then
                    ' If a product is selected and rejects the currency, the assignment is dropped
                    ' silently.
                    Exit Property
                End If

                'set the TransferToOrder currency code
                _XferToOrderCurrencyCode = value

                'set the new order currency code
                _TransferToOrderMaster.CurrencyCodeString = value

                'set all detail lines currency
                For Each detail As IOrderDetail In _TransferToOrderMaster.Details
                    ' Every detail line on the target order takes the new currency, including
                    ' lines that were already on it.
                    detail.CurrencyCode = value
                Next
            End Set
        End Property

        Public ReadOnly Property XferToOrderCurrencyCodeList As ICodeList Implements CALNENIX.API.Core.IOrderTransfer.XferToOrderCurrencyCodeList
            Get
                ' Built on first read and then cached, so later currency or order changes do not
                ' refresh it. It holds the transferred line's currency and, when it differs, a
                ' base currency.
                If _XferToOrderCurrencyCodeList Is Nothing Then
                    _XferToOrderCurrencyCodeList = New CodeList
                    _XferToOrderCurrencyCodeList.Add(_MainTransferredOrderDetailLine.CurrencyCode)
                    'always add the master base currency to the list of valid currencies
                    If Not Utilities.StringsEqual(_MainTransferredOrderDetailLine.CurrencyCode, _TransferToOrderMaster.BaseCurrency) Then _XferToOrderCurrencyCodeList.Add(_TransferToOrderMaster.BaseCurrency)
                End If

                Return _XferToOrderCurrencyCodeList
            End Get
        End Property

#End Region

#End Region

#Region "Implementation"


#Region ":: OrderLevelTotal"

#Region "::: TotalPaidLessRefund"

        <Bindable(True)> _
        Private Property TotalPaidLessRefund As Decimal

            Get
                Return _TotalPaidLessRefund
            End Get
            Set(ByVal Value As Decimal)
                _TotalPaidLessRefund = Value
            End Set
        End Property

        Private Property TransferToLineStartIssue As Long

            Get
                Return _TransferToLineStartIssue
            End Get

            Set(ByVal Value As Long)
                _TransferToLineStartIssue = Value
            End Set

        End Property

        Private Property TransferredLineEndIssue As Long

            Get
                Return _TransferredLineEndIssue
            End Get

            Set(ByVal Value As Long)
                _TransferredLineEndIssue = Value
            End Set

        End Property

        ''' <summary>
        ''' Adds ActualAmount only for transaction type codes 1, 2 or 3 on the given line of the
        ''' source order, then flips the sign. Example: -100 and +20 give 80. With no matching
        ''' transactions it returns 0.
        ''' </summary>
        Private Function GetActualPaidLessRefund(ByVal OrderLineNumber As Integer) As Decimal

            GetActualPaidLessRefund = 0

            For Each tran As CALNENIX.API.AccountingInfo.IARTransaction In _TransferredFromOrderMaster.Transactions
                If (tran.TransactionTypeCodeString = "1" Or tran.TransactionTypeCodeString = "2" Or tran.TransactionTypeCodeString = "3") And OrderLineNumber = tran.OrderLineNumber Then
                    GetActualPaidLessRefund += tran.ActualAmount
                End If
            Next

            'multiply by -1 to represent correct amount
            GetActualPaidLessRefund = GetActualPaidLessRefund * -1

        End Function

#End Region

#Region "::: TotalActualRecognizedRevenue"

        <Bindable(True)> _
        Private Property TotalActualRecognizedRevenue As Decimal

            Get
                Return _TotalActualRecognizedRevenue
            End Get
            Set(ByVal Value As Decimal)
                _TotalActualRecognizedRevenue = Value
            End Set
        End Property


        ''' <summary>
        ''' Revenue already earned on the line for the served fraction: price plus shipping, less
        ''' unit, agency and coupon discounts. A fraction of zero makes every part zero.
        ''' </summary>
        Private Function ActualRecognizedRevenue(ByVal detailLine As IOrderDetail) As Decimal
            Dim UnitDiscount As Decimal = 0
            Dim AgencyUnitDiscount As Decimal = 0
            Dim TotalCouponAmount As Decimal = 0
            Dim TotalShipAmount As Decimal = 0
            Dim TotalUnitPrice As Decimal = 0
            Dim TotalOrderTotalWithoutInterest As Decimal = 0
            Dim totpaid As Decimal = 0

            'do recalculate the revenue

            UnitDiscount = Currency.Round(detailLine.ActualUnitDiscount * detailLine.OrderQuantity * FractionOfService, detailLine.CurrencyCode)
            AgencyUnitDiscount = Currency.Round(detailLine.ActualAgencyUnitDiscount * detailLine.OrderQuantity * FractionOfService, detailLine.CurrencyCode)
            TotalCouponAmount = Currency.Round(detailLine.ActualCouponAmount * FractionOfService, detailLine.CurrencyCode)
            TotalShipAmount = Currency.Round(detailLine.ActualShipAmount * FractionOfService, detailLine.CurrencyCode)
            TotalUnitPrice = Currency.Round(FractionOfService * (detailLine.ActualUnitPrice * detailLine.OrderQuantity + detailLine.ActualAdjustment), detailLine.CurrencyCode)

            ' Each component is scaled by FractionOfService and rounded to the line currency on
            ' its own before they are combined. Example: fraction 0.25, unit price 40, quantity 3,
            ' no adjustment, ship 8, no discounts or coupon gives 30 + 2 = 32.
            TotalOrderTotalWithoutInterest = TotalUnitPrice + TotalShipAmount - UnitDiscount - AgencyUnitDiscount - TotalCouponAmount

            'need to calculate the amount paid less refunds
            'add in calculation of total paid less refunds as it relates to the PS due amounts for the line. 

            'ES-14783 - Total Prepaid Revenue should not include Pre-Paid maturing revenues that occur after the Start of service period. 
            'the amount recognized is the amount actually paid for the service until the service is transferred. 
            'Recognize no revenue for the transferred added to the new order line item. 
            If detailLine.PaymentSchedules.Count > 0 Then
                For i As Integer = 0 To detailLine.PaymentSchedules.Count - 1
                    ' Due amounts are added in schedule order, and the loop stops at the first
                    ' prefix that matches the computed net.
                    totpaid += detailLine.PaymentSchedules(i).ActualDueAmount
                    'Note that using equality between decimals will often cause problems
                    'in the current case where the revenue amount is less than penny
                    'equality checks will NOT work. If one penny rounds up or down in the
                    'wrong direction the entire process falls apart.

                    'I've put in a check to resolve 0.009999999 = 0.01, etc but this issue
                    'is definitelty not resolved and that is totaly disssapointing.
                    If Math.Round(totpaid - TotalOrderTotalWithoutInterest, 1) = 0 Then
                        Exit For
                    End If

                Next

                ' Once the running total is within 0.05 of the computed net, the paid total
                ' replaces it, so recognized revenue matches the schedule amounts rather than the
                ' separately rounded parts. Example: computed 32.00, schedules 16.01 + 16.01 give
                ' 32.02, which is returned. If no prefix of the schedules gets that close, the
                ' computed net is returned.
                If Math.Round(totpaid - TotalOrderTotalWithoutInterest, 1) = 0 Then
                    TotalOrderTotalWithoutInterest = totpaid
                End If
            End If

            Return TotalOrderTotalWithoutInterest
        End Function
#End Region

#Region "::: OrderDate"
        ''' <summary>
        ''' Inside an adjustment batch for the current org and unit, new lines take the batch date.
        ''' Otherwise they take the line's sales date. The batch type is compared in upper case, so
        ''' its case does not matter.
        ''' </summary>
        Private Function GetOrderDate() As Date

            'CALNENIX 4.7 - PI8 changes the order date for the new end dated order 
            'line only when the task is being performed at an adjustment page. 

            '1. Turn the Order Date read-only for New End Dated order lines. 
            'This should also be the case for New End Dated order lines in an existing order. 
            'Date changed from Batch Page to ???. Order Date on trans. form and summary page now remain as the order date from the parent pages.

            '2. Batch Changes: During the Transaction Entry process, if the Financial Batch page is launched by the end dates processing from Customer Services First Screen, 
            'set the order date of the newly created End Dated order lines to the Order Date of the respective Customer Services order lines. 
            'When the financial bach is posted, the AR transactions are posted on the customer services order dates.

            'CALNENIX 4.6 took the following path. If the Financial Batch page is the first page of the complete end dating process based on the current security context 
            '(Org Id and Org Unit Id) change the order date of the newly created End Dated order lines to the Batch date. This is a TEMPORARY fix until the 
            'code restructure is implemented post CALNENIX 4.6. From that point hence, this behavior will change to applying the Customer Order date to the new order lines.

            'CALNENIX 4.7 
            Dim NewOrderDate As Date = App.ServerDateTime.Date
            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                NewOrderDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
            Else
                NewOrderDate = GetOrderLineSalesDate()
            End If

            Return NewOrderDate
        End Function
#End Region

#End Region

#Region ":: DetailLevelTotal"

#Region "::: ActualTaxRecognized"
        ''' <summary>
        ''' Tax earned is the line tax times the quantity times the fraction of service. Example:
        ''' tax 2.50, quantity 2, fraction 0.5 gives 2.50. The result is also kept in
        ''' _TotalTaxAmountRecognized.
        ''' </summary>
        Private Function ActualTaxRecognized(ByVal detailLine As IOrderDetail) As Decimal
            'note that this code is performing correctly
            'upon testing. If this function is being hit there is NO tax being charged
            _TotalTaxAmountRecognized = Currency.Round(detailLine.ActualTaxAmount * detailLine.OrderQuantity * FractionOfService, detailLine.CurrencyCode)
            Return _TotalTaxAmountRecognized
        End Function
#End Region

#End Region

#Region ":: OrderTransfer Level Total"

#Region "::: TotalActualTaxRecognized"

        <Bindable(True)> _
        Private Property TotalActualTaxRecognized As Decimal

            Get
                Return _TotalActualTaxRecognized
            End Get
            Set(ByVal Value As Decimal)
                _TotalActualTaxRecognized = Value
            End Set
        End Property
#End Region

#Region "::: FractionOfService"
        ''' <summary>
        ''' Computed once from the transferred line and cached. A value assigned before the first
        ''' read is replaced by the computed value, because the setter does not mark it as computed.
        ''' </summary>
        Private Property FractionOfService As Decimal

            Get

                'compute fraction of service if not already calculated
                If Not _IsFractionOfServiceComputed Then
                    'there should be no fraction of service for Misc charges nor for MTG orders
                    'also if service has been started and transferred in the same day
                    If _MainTransferredOrderDetailLine.Subsystem = "MTG" OrElse Me.OriginalBeginDate = Me.OriginalEndDate Then
                        ' Zero for MTG lines and for lines that begin and end on the same date.
                        ' This makes recognized revenue and tax zero as well.
                        _FractionOfService = 0
                    Else
                        'determine which date to use . if  user chose already to end date the customer service line  use that date
                        'otherwise, use batch date
                        If OriginalEndDate <> Nothing Then
                            'use the date on-screen .. user selected line to be end dated
                            _DateToCheck = OriginalEndDate
                        Else
                            'use the batch  date if this is an adjustment
                            'otherwise, use system date
                            _DateToCheck = App.ServerDateTime.Date

                            'in previous section of this if statement I changed this to use order sales date
                            'for processing based on sales date.  This change was coming from a defect which 
                            'stated that CALNENIX was using the incorrect batch date for the fraction of service
                            'calcuation.  I did not change the effective date here becuase this needs to 
                            'stay on the current date as assigned

                            'use the system date or batch date
                            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                                _DateToCheck = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
                            Else
                                _DateToCheck = GetOrderLineSalesDate()
                            End If
                        End If

                        'get the effective date for the line 
                        _EffectiveDate = GetEffectiveDate(CShort(_MainTransferredOrderDetailLine.OrderLineNumber), _DateToCheck)
                        _FractionOfService = GetFractionOfService(_MainTransferredOrderDetailLine, _EffectiveDate, "TransferFrom")
                    End If 'MTG

                    'set the fraction of service flag.
                    _IsFractionOfServiceComputed = True
                End If ' If Not _IsFractionOfServiceComputed Then

                Return _FractionOfService
            End Get
            Set(ByVal Value As Decimal)
                _FractionOfService = Value
            End Set
        End Property
#End Region

#Region "::: IsMultipleReceipt"

        ''' <summary>
        ''' Recomputed on every read. True as soon as one changed line that has a transfer-to order
        ''' carries type 1 transactions with two different positive receipt numbers. Receipts on
        ''' different lines are never compared with each other.
        ''' </summary>
        Public ReadOnly Property isMultipleReceipt As Boolean
            Get
                For Each detailLine As IOrderDetail In _TransferredFromOrderMaster.Details
                    'transfers needs to be evaluated if there is any...
                    'a transfer actually takes place only when there is an end date in the new end date fields 
                    If detailLine.TransferToOrder.Length > 0 And detailLine.ObjectState = BusinessObjectState.Changed Then

                        'get current receipt number for the line
                        Dim currentReceiptNumber As Long = 0
                        Dim firstReceiptNumber As Long = 0

                        'initialize 
                        firstReceiptNumber = 0
                        currentReceiptNumber = 0

                        'loop thru all transactions for the line
                        For Each arti As CALNENIX.API.AccountingInfo.IARTransaction In detailLine.OrderTransactions
                            'validate line # and trans type
                            If detailLine.OrderLineNumber = arti.OrderLineNumber AndAlso Utilities.StringsEqual(arti.TransactionTypeCodeString, "1") AndAlso arti.ReceiptNumber > 0 Then
                                'grab current receipt number from transaction level object
                                currentReceiptNumber = arti.ReceiptNumber

                                'if this is the first one set up as first
                                If firstReceiptNumber = 0 Then firstReceiptNumber = currentReceiptNumber

                                'compare the receipt numbers
                                If currentReceiptNumber <> firstReceiptNumber Then
                                    _IsMultipleReceipt = True
                                    Return _IsMultipleReceipt
                                End If
                            End If
                        Next
                    End If
                Next
                'always set to false
                _IsMultipleReceipt = False
                _IsMultipleReceiptComputed = True
                'default return value is false
                Return _IsMultipleReceipt
            End Get
        End Property
#End Region

#Region "    :::  IsLastIssueFulfillDateLaterThanXferDate"

        ''' <summary>
        ''' Reading this property has a side effect: each read that finds the condition true adds
        ''' another issue to the transferred line.
        ''' </summary>
        Private ReadOnly Property IsLastIssueFulfillDateLaterThanXferDate(ByVal transferDateToCheck As Date) As Boolean
            Get

                'tim#405 chg #21 code changes for Invalid Fulfillment (Subscription) - the purpose of this code is to 
                'find the fulfillment date that is the last record within the collection.  It then checks to see if 
                'the last issue date XFER_TO_FULFILL is later than the transfer date. If so, it throws an issue and 
                'bypasses all other order level logic.

                If _MainTransferredOrderDetailLine.SubscriptionIssueFulfillments.Count > 0 Then
                    ' The last fulfillment in the collection is taken as the latest issue. An
                    ' issue date on or after the transfer date counts as later.
                    Dim i As Integer = (_MainTransferredOrderDetailLine.SubscriptionIssueFulfillments.Count - 1)
                    If _MainTransferredOrderDetailLine.SubscriptionIssueFulfillments.Item(i).IssueDate >= transferDateToCheck Then
                        _IsLastIssueFulfillDateLaterThanXferDate = True
                    Else

                        _IsLastIssueFulfillDateLaterThanXferDate = False
                    End If
                Else
                    _IsLastIssueFulfillDateLaterThanXferDate = False
                End If

                If _IsLastIssueFulfillDateLaterThanXferDate Then 'is true
                    Dim trIssue As OrderTransferIssue = Me.GetOrderTransferIssue("LastIssueFulfillDateLaterThanTransferDate")
                    trIssue.IsLastIssueFulfillDateForTransferredOrderLaterThanTransferDate = True

                    'add sucessful transfer to Transferred From Line's ValidationIssues object
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(trIssue)
                End If

                Return _IsLastIssueFulfillDateLaterThanXferDate
            End Get
        End Property

#End Region

#End Region

        Private Property OriginalOrderPayFrequencyCodes As SortedList

            Get
                Return _OriginalOrderPayFrequencyCodes
            End Get

            Set(ByVal value As SortedList)
                _OriginalOrderPayFrequencyCodes = value
            End Set

        End Property

#End Region

    End Class

End Namespace

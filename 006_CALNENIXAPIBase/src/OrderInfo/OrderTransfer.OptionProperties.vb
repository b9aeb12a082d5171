' Holds the option properties of an order transfer: flags that shape the new order, a rate-code
' setter that re-prices and re-dates the new-order line, a computed new-line price, a proration
' switch, and read-only access to the order masters involved. The rate-code, proration and
' full-term setters share the same order-line, date and price fields, and each of them tells the
' owning OrderTransfers list that item 0 changed so bound views refresh. Price and rate-code
' changes meet in UpdatedNewLinePrice, whose setter pushes a price onto the chosen line only when
' IsPriceUpdateRequired.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace OrderInfo

    Partial Public Class OrderTransfer
        Implements IOrderTransfer, INotifyPropertyChanged

        ''' <summary>
        ''' Stays Nothing until ValidationIssues is first read, which creates it once and returns
        ''' that same instance from then on.
        ''' </summary>
        Private _ValidationIssues As CALNENIX.API.Core.Validation.IIssuesCollection

        ''' <summary>
        ''' CopyMarketCodeFlag and CopyDiscountFlag only store their values here, while
        ''' CreateAsFullTermOrder's setter also moves dates.
        ''' </summary>
        Private _CopyMarketCodeFlag As Boolean
        Private _CopyDiscountFlag As Boolean
        Private _CreateAsFullTermOrder As Boolean
        Private _AddNewProductToRenewal As Boolean

        ''' <summary>
        ''' Set only by the ProrateNewOrder setter, so the original order always follows the new
        ''' order's proration choice.
        ''' </summary>
        Private _ProrateOriginalOrder As Boolean

        ''' <summary>
        ''' The getter reads the description from the new-order line when one exists, else from the
        ''' existing-order line, but the setter works only on the new-order line.
        ''' </summary>
        Public Property NewOrderLineInNewOrderRateCode As String Implements Core.IOrderTransfer.NewOrderLineInNewOrderRateCode
            Get
                If _NewOrderLineInNewOrder IsNot Nothing Then
                    Return _NewOrderLineInNewOrder.RateCode.Description
                Else
                    Return _NewOrderLineInExistingOrder.RateCode.Description
                End If
            End Get
            Set(Value As String)
                Dim NoOfTermsInOrderLine As Integer
                Dim NoOfTermsInRateCode As Integer
                Dim po As Boolean


                ' Assigning the code the line already has returns at once, so no re-pricing, date
                ' reset or list notification happens.
                If _NewOrderLineInNewOrder.RateCodeString = Value Then Return

                ' Only codes found in the rate code's list are applied; any other value leaves the
                ' line as it was but still raises ItemChanged so the bound row refreshes.
                If _NewOrderLineInNewOrder.RateCode.List.Contains(Value) Then
                    ' The RateCode read-only state is saved in po and lifted for the assignment,
                    ' then restored once dates and order date are handled.
                    po = CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("RateCode")
                    CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("RateCode") = False
                    ' Units of the current rate item are taken before the code changes, so they
                    ' can be compared with the new item's units.
                    NoOfTermsInOrderLine = _NewOrderLineInNewOrder.RateCodeItem.NumberOfUnits
                    ' PreventRecursion is cleared for the code assignment, set True around the
                    ' date writes below, and cleared again afterwards.
                    _NewOrderLineInNewOrder.PreventRecursion = False
                    _NewOrderLineInNewOrder.RateCode.Code = Value
                    ' The display price is taken from the new-order line's PriceItem.
                    ' Assigning UpdatedNewLinePrice then runs its setter, which pushes the price
                    ' to the line when IsPriceUpdateRequired.
                    _NewOrderLineInNewOrder.DisplayUnitPrice = _NewOrderLineInNewOrder.PriceItem.Price
                    Me.UpdatedNewLinePrice = _NewOrderLineInNewOrder.DisplayUnitPrice

                    If Container IsNot Nothing Then
                        CType(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If

                    NoOfTermsInRateCode = _NewOrderLineInNewOrder.RateCodeItem.NumberOfUnits
                    ' With equal unit counts (say 12 and 12) the transfer's NewBeginDate and
                    ' NewEndDate are forced onto the line and proration is switched off; with
                    ' different counts the line keeps the end date the new code gave it.
                    If NoOfTermsInRateCode = NoOfTermsInOrderLine Then

                        CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("CycleBeginDate") = False
                        _NewOrderLineInNewOrder.PreventRecursion = True
                        If _NewOrderLineInNewOrder.CycleBeginDate <> Me.NewBeginDate Then
                            _NewOrderLineInNewOrder.CycleBeginDate = Me.NewBeginDate
                            _NewOrderLineInNewOrder.IsProrationRequired = False
                        End If

                        CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("CycleEndDate") = False
                        _NewOrderLineInNewOrder.PreventRecursion = True
                        If _NewOrderLineInNewOrder.CycleEndDate <> Me.NewEndDate Then
                            _NewOrderLineInNewOrder.CycleEndDate = Me.NewEndDate
                            CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("GraceDate") = False
                            ' Grace date is the cycle end plus GraceUnits months, passed through
                            ' ToShortDateString and CDate to drop the time part; an end on the
                            ' 31st with GraceUnits 1 lands on the last day of a shorter following
                            ' month, because AddMonths clamps the day.
                            _NewOrderLineInNewOrder.GraceDate = CDate(_NewOrderLineInNewOrder.CycleEndDate.AddMonths(_NewOrderLineInNewOrder.RateCodeItem.GraceUnits).ToShortDateString)

                            _NewOrderLineInNewOrder.IsProrationRequired = False
                        End If
                        _NewOrderLineInNewOrder.PreventRecursion = False
                    Else
                        ' The transfer takes the line's new end date, and the flag records that
                        ' the rate change caused it.
                        Me.NewEndDate = _NewOrderLineInNewOrder.CycleEndDate
                        _EndDateChangeDueToRateChange = True
                    End If

                    ' The new master's order date is refreshed, and its exchange rate is reset
                    ' only when its currency differs from the organization's.
                    If _NewOrderMaster IsNot Nothing Then
                        CType(_NewOrderMaster, IBusinessObject).ReadOnly("OrderDate") = False
                        _NewOrderMaster.OrderDate = GetOrderDate()
                        If _NewOrderMaster.CurrencyCodeString <> _NewOrderMaster.OrganizationInfo.CurrencyCodeString Then
                            SetOrderMasterExchangeRate(_NewOrderMaster)
                        End If
                    End If


                    ' RateCode gets back its earlier read-only state, but OrderDate is unlocked
                    ' just for the write and then locked whatever it was before.
                    CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("RateCode") = po
                    CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("OrderDate") = False
                    _NewOrderLineInNewOrder.OrderDate = GetOrderDate()

                    CType(_NewOrderLineInNewOrder, IBusinessObject).ReadOnly("OrderDate") = True

                    ' The exchange rate must be set before amounts are recomputed, since
                    ' UpdateAmountsAfterXRateChange follows the rate change.
                    If _NewOrderLineInNewOrder.CurrencyCode <> _NewOrderLineInNewOrder.OrderMaster.OrganizationInfo.CurrencyCodeString Then
                        SetOrderDetailExchangeRate(_NewOrderLineInNewOrder)
                        UpdateAmountsAfterXRateChange(_NewOrderLineInNewOrder)
                    End If

                Else
                    If Container IsNot Nothing Then
                        CType(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property ValidationIssues As Core.Validation.IIssuesCollection Implements IOrderTransfer.ValidationIssues
            Get

                If _ValidationIssues Is Nothing Then
                    _ValidationIssues = New Core.Validation.IssuesCollection
                End If
                Return _ValidationIssues

            End Get
        End Property

        Public ReadOnly Property TransferToOrderMaster As Core.IBusinessObject Implements Core.IOrderTransfer.TransferToOrderMaster
            Get
                Return _TransferToOrderMaster
            End Get
        End Property

        Public ReadOnly Property TransferredFromOrderMaster As Core.IBusinessObject Implements Core.IOrderTransfer.TransferredFromOrderMaster
            Get
                Return _TransferredFromOrderMaster
            End Get
        End Property

        Public ReadOnly Property NewOrderMaster As Core.IBusinessObject Implements Core.IOrderTransfer.NewOrderMaster
            Get
                Return _NewOrderMaster
            End Get
        End Property

        ''' <summary>
        ''' Needs _TransferToOrderMaster and its bill-to customer to be set, since neither is
        ''' checked for Nothing.
        ''' </summary>
        Public ReadOnly Property XferToBillCustomerName As String Implements Core.IOrderTransfer.XferToBillCustomerName
            Get
                Return _TransferToOrderMaster.BillToCustomer.LabelName
            End Get
        End Property

        ''' <summary>
        ''' Determines if un-posted payments exist against the transferred out order
        ''' </summary>
        ''' <returns>True - unposted payments exist (therefore paymentsout), False - no unposted payments</returns>
        Public ReadOnly Property UnpostedReceiptsExist As Boolean Implements Core.IOrderTransfer.UnpostedReceiptsExist
            Get
                ' The flag is reset on every read, so the result reflects the transactions as they
                ' are now; with multiple receipts the search is skipped and False is returned.
                _UnPostedPaymentExist = False

                If Not isMultipleReceipt Then

                    For Each detail As CALNENIX.API.OrderInfo.IOrderDetail In _TransferredFromOrderMaster.Details

                        For Each otxn As CALNENIX.API.Base.AccountingInfo.ARTransaction In _TransferredFromOrderMaster.Transactions

                            ' A match is a transaction with type code "1" on the same line number
                            ' as any detail and not yet posted; the first match returns True,
                            ' otherwise every detail is checked against every transaction.
                            If otxn.TransactionTypeCodeString = "1" And otxn.OrderLineNumber = detail.OrderLineNumber And Not otxn.PostedFlag Then
                                _UnPostedPaymentExist = True
                                Return _UnPostedPaymentExist
                            End If

                        Next

                    Next
                End If

                Return _UnPostedPaymentExist
            End Get
        End Property

        Public Property CopyMarketCodeFlag As Boolean Implements Core.IOrderTransfer.CopyMarketCodeFlag
            Get
                Return _CopyMarketCodeFlag
            End Get
            Set(value As Boolean)
                _CopyMarketCodeFlag = value
            End Set
        End Property

        Public Property CopyDiscountFlag As Boolean Implements Core.IOrderTransfer.CopyDiscountFlag
            Get
                Return _CopyDiscountFlag
            End Get
            Set(value As Boolean)
                _CopyDiscountFlag = value
            End Set
        End Property

        Public Property CreateAsFullTermOrder As Boolean Implements Core.IOrderTransfer.CreateAsFullTermOrder
            Get
                Return _CreateAsFullTermOrder
            End Get
            Set(value As Boolean)
                ' Nothing happens unless the value really changes, and dates move only when a
                ' transfer-to product is set (nonzero ID).
                If value <> _CreateAsFullTermOrder Then
                    _CreateAsFullTermOrder = value

                    If _TransferToProductID <> 0 Then
                        If value Then
                            'transfer date should be a day after the full term date of the to order line
                            _NewMainTransferToOrderLine.CycleBeginDate = _NewBeginDate.AddDays(1)

                            ' Reassigning TransferDate its own value runs the TransferDate setter
                            ' again after the begin date has moved.
                            TransferDate = _TransferDate
                        Else
                            ' Turning the option off brings back the line's end date from before
                            ' the transfer.
                            NewEndDate = _OriginalOrderLineEndDateBeforeTransfer
                        End If

                        If Container IsNot Nothing Then
                            CType(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                        End If

                        ' Whichever branch ran, the resulting NewEndDate is kept as the end date
                        ' after the product change.
                        _NewEndDateAfterProductChange = NewEndDate
                    End If

                End If
            End Set
        End Property

        Public Property AddNewProductToRenewal As Boolean Implements Core.IOrderTransfer.AddNewProductToRenewal
            Get
                Return _AddNewProductToRenewal
            End Get
            Set(value As Boolean)
                If value <> _AddNewProductToRenewal Then
                    _AddNewProductToRenewal = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The getter reads the new-order line when transferring to a new order, else the
        ''' existing-order line, and stores its result in _UpdatedNewLinePrice.
        ''' </summary>
        Public Property UpdatedNewLinePrice As Decimal Implements Core.IOrderTransfer.UpdatedNewLinePrice
            Get
                Dim isPriceUpdate As Boolean
                Dim newLine As CALNENIX.API.OrderInfo.IOrderDetail = Nothing

                isPriceUpdate = IsPriceUpdateRequired()
                If XferToNewOrder Then
                    newLine = _NewOrderLineInNewOrder
                Else
                    newLine = _NewOrderLineInExistingOrder
                End If

                ' With no price update required and the dues schedule IDs empty or different, the
                ' price is just the new line's base unit price.
                If isPriceUpdate = False AndAlso (String.IsNullOrEmpty(newLine.DuesScheduleId) OrElse Not Utilities.StringsEqual(newLine.DuesScheduleId, _MainTransferredOrderDetailLine.DuesScheduleId)) Then

                    _UpdatedNewLinePrice = newLine.BaseUnitPrice

                    'DuesScheduleId of the transferred out and the new line are equal = Deferred Pricing. 
                ElseIf Not String.IsNullOrEmpty(newLine.DuesScheduleId) AndAlso Utilities.StringsEqual(newLine.DuesScheduleId, _MainTransferredOrderDetailLine.DuesScheduleId) Then

                    ' Matching, non-empty dues schedule IDs mean deferred pricing: the unserved
                    ' share times the transferred line's original base price, rounded in that
                    ' line's currency; FractionOfService 0.25 and 120.00 give 0.75 × 120 = 90.00.
                    _UpdatedNewLinePrice = Currency.Round(CDec((1 - Me.FractionOfService) * CType(_MainTransferredOrderDetailLine, IBusinessObject).GetOriginalPropertyValue("BaseUnitPrice")), _MainTransferredOrderDetailLine.CurrencyCode)
                End If


                ' When an update is required and the schedules don't match, neither branch runs
                ' and the value last stored, for example by the setter, is returned.
                Return _UpdatedNewLinePrice
            End Get
            Set(value As Decimal)
                ' The value is always stored, but it reaches the chosen line's DisplayUnitPrice
                ' only when IsPriceUpdateRequired is True.
                _UpdatedNewLinePrice = value

                If IsPriceUpdateRequired() Then
                    If XferToNewOrder Then
                        _NewOrderLineInNewOrder.DisplayUnitPrice = _UpdatedNewLinePrice
                    Else
                        _NewOrderLineInExistingOrder.DisplayUnitPrice = _UpdatedNewLinePrice
                    End If
                End If

            End Set
        End Property

        Public Property ProrateNewOrder As Boolean Implements Core.IOrderTransfer.ProrateNewOrder
            Get
                Return _ProrateNewOrder
            End Get
            Set(value As Boolean)
                ' Sets proration for the new and the original order together; "Month" is the
                ' default proration when on and an empty string when off.
                _ProrateNewOrder = value

                _ProrateOriginalOrder = _ProrateNewOrder

                If value Then
                    _DefaultProration = "Month"
                Else
                    _DefaultProration = String.Empty
                End If

                ' Clearing the three Computed flags before ComputeInitialSummaryAmounts lets the
                ' summary be rebuilt for the new proration setting.
                _IsMultipleReceiptComputed = False
                _IsOriginalProductTotalComputed = False
                _IsFractionOfServiceComputed = False

                ComputeInitialSummaryAmounts(False)

                If Container IsNot Nothing Then
                    CType(Container, OrderTransfers).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.ItemChanged, 0))
                End If
            End Set
        End Property

        Public ReadOnly Property ProrateOriginalOrder As Boolean Implements Core.IOrderTransfer.ProrateOriginalOrder
            Get
                Return _ProrateOriginalOrder
            End Get
        End Property

        ''' <summary>
        ''' These three auto-properties only store values and have no side effects here.
        ''' </summary>
        Public Property ActualRecognizedService As Decimal Implements Core.IOrderTransfer.ActualRecognizedService

        Public Property RemainingRecognizedService As Decimal Implements Core.IOrderTransfer.RemainingRecognizedService

        Public Property CanProrateTransfer As Boolean Implements Core.IOrderTransfer.CanProrateTransfer


#Region "Event"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Exceptions thrown by handlers are rethrown unchanged, so they reach the caller of
        ''' NotifyPropertyChanged.
        ''' </summary>
        Public Sub NotifyPropertyChanged(propertyName As String)
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

    End Class

End Namespace

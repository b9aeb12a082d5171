' Exposes the destination side of an order transfer: the ship-to and bill-to customer ids, the
' target product, the new line's dates, read-only views of the source line, and stored or cached
' amounts. Most setters only store their value until _TransferToOrderMaster exists. After that
' they also edit that master, _MainTransferredOrderDetailLine (the line being moved) or
' _NewMainTransferToOrderLine (its replacement), and record validation issues on those objects.
' Changing the ship-to can revert itself, swap the product, or carry the bill-to along with it.
' Product and begin-date changes push cycle dates onto related membership and subscription lines.
' Many changes end by raising an ItemChanged event at index 0 on the owning OrderTransfers
' container.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace OrderInfo
Partial Public Class OrderTransfer
    Implements IOrderTransfer
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Member Variables"

#Region "Transfer From Members"
#End Region

#Region "Transfer To Members"
#End Region

#Region "Transfer Calculations"

    'New Order Info

#End Region

#Region "Business Objects"
#End Region


#Region "Transfer To Order Update Methods"

#End Region

#End Region

#Region "Public Properties"

    Public Property XferToShipSubCustomerId() As Integer Implements IOrderTransfer.XferToShipSubCustomerId
        Get
            Return _XferToShipSubCustomerId
        End Get
        Set(ByVal Value As Integer)
            ' These values are captured before the new id is stored. The end date can then be put
            ' back after a product swap, and the bill-to/ship-to match reflects the pairing from
            ' before this change, because the getter recomputes it from the live ids.
            Dim bEndDateChange As Boolean
            Dim dtEndDate As Date = Me.NewEndDate
            Dim PostalCodeString As String = String.Empty
            Dim key As String = String.Empty
            Dim bBillToEqualShipTo As Boolean = Me.IsBillToEqualShipTo
            ' The id is stored even when no transfer-to master exists yet; all the work below
            ' needs that master, and the value may still be reverted there.
            _XferToShipSubCustomerId = Value
            If Not _TransferToOrderMaster Is Nothing Then
                ' Validation runs only when the chosen ship-to differs from the source line's
                ' ship-to in either the master or the sub id.
                If _MainTransferredOrderDetailLine.ShipMasterCustomerId <> Me._XferToShipMasterCustomerId Or
                    _MainTransferredOrderDetailLine.ShipSubCustomerId <> Me._XferToShipSubCustomerId Then
                    Dim ordTransferIssue As OrderTransferIssue
                    ' An earlier address issue answered No, or one with a response that has not
                    ' been responded to, cancels the change. Both ids go back to the source line's
                    ' ship-to, and Exit Property skips the product, ship-to and notification
                    ' steps.
                    If _MainTransferredOrderDetailLine.ValidationIssues.Count > 0 Then
                        For i As Integer = 0 To _MainTransferredOrderDetailLine.ValidationIssues.Count - 1
                            If _MainTransferredOrderDetailLine.ValidationIssues(i).Key.Contains("AddressNotValidIssue") Then
                                If _MainTransferredOrderDetailLine.ValidationIssues(i).Response IsNot Nothing Then
                                    If _MainTransferredOrderDetailLine.ValidationIssues(i).Response.StandardResponseValue = StandardResponseEnum.No _
                                      OrElse Not _MainTransferredOrderDetailLine.ValidationIssues(i).Responded Then
                                        Me._XferToShipMasterCustomerId = _MainTransferredOrderDetailLine.ShipMasterCustomerId
                                        Me._XferToShipSubCustomerId = _MainTransferredOrderDetailLine.ShipSubCustomerId
                                        Exit Property
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' PostalCodeString starts empty and is handed to ValidateAddressInfo. Whatever
                    ' it holds afterwards is what the zip-links check below compares with the
                    ' source line's postal code.
                    If Not ValidateAddressInfo(Me.XferToShipMasterCustomerId, Me.XferToShipSubCustomerId, PostalCodeString) Then
                        ordTransferIssue = New OrderTransferIssue(Me._MainTransferredOrderDetailLine, "AddressNotValidIssue")
                        ' The key is built from the source line and the issue name, so only one
                        ' AddressNotValidIssue per source line is added to the master.
                        key = OrderTransferIssue.GetKey(_MainTransferredOrderDetailLine, "AddressNotValidIssue")
                        If Not _TransferToOrderMaster.ValidationIssues.Contains(key) Then
                            ordTransferIssue.AddressNotValidIssue = True
                            _TransferToOrderMaster.ValidationIssues.Add(ordTransferIssue)
                            ' This is checked right after the add. If the stored issue already
                            ' carries a No answer, the ship-to is reverted and every issue on the
                            ' master is cleared.
                            If Me._TransferToOrderMaster.ValidationIssues(key).Responded AndAlso Me._TransferToOrderMaster.ValidationIssues(key).Response.StandardResponseValue = StandardResponseEnum.No Then
                                Me._XferToShipMasterCustomerId = Me._MainTransferredOrderDetailLine.ShipMasterCustomerId
                                Me._XferToShipSubCustomerId = _MainTransferredOrderDetailLine.ShipSubCustomerId
                                _TransferToOrderMaster.ValidationIssues.RemoveAll()
                            End If
                        End If
                    End If
                End If
                ' This is tested again because the block above may have restored the source
                ' ship-to; in that case nothing more happens apart from the notification.
                If _MainTransferredOrderDetailLine.ShipMasterCustomerId <> Me._XferToShipMasterCustomerId Or
                   _MainTransferredOrderDetailLine.ShipSubCustomerId <> Me._XferToShipSubCustomerId Then
                    ' For a membership line whose group includes zip links and whose postal code
                    ' changes, the product is swapped instead of reassigning the ship-to.
                    ' bEndDateChange stays False on this path, so the bill-to is never carried
                    ' along here.
                    If _MainTransferredOrderDetailLine.Subsystem = "MBR" Then
                        If _NewMainTransferToOrderLine.Product.MembershipProduct.MembershipGroupDetail.IncludeZipLinksFlag = True AndAlso
                           _MainTransferredOrderDetailLine.ShipAddress.PostalCode <> PostalCodeString Then
                            ChangeProductOnTransferToOrderMaster()
                            ' The swap can move the end date, so it is reset to the value captured
                            ' on entry.
                            Me.NewEndDate = dtEndDate
                        Else
                            bEndDateChange = AssignNewShipToForTransferToOrderLine(Me.XferToShipMasterCustomerId)
                        End If
                    Else
                        bEndDateChange = AssignNewShipToForTransferToOrderLine(Me.XferToShipMasterCustomerId)
                    End If
                    ' When the ship-to assignment reports an end-date change, the start is flagged
                    ' for reset. On a new order where bill-to matched ship-to beforehand, the
                    ' bill-to follows the new ship-to.
                    If bEndDateChange Then

                        Me.ResetInitialStart = True
                        If bBillToEqualShipTo And Me.XferToNewOrder Then
                            Me.XferToBillMasterCustomerId = Me.XferToShipMasterCustomerId
                            Me.XferToBillSubCustomerId = Me.XferToShipSubCustomerId
                        End If
                    End If
                End If
                ' The event always names index 0 rather than this transfer's position in the
                ' container.
                If Not Me.Container Is Nothing Then CType(Me.Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))
            End If

        End Set

    End Property

    ''' <summary>
    ''' Once a transfer-to master exists, the value is kept only if
    ''' AssignNewBillToForTransferToOrderLine accepts it; on False the previous bill-to master id
    ''' stays.
    ''' </summary>
    Public Property XferToBillMasterCustomerId() As String Implements IOrderTransfer.XferToBillMasterCustomerId
        Get
            Return _XferToBillMasterCustomerId
        End Get
        Set(ByVal Value As String)
            If Not _TransferToOrderMaster Is Nothing Then
                If AssignNewBillToForTransferToOrderLine(Value) Then
                    _XferToBillMasterCustomerId = Value
                End If
            Else
                _XferToBillMasterCustomerId = Value
            End If
        End Set
    End Property

    Public Property XferToBillSubCustomerId() As Integer Implements IOrderTransfer.XferToBillSubCustomerId
        Get
            Return _XferToBillSubCustomerId
        End Get
        Set(ByVal Value As Integer)
            ' Unlike the master id, the sub id is written straight to the transfer-to master
            ' without any acceptance check.
            If Not _TransferToOrderMaster Is Nothing Then
                Me._TransferToOrderMaster.BillSubCustomerId = Value
                _XferToBillSubCustomerId = Value
                'Restore the original dates on newly added membership and subscription lines.
                For i As Integer = Me._TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                    Dim ordLine As IOrderDetail = Me._TransferToOrderMaster.Details(i)
                    If ordLine.SourceRow.RowState = DataRowState.Added Then
                        If ordLine.Subsystem = "MBR" Or ordLine.Subsystem = "SUB" Then
                            restoreOrderDates(Me._TransferToOrderMaster.Details(i))
                        End If
                    End If
                    ordLine = Nothing
                Next
            Else
                _XferToBillSubCustomerId = Value
            End If
        End Set
    End Property

    Public Property XferToNewBillTo() As Boolean Implements IOrderTransfer.XferToNewBillTo

        Get
            Return _XferToNewBillTo
        End Get
        Set(ByVal Value As Boolean)
            _XferToNewBillTo = Value

        End Set
    End Property

    Public Property XferToNewShipTo() As Boolean Implements IOrderTransfer.XferToNewShipTo

        Get
            Return _XferToNewShipTo
        End Get
        Set(ByVal Value As Boolean)
            _XferToNewShipTo = Value

        End Set
    End Property

    ''' <summary>
    ''' Assigning the current value again does nothing: no modification handler and no event.
    ''' </summary>
    Public Property XferToNewOrder() As Boolean Implements IOrderTransfer.XferToNewOrder

        Get
            Return _XferToNewOrder
        End Get
        Set(ByVal Value As Boolean)
            If _XferToNewOrder <> Value Then
                _XferToNewOrder = Value
                OnTransferToNewOrderModification()

                If Not Me.Container Is Nothing Then CType(Me.Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting True only stores the flag.
    ''' </summary>
    Public Property XferToNewProduct() As Boolean Implements IOrderTransfer.XferToNewProduct

        Get
            Return _XferToNewProduct
        End Get
        Set(ByVal Value As Boolean)
            _XferToNewProduct = Value
            ' Clearing the flag points the target back at the source line's product. This goes
            ' through the TransferToProductID setter, so its validation, product swap and date
            ' recalculation all run. Code, name and parent are copied as plain values.
            If Value = False Then
                If Me._MainTransferredOrderDetailLine.ProductId <> Me._NewMainTransferToOrderLine.ProductId Then
                    Me.TransferToProductID = Me._MainTransferredOrderDetailLine.ProductId
                    Me.TransferToProductCode = Me._MainTransferredOrderDetailLine.ProductCode
                    Me.TransferToProductName = Me._MainTransferredOrderDetailLine.ProductDescription
                    Me.TransferToProductParentProduct = Me._MainTransferredOrderDetailLine.ParentProduct
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter ignores _IsBillToEqualShipTo and compares the live ids. For example, bill 100/1
    ''' against ship 100/2 gives False.
    ''' </summary>
    Public Property IsBillToEqualShipTo() As Boolean Implements IOrderTransfer.IsBillToEqualShipTo
        Get
            If Me.XferToBillMasterCustomerId = Me.XferToShipMasterCustomerId And Me.XferToBillSubCustomerId = Me.XferToShipSubCustomerId Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            _IsBillToEqualShipTo = value
            ' The setter stores the flag but changes nothing else unless the transfer creates a
            ' new order.
            If Me.XferToNewOrder Then
                If _IsBillToEqualShipTo Then
                    Me.XferToBillMasterCustomerId = Me.XferToShipMasterCustomerId
                    Me.XferToBillSubCustomerId = Me.XferToShipSubCustomerId
                Else
                    ' Unchecking restores the bill-to of the order being transferred from, not the
                    ' previous transfer-to bill-to.
                    Me.XferToBillMasterCustomerId = Me._TransferredFromOrderMaster.BillMasterCustomerId
                    Me.XferToBillSubCustomerId = Me._TransferredFromOrderMaster.BillSubCustomerId

                End If
                ' The currency code is reassigned after the bill-to changes, using
                ' XferToOrderCurrencyCode.
                Me._TransferToOrderMaster.CurrencyCodeString = Me.XferToOrderCurrencyCode
                If Not Me.Container Is Nothing Then CType(Me.Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))
            End If
        End Set
    End Property

    Public Property ResetInitialStart() As Boolean Implements IOrderTransfer.ResetInitialStart

        Get
            Return _ResetInitialStart
        End Get
        Set(ByVal Value As Boolean)
            _ResetInitialStart = Value
        End Set
    End Property


#Region "TransferredFromProduct"

    Public ReadOnly Property TransferredProductID() As Long Implements IOrderTransfer.TransferredProductID

        Get
            Return Me._MainTransferredOrderDetailLine.ProductId
        End Get
    End Property


    Public ReadOnly Property XferredFromOrderCurrencyCode As String Implements IOrderTransfer.XferredFromOrderCurrencyCode
        Get
            Return Me._MainTransferredOrderDetailLine.CurrencyCode
        End Get
    End Property

    Public ReadOnly Property XferredFromOrderXRate As Decimal Implements IOrderTransfer.XferredFromOrderXRate
        Get
            Return Me._MainTransferredOrderDetailLine.Xrate
        End Get
    End Property


    ''' <summary>
    ''' The name, code and parent getters return an empty string when no source line is set, so they
    ''' can be bound before the transfer is initialised.
    ''' </summary>
    Public ReadOnly Property TransferredProductName() As String Implements IOrderTransfer.TransferredProductName

        Get
            If Not _MainTransferredOrderDetailLine Is Nothing Then
                Return _MainTransferredOrderDetailLine.ProductDescription
            Else
                Return ""
            End If
        End Get

    End Property

    Public ReadOnly Property TransferredProductCode() As String Implements IOrderTransfer.TransferredProductCode

        Get
            If Not _MainTransferredOrderDetailLine Is Nothing Then
                Return _MainTransferredOrderDetailLine.ProductCode
            Else
                Return ""
            End If
        End Get

    End Property


    Public ReadOnly Property TransferredParentProductCode() As String Implements IOrderTransfer.TransferredParentProductCode

        Get
            If Not _MainTransferredOrderDetailLine Is Nothing Then
                Return _MainTransferredOrderDetailLine.ParentProduct
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' A value of zero or less, or any value set while there is no transfer-to master, is stored
    ''' without checks. With a master, moving off zero is treated as the initial load and is only
    ''' stored. Later changes must pass both ValidateProductChange and ValidateProductCurrency; if
    ''' either fails, the old id stays. For example, loading 123 stores it, and then 456 is checked,
    ''' swapped onto the master and dated.
    ''' </summary>
    Public Property TransferToProductID() As Long Implements IOrderTransfer.TransferToProductID

        Get
            Return _TransferToProductID
        End Get

        Set(ByVal Value As Long)

            If Value <> _TransferToProductID Then
                If Not _TransferToOrderMaster Is Nothing And _TransferToProductID <> Value And Value > 0 Then
                    If _TransferToProductID = 0 Then  'first time we set the new product id so just set the value
                        _TransferToProductID = Value
                    ElseIf Me.ValidateProductChange(Value) AndAlso
                           Me.ValidateProductCurrency(Value) Then
                        _TransferToProductID = Value
                        ChangeProductOnTransferToOrderMaster()
                        ' The end date is taken from the new line's cycle end for any non-MBR/SUB
                        ' line, and for MBR/SUB only when the order is created as a full term.
                        ' Otherwise the existing NewEndDate is kept.
                        If (Utilities.StringInArr(_MainTransferredOrderDetailLine.Subsystem, New String() {"MBR", "SUB"}) AndAlso Me.CreateAsFullTermOrder) OrElse
                           Not Utilities.StringInArr(_MainTransferredOrderDetailLine.Subsystem, New String() {"MBR", "SUB"}) Then
                            Me.NewEndDate = Me._NewMainTransferToOrderLine.CycleEndDate
                            If Not Me.Container Is Nothing Then CType(Me.Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))

                        End If

                        ' These two flags are always set opposite each other from the rate code: a
                        ' prorated rate means the new order prorates and the transfer cannot.
                        Me.ProrateNewOrder = Me._NewMainTransferToOrderLine.RateCodeItem.ProrateAmountFlag
                        Me.CanProrateTransfer = Not Me._NewMainTransferToOrderLine.RateCodeItem.ProrateAmountFlag
                        ' The cached updated price is zeroed so it will be worked out again. The
                        ' grid is only told when a ship-to master id has been chosen.
                        If Me.IsPriceUpdateRequired Then
                            Me._UpdatedNewLinePrice = 0
                            If Not Me.Container Is Nothing And Me.XferToShipMasterCustomerId <> "" Then
                                CType(Me.Container, OrderTransfers).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))
                            End If
                        End If

                    End If

                Else
                    _TransferToProductID = Value
                End If
                ' This runs for every differing value, including one that validation rejected, so
                ' it records the end date as it stands after the attempt.
                _NewEndDateAfterProductChange = Me.NewEndDate
            End If

        End Set

    End Property

    ''' <summary>
    ''' This is empty until the new order master exists.
    ''' </summary>
    Public ReadOnly Property TransferToOrderNumber() As String Implements IOrderTransfer.TransferToOrderNumber

        Get
            If Not Me._NewOrderMaster Is Nothing Then
                Return Me._NewOrderMaster.OrderNumber
            Else
                Return ""
            End If

        End Get

    End Property

    Public Property TransferToProductCode() As String Implements IOrderTransfer.TransferToProductCode

        Get
            Return _TransferToProductCode
        End Get

        Set(ByVal Value As String)

            _TransferToProductCode = Value

        End Set

    End Property
    Public Property TransferToProductName() As String Implements IOrderTransfer.TransferToProductName
        Get
            Return _TransferToProductName
        End Get
        Set(ByVal Value As String)
            _TransferToProductName = Value
        End Set
    End Property

    Public Property TransferToProductParentProduct() As String Implements IOrderTransfer.TransferToProductParentProduct
        Get
            Return _TransferToProductParentProduct
        End Get
        Set(ByVal value As String)
            _TransferToProductParentProduct = value
        End Set
    End Property

#End Region

#Region "TransferCalculations"

    Public Property RecognizedService() As Decimal Implements IOrderTransfer.RecognizedService

        Get
            Return _RecognizedService
        End Get
        Set(ByVal Value As Decimal)
            _RecognizedService = Value
        End Set

    End Property

    ''' <summary>
    ''' The total is computed once and cached through _IsOriginalProductTotalComputed. It sums
    ''' ActualTotalAmount over the persistent source details that are the transferred line or
    ''' related to it, when the detail names a transfer-to order or the product is being changed.
    ''' For example, a main line of 100 and a related line of 25 give 125.
    ''' </summary>
    Public Property OriginalProductTotal() As Decimal Implements IOrderTransfer.OriginalProductTotal
        Get
            If Me._IsOriginalProductTotalComputed = False Then
                Me._OriginalProductTotal = 0
                Dim _objOrderDetail As IOrderDetail
                For Each _objOrderDetail In Me._TransferredFromOrderMaster.Details
                    If (_objOrderDetail.TransferToOrder.Length > 0 Or Me.TransferToProductID <> Me.TransferredProductID) And _objOrderDetail.ObjectState = Enumerations.BusinessObjectState.Persistent And
                    (_objOrderDetail.RelatedLineNumber = _OrderLineToBeTransferred Or _objOrderDetail.OrderLineNumber = _OrderLineToBeTransferred) Then
                        _OriginalProductTotal += _objOrderDetail.ActualTotalAmount
                    End If
                Next
                Me._IsOriginalProductTotalComputed = True
            End If
            Return Me._OriginalProductTotal
        End Get

        Set(ByVal Value As Decimal)

            ' The setter does not mark the total as computed, so a value assigned before the first
            ' read is replaced by the computed sum.
            _OriginalProductTotal = Value

        End Set

    End Property

    Public Property CreditToTransfer() As Decimal Implements IOrderTransfer.CreditToTransfer

        Get
            Return _CreditToTransfer
        End Get

        Set(ByVal Value As Decimal)
            ' The equality check changes nothing observable; the value ends up stored either way.
            If _CreditToTransfer <> Value Then
                _CreditToTransfer = Value
            End If
        End Set

    End Property

    Public Property CreditTransferred() As Decimal Implements IOrderTransfer.CreditTransferred
        Get
            Return _CreditTransferred
        End Get
        Set(ByVal Value As Decimal)
            _CreditTransferred = Value
        End Set
    End Property

    Public Property RemainingOrderBalance() As Decimal Implements IOrderTransfer.RemainingOrderBalance
        Get
            Return _RemainingOrderBalance
        End Get

        Set(ByVal Value As Decimal)
            _RemainingOrderBalance = Value
        End Set

    End Property

    Public Property OriginalPaidLessRefunded() As Decimal Implements IOrderTransfer.OriginalPaidLessRefunded
        Get
            Return _OriginalPaidLessRefunded
        End Get

        Set(ByVal Value As Decimal)
            _OriginalPaidLessRefunded = Value
        End Set

    End Property

    Public Property NewOrderBalance() As Decimal Implements IOrderTransfer.NewOrderBalance
        Get
            Return _NewOrderBalance
        End Get
        Set(ByVal Value As Decimal)
            _NewOrderBalance = Value
        End Set
    End Property

    Public Property NewProductTotal() As Decimal Implements IOrderTransfer.NewProductTotal


        Get
            Return _NewProductTotal
        End Get

        Set(ByVal value As Decimal)
            _NewProductTotal = value
        End Set

    End Property

#End Region

#Region "NewOrderInfo"

    Public Property OriginalBeginDate() As Date Implements IOrderTransfer.OriginalBeginDate

        Get
            ' Date.MinValue is the result when no source line exists.
            If Not _MainTransferredOrderDetailLine Is Nothing Then
                Return Me._MainTransferredOrderDetailLine.CycleBeginDate
            End If
            Return Date.MinValue
        End Get

        Set(ByVal Value As Date)

            ' A midnight-zero date, the same as Date.MinValue, is ignored. A real change to the
            ' source line's begin date also clears its proration requirement.
            If Not _MainTransferredOrderDetailLine Is Nothing And Value <> #12:00:00 AM# Then
                If Me._MainTransferredOrderDetailLine.CycleBeginDate <> Value Then
                    Me._MainTransferredOrderDetailLine.CycleBeginDate = Value
                    Me._MainTransferredOrderDetailLine.IsProrationRequired = False
                End If
            End If

        End Set

    End Property

    Public Property OriginalEndDate() As Date Implements IOrderTransfer.OriginalEndDate

        Get
            Return _OriginalEndDate
        End Get

        Set(ByVal Value As Date)

            _OriginalEndDate = Value

        End Set

    End Property

    Public Property NewBeginDate() As Date Implements IOrderTransfer.NewBeginDate

        Get
            Return _NewBeginDate
        End Get

        Set(ByVal Value As Date)
            Dim ordTransferIssue As OrderTransferIssue
            Dim dtBegin As Date
            Dim dtEnd As Date
            Dim bProrate As Boolean = False
            ' The field is always stored; dates are pushed to the order lines only for a non-zero
            ' date on an MBR or SUB new line.
            _NewBeginDate = Value

            If Value <> #12:00:00 AM# AndAlso Not _NewMainTransferToOrderLine Is Nothing AndAlso _
                                          (_NewMainTransferToOrderLine.Subsystem = "MBR" Or _NewMainTransferToOrderLine.Subsystem = "SUB") Then
                _NewMainTransferToOrderLine.SetPropertyAccess(False)
                ' The line's own PreventRecursion is captured here and restored after all related
                ' lines are updated, whatever the branches set in between.
                Dim blnOldRecursionHold As Boolean = _NewMainTransferToOrderLine.PreventRecursion
                ' If the product is kept, the original end date is not the day before the transfer
                ' date (a DateDiff other than 1) and the end date did not move because of a rate
                ' change, the line's own recalculation is suppressed. The same happens when this
                ' is not a master-product transfer. Full-term orders otherwise let the line
                ' recompute its end date. In any other case bProrate stays False and
                ' PreventRecursion keeps its prior value.
                If (XferToNewProduct = False AndAlso DateDiff(DateInterval.Day, _OriginalOrderLineEndDateBeforeTransfer, Me.TransferDate) <> 1 AndAlso _EndDateChangeDueToRateChange = False) _
                   OrElse Not Me.IsMasterProductTransfer() Then
                    _NewMainTransferToOrderLine.PreventRecursion = True
                    bProrate = False
                ElseIf Me.CreateAsFullTermOrder = True Then
                    _NewMainTransferToOrderLine.PreventRecursion = False
                    _NewMainTransferToOrderLine.IsProrationRequired = False
                    bProrate = True
                End If

                ' The begin date is made writable first so the assignment below is accepted; a
                ' subscription line also gets its start issue from TransferToLineStartIssue.
                _NewMainTransferToOrderLine.ReadOnly("CycleBeginDate") = False
                If _NewMainTransferToOrderLine.Subsystem = "SUB" Then
                    _NewMainTransferToOrderLine.StartIssue = TransferToLineStartIssue

                End If

                _NewMainTransferToOrderLine.CycleBeginDate = _NewBeginDate
                _NewMainTransferToOrderLine.IsProrationRequired = False


                ' When the line recomputes, its new cycle end is copied into the _NewEndDate field
                ' directly, bypassing the NewEndDate setter. Otherwise the transfer's end date is
                ' forced onto the line.
                If bProrate Then
                    _NewEndDate = _NewMainTransferToOrderLine.CycleEndDate
                Else
                    _NewMainTransferToOrderLine.CycleEndDate = NewEndDate
                    _NewMainTransferToOrderLine.ReadOnly("GraceDate") = False
                    ' The grace date is the cycle end plus GraceUnits months, with the time
                    ' removed by the short-date round trip. For example, 3 grace units put it
                    ' three months after the end.
                    _NewMainTransferToOrderLine.GraceDate = CDate(_NewMainTransferToOrderLine.CycleEndDate.AddMonths(_NewMainTransferToOrderLine.RateCodeItem.GraceUnits).ToShortDateString)
                    _NewMainTransferToOrderLine.PreventRecursion = False
                    _NewMainTransferToOrderLine.IsProrationRequired = False
                End If

                Dim intCtr1 As Integer
                Dim blnOldRecurs As Boolean
                ' Only added lines related to the main new line, of subsystem MBR or SUB, whose
                ' begin date differs from the new one are adjusted. Each borrows the main line's
                ' PreventRecursion during the update and gets its own value back afterwards.
                For intCtr1 = 0 To _TransferToOrderMaster.Details.Count - 1
                    If _TransferToOrderMaster.Details(intCtr1).CycleBeginDate <> _NewBeginDate And
                                _TransferToOrderMaster.Details(intCtr1).RelatedLineNumber = _NewMainTransferToOrderLine.OrderLineNumber And
                                _TransferToOrderMaster.Details(intCtr1).ObjectState = Enumerations.BusinessObjectState.Added And
                                (_TransferToOrderMaster.Details(intCtr1).Subsystem = "MBR" Or
                                _TransferToOrderMaster.Details(intCtr1).Subsystem = "SUB") Then

                        _TransferToOrderMaster.Details(intCtr1).ReadOnly("CycleEndDate") = False
                        blnOldRecurs = _TransferToOrderMaster.Details(intCtr1).PreventRecursion
                        _TransferToOrderMaster.Details(intCtr1).PreventRecursion = _NewMainTransferToOrderLine.PreventRecursion
                        ' Subscription lines are snapped to issue dates. When no issue fits, an
                        ' InvalidCycleBeginAndEndDate issue is added to the source line and that
                        ' date is left unchanged. Membership lines simply copy the main line's
                        ' dates.
                        If _TransferToOrderMaster.Details(intCtr1).Subsystem = "SUB" Then
                            dtBegin = Me.GetCycleBeginDate(_TransferToOrderMaster.Details(intCtr1), _NewMainTransferToOrderLine.CycleBeginDate)
                            If dtBegin > Date.MinValue Then
                                _TransferToOrderMaster.Details(intCtr1).CycleBeginDate = dtBegin
                            Else
                                ordTransferIssue = GetOrderTransferIssue("InvalidCycleBeginAndEndDate")
                                ordTransferIssue.InvalidCycleBeginAndEndDate = True
                                _MainTransferredOrderDetailLine.ValidationIssues.Add(ordTransferIssue)
                            End If
                            dtEnd = Me.GetCycleEndDate(_TransferToOrderMaster.Details(intCtr1), _NewMainTransferToOrderLine.CycleEndDate)
                            If dtEnd > Date.MinValue Then
                                _TransferToOrderMaster.Details(intCtr1).CycleEndDate = dtEnd
                            Else
                                ordTransferIssue = GetOrderTransferIssue("InvalidCycleBeginAndEndDate")
                                ordTransferIssue.InvalidCycleBeginAndEndDate = True
                                _MainTransferredOrderDetailLine.ValidationIssues.Add(ordTransferIssue)
                            End If

                        Else
                            _TransferToOrderMaster.Details(intCtr1).CycleBeginDate = _NewMainTransferToOrderLine.CycleBeginDate
                            _TransferToOrderMaster.Details(intCtr1).CycleEndDate = _NewMainTransferToOrderLine.CycleEndDate
                        End If
                        _TransferToOrderMaster.Details(intCtr1).PreventRecursion = blnOldRecurs
                        _TransferToOrderMaster.Details(intCtr1).IsProrationRequired = False

                    End If
                Next
                _NewMainTransferToOrderLine.PreventRecursion = blnOldRecursionHold
            End If

        End Set

    End Property

    ''' <summary>
    ''' This scans the issues in list order for the first issue dated after the given date. It
    ''' returns that issue's date, or the previous issue's date when the start issue code is CURRENT
    ''' and a previous issue exists. For example, with issues A, B, C and a date between A and B,
    ''' CURRENT gives A and any other code gives B. A date equal to a non-last issue resolves the
    ''' same way against the next issue.
    ''' </summary>
    Private Function GetCycleBeginDate(_orderDetail As OrderDetail, dtCycleBeginDate As Date) As Date
        Dim bDateCheck As Boolean = False
        If _orderDetail.Product.SubscriptionProduct IsNot Nothing Then
            For idx As Integer = 0 To _orderDetail.Product.SubscriptionProduct.Issues.Count - 1
                If dtCycleBeginDate < _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueDate Then
                    bDateCheck = True
                    If _orderDetail.Product.SubscriptionProduct.StartIssueCodeString = "CURRENT" AndAlso idx > 0 Then
                        dtCycleBeginDate = _orderDetail.Product.SubscriptionProduct.Issues(idx - 1).IssueDate
                    Else
                        dtCycleBeginDate = _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueDate
                    End If
                    Exit For
                ElseIf dtCycleBeginDate = _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueDate AndAlso idx = _orderDetail.Product.SubscriptionProduct.Issues.Count - 1 Then
                    bDateCheck = True
                    dtCycleBeginDate = _orderDetail.Product.SubscriptionProduct.Issues(Math.Max(idx - 1, 0)).IssueDate
                End If
            Next
        End If
        ' Date.MinValue is returned when there is no subscription product, no issues, or the date
        ' falls after the last issue. Callers treat that value as the failure signal.
        If bDateCheck Then Return dtCycleBeginDate
        Return Date.MinValue
    End Function
    ''' <summary>
    ''' This follows the same rules as GetCycleBeginDate but compares and returns issue end dates. A
    ''' date after the last issue's end date returns Date.MinValue, which the caller turns into an
    ''' invalid-date issue.
    ''' </summary>
    Private Function GetCycleEndDate(_orderDetail As OrderDetail, dtCycleEndDate As Date) As Date
        Dim bDateCheck As Boolean = False
        If _orderDetail.Product.SubscriptionProduct IsNot Nothing Then
            For idx As Integer = 0 To _orderDetail.Product.SubscriptionProduct.Issues.Count - 1
                If dtCycleEndDate < _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueEndDate Then
                    bDateCheck = True
                    If _orderDetail.Product.SubscriptionProduct.StartIssueCodeString = "CURRENT" AndAlso idx > 0 Then
                        dtCycleEndDate = _orderDetail.Product.SubscriptionProduct.Issues(idx - 1).IssueEndDate
                    Else
                        dtCycleEndDate = _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueEndDate
                    End If
                    Exit For
                ElseIf dtCycleEndDate = _orderDetail.Product.SubscriptionProduct.Issues(idx).IssueEndDate AndAlso idx = _orderDetail.Product.SubscriptionProduct.Issues.Count - 1 Then
                    bDateCheck = True
                    dtCycleEndDate = _orderDetail.Product.SubscriptionProduct.Issues(Math.Max(idx - 1, 0)).IssueEndDate
                End If
            Next
        End If
        If bDateCheck Then Return dtCycleEndDate
        Return Date.MinValue
    End Function


#End Region


#End Region

End Class
End Namespace

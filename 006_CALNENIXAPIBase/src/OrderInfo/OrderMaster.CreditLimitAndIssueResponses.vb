' This partial OrderMaster checks whether an order keeps its bill-to customer within the credit
' limit, and applies the user's answers to pending validation issues before a commit.
' IsCustomerCreditValid passes the order early in three cases: the customer has no credit info, a
' new order still has a zero balance, or the order has cancellations with other reason codes.
' Otherwise it compares the customer's open balance plus this order against the limit.
' ProcessUserResponse walks ValidationIssues from the end with _PreventRecursion raised. For each
' issue type it deletes or recomputes order lines, restores earlier customer values, or drops the
' issue, and it then reports whether any errors remain. The remaining helpers find the fixed
' package line tied to a component line, test membership in a comma-separated list, and restore
' customer fields from the _PreservedOrderMaster snapshot.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits Generated.OrderInfo.OrderMaster

#Region " Customer Validation Extenstions "

    ' Line status reason codes of the cancellations that cancel a complete order.
    Private Const CompleteOrderCancelReasonForACR As String = "ACR"
    Private Const CompleteOrderCancelReasonForBTR As String = "BTR"
    Private Const CompleteOrderCancelReasonForBS As String = "BS"

    ''' <summary>
    ''' Checks if the customer has breached the credit limit.
    ''' </summary>
    Public Overrides Function IsCustomerCreditValid() As Boolean

        'Bypass credit limit check if customer has no credit limit.
        If Me.BillToCustomer.CreditInfoList.Count = 0 Then Return True

        'If a new order line has a 0 amount, the validation should not be performed during the initial Commit.
        If Me.ObjectState = Enumerations.BusinessObjectState.NewObject _
            OrElse Me.ObjectState = Enumerations.BusinessObjectState.NewObjectAdded _
            Then
            'If orderbalance is still 0, end the validation.
            If Me.OrderBalance = 0 Then Return True
        End If

        'end the validation if the order has cancellations.
        If Not Me.Cancellations Is Nothing AndAlso Me.Cancellations.Count > 0 Then
            ' Any is true when some cancellation has a non-null reason code outside ACR, BTR and
            ' BS. Reason codes {"ACR", Nothing} still reach the credit check, while {"ACR", "XYZ"}
            ' returns True at once.
            If Me.Cancellations.Cast(Of ICancellation).Any(Function(st) Not st.ChangeReasonCode Is Nothing _
                                                   AndAlso (Not st.ChangeReasonCode = CompleteOrderCancelReasonForACR _
                                                   AndAlso Not st.ChangeReasonCode = CompleteOrderCancelReasonForBTR _
                                                   AndAlso Not st.ChangeReasonCode = CompleteOrderCancelReasonForBS)) Then
                Return True

            End If
        End If

        ' The result starts as valid, so a missing credit record or a limit of zero or less passes
        ' the order.
        Dim result As Boolean = True
        Dim tpsBalance As Decimal
        Dim tps As Decimal
        ' CreditInfo may be Nothing, so it is tested before CreditLimit is read.
        Dim credit As CALNENIX.API.CustomerInfo.ICustomerCreditInfo = CreditInfo
        If Not credit Is Nothing AndAlso credit.CreditLimit > 0 Then
            ' The customer's active balance plus this order's effective amount is the exposure.
            ' For example, a balance of 800 plus an order of 300 gives 1100, which fails against a
            ' limit of 1000.
            tpsBalance = Me.BillToCustomer.ActiveOrderBalance + Me.EffectiveTotalOrderAmountForCreditLimit
            ' Both the exposure and the limit are divided by the same Xrate. Xrate must be
            ' nonzero, because Decimal division by zero raises DivideByZeroException.
            tpsBalance = tpsBalance / Me.Xrate
            tps = credit.CreditLimit
            tps = tps / Me.Xrate
            ' Only a strictly larger balance fails, so exposure exactly equal to the limit is
            ' still valid.
            If tpsBalance > tps Then
                result = False
            End If
        End If
        Return result

    End Function


    ''' <summary>
    ''' Get the sum of all the transactions in OrderDetail. 
    ''' </summary>
    Private Function TotalTxnAmount() As Decimal

        ' Assigning to the function name sets the return value. New objects, and orders with no
        ' details or no transactions, return 0.
        TotalTxnAmount = 0

        If Not IsNewObjectFlag AndAlso Me.Details.Count > 0 AndAlso Me.Transactions.Count > 0 Then

            For Each detail As IOrderDetail In Me.Details
                ' The line's original LineStatusCode is compared, not its current one. A line that
                ' was "P" when loaded is left out of the sum even if it was edited afterwards.
                If Not Utilities.StringsEqual(detail.GetOriginalPropertyValue("LineStatusCode"), "P") Then
                    TotalTxnAmount += detail.TotalTxnAmount
                End If
            Next
        End If

    End Function


    ''' <summary>
    ''' Applies responses to error issues and cleans up some issues that need no answer. It returns
    ''' True only when no error-severity issue is left, meaning the order is ready to commit.
    ''' </summary>
    Private Function ProcessUserResponse() As Boolean

        Dim lineNo As Integer
        Dim i As Integer
        Dim OrderLineObject As IOrderDetail = Nothing
        Dim key As String = String.Empty

        ' Stays raised for the whole walk and is lowered at the end. Only the ship-customer
        ' rollback lowers it briefly.
        _PreventRecursion = True

        ' Walking backwards lets the current issue be removed without shifting the indices that
        ' are still to be visited.
        For i = Me.ValidationIssues.Count - 1 To 0 Step -1
            ' Line deletions and product additions inside the loop can shrink ValidationIssues by
            ' more than one item, so a stale index is skipped.
            If i >= Me.ValidationIssues.Count Then Continue For

            ' Only error issues that have a response are acted on here. All other issues fall to
            ' the Else branch further down.
            If Not Me.ValidationIssues(i) Is Nothing AndAlso Me.ValidationIssues(i).Severity = Core.Validation.IssueSeverityEnum.Error AndAlso Me.ValidationIssues(i).Responded = True Then
                'If OrderingCustomerChanged, then address should automatically be set to the new customer's default billto address.
                If TypeOf Me.ValidationIssues(i) Is InvalidCustomerAddressIssue Then
                    ' Reference is the order line number, and 0 means the issue concerns the
                    ' order-level bill or ship address.
                    Dim customerIssue As InvalidCustomerAddressIssue = Me.ValidationIssues(i)
                    lineNo = customerIssue.Reference
                    If lineNo > 0 Then OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)

                    If customerIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        If lineNo = 0 AndAlso customerIssue.CustomerType = Enumerations.OrderInfo.OrderCustomer.Bill Then
                            ' When tax is levied on the bill-to address, a new bill address
                            ' changes line amounts. Details and the payment schedule are therefore
                            ' recomputed, and the snapshot is marked stale and taken again.
                            If Utilities.StringsEqual(OrganizationUnitInfo.TaxLevelCodeString, TaxLevelCodeEnum.BILL.ToString) _
                            Then
                                SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill)
                                ComputeAmountForDetails(True)
                                Me.RecalculatePaymentSchedule()
                                Me.IsDataPreserved = False
                                PreserveData()
                            Else
                                SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill)
                            End If
                        ElseIf lineNo = 0 AndAlso customerIssue.CustomerType = Enumerations.OrderInfo.OrderCustomer.Ship Then
                            ' _ResetValue is set before the order-level ship address is
                            ' re-validated through the normal property-change path.
                            _ResetValue = True
                            Me.ValidatePropertyChange(OrderMasterPropertyEnum.ShipAddressId.ToString)
                        ElseIf Not OrderLineObject.IsNewObjectFlag Then
                            _ResetValue = True
                            ' An existing line is recomputed with its own ShipAddressId, so that
                            ' line's address-dependent values are refreshed.
                            Me.RecomputeOrderLines(OrderDetailPropertyEnum.ShipAddressId.ToString, OrderLineObject.ShipAddressId, lineNo)
                        End If
                    End If
                    ' An issue with an accepted response stays in the collection. Any other
                    ' response drops the issue and moves to the next index.
                    If customerIssue.Response.StandardResponseValue <> Core.Validation.StandardResponseEnum.Accepted Then
                        Me.ValidationIssues.Remove(customerIssue)
                        Continue For
                    End If
                End If

                ' This branch handles the new-order address issue the same way as the one above.
                ' In addition, a non-accepted response clears _IsBillAddressBad.
                If TypeOf Me.ValidationIssues(i) Is InvalidCustomerAddressIssueForNewOrder Then
                    Dim customerIssue As InvalidCustomerAddressIssueForNewOrder = Me.ValidationIssues(i)
                    lineNo = customerIssue.Reference
                    If lineNo > 0 Then OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)

                    If customerIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        If lineNo = 0 AndAlso customerIssue.CustomerType = Enumerations.OrderInfo.OrderCustomer.Bill Then
                            If Utilities.StringsEqual(OrganizationUnitInfo.TaxLevelCodeString, TaxLevelCodeEnum.BILL.ToString) _
                            Then
                                SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill)
                                ComputeAmountForDetails(True)
                                Me.RecalculatePaymentSchedule()
                                Me.IsDataPreserved = False
                                PreserveData()
                            Else
                                SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill)
                            End If
                        ElseIf lineNo = 0 AndAlso customerIssue.CustomerType = Enumerations.OrderInfo.OrderCustomer.Ship Then
                            _ResetValue = True
                            Me.ValidatePropertyChange(OrderMasterPropertyEnum.ShipAddressId.ToString)
                        ElseIf Not OrderLineObject.IsNewObjectFlag Then
                            _ResetValue = True
                            Me.RecomputeOrderLines(OrderDetailPropertyEnum.ShipAddressId.ToString, OrderLineObject.ShipAddressId, lineNo)
                        End If
                    End If
                    If customerIssue.Response.StandardResponseValue <> Core.Validation.StandardResponseEnum.Accepted Then
                        Me.ValidationIssues.Remove(customerIssue)
                        Me._IsBillAddressBad = False
                        Continue For
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is ProductOutOfStockIssue Then
                    Dim Outofstock As ProductOutOfStockIssue = Me.ValidationIssues(i)
                    Dim PCKOrderLineNumber As Integer = 0
                    ' For an out-of-stock issue, Response.Reference holds the line number when the
                    ' response is Accepted. When the response is Yes, it holds a quantity.
                    If Outofstock.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        lineNo = Outofstock.Response.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            If OrderLineObject.PackageProductId > 0 Then
                                ' The fixed package line is looked up while the component line
                                ' still exists, so that both can be deleted.
                                PCKOrderLineNumber = GetFixedPCKProductOrderLineNumber(OrderLineObject.PackageProductId, lineNo.ToString)
                            End If
                            ' The issue is removed by Key before the lines are deleted, because
                            ' DeleteErrorLines can change the collection.
                            Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            If PCKOrderLineNumber <> 0 Then
                                Me.DeleteErrorLines(PCKOrderLineNumber, False, 0, False)
                            End If
                            ' Exits as soon as the collection is empty, since no index would
                            ' remain to visit.
                            If Me.ValidationIssues.Count = 0 Then Exit For
                            Continue For
                        End If
                    ElseIf Outofstock.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        Dim PQA As Integer
                        If Outofstock.PartQuantityAvailable AndAlso Me.ValidationIssues(i).Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                            ' With partial availability, the response carries the available
                            ' quantity. For example, 10 ordered with 4 available gives PQA = 4,
                            ' and the issue's OrderLineNo is recomputed to quantity 4.
                            PQA = Outofstock.Response.Reference
                            Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                            Me.RecomputeOrderLines(OrderDetailPropertyEnum.OrderQuantity.ToString, PQA, Outofstock.OrderLineNo)
                            Continue For
                        ElseIf Outofstock.CanBackOrder AndAlso Outofstock.Response.StandardResponseValue <> Core.Validation.StandardResponseEnum.Yes Then 'Can Backorder
                            Dim PartId As Long
                            ' The issue's own Reference carries the part id, which is added back
                            ' as a product after the line is deleted.
                            PartId = Me.ValidationIssues(i).Reference
                            Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            Me.AddProduct(PartId)
                            If Me.ValidationIssues.Count = 0 Then Exit For
                            Continue For
                        End If
                    End If
                End If

                ' Accepting a meeting registration issue deletes the line named by
                ' Response.Reference. The three branches that follow handle their issue types the
                ' same way.
                If TypeOf Me.ValidationIssues(i) Is MeetingRegistrationIssue Then
                    Dim InValid As MeetingRegistrationIssue = Me.ValidationIssues(i)
                    If InValid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        lineNo = InValid.Response.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            If Me.ValidationIssues.Count = 0 Then
                                Exit For
                            End If
                            Continue For
                        End If
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate Then
                    Dim InValid As MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate = Me.ValidationIssues(i)
                    If InValid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        lineNo = InValid.Response.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            If Me.ValidationIssues.Count = 0 Then
                                Exit For
                            End If
                            Continue For
                        End If
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is RegistrationExistsForCustomerIssue Then
                    Dim Invalid As RegistrationExistsForCustomerIssue = Me.ValidationIssues(i)
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        lineNo = Invalid.Response.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            If Me.ValidationIssues.Count = 0 Then
                                Exit For
                            End If
                            Continue For
                        End If
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is MBRRegistrationExistsForCustomerIssue Then
                    Dim Invalid As MBRRegistrationExistsForCustomerIssue = Me.ValidationIssues(i)
                    ' A Yes response only clears ResponseRequired, and the issue is kept in the
                    ' collection.
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        Invalid.ResponseRequired = False
                    End If
                End If

                ' Accepting a duplicate membership deletes the duplicated line named by
                ' Response.Reference.
                If TypeOf Me.ValidationIssues(i) Is DuplicateMembershipInOrderIssue Then
                    Dim Invalid As DuplicateMembershipInOrderIssue = Me.ValidationIssues(i)
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        lineNo = Invalid.Response.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            Me.DeleteErrorLines(lineNo, False, 0, False)
                            If Me.ValidationIssues.Count = 0 Then
                                Exit For
                            End If
                            Continue For
                        End If
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is MasterCustomerChangeIssue Then
                    Dim Invalid As MasterCustomerChangeIssue = Me.ValidationIssues(i)
                    ' A rejection restores the previous ship customer and sub-customer.
                    ' _PreventRecursion is lowered for just these two assignments and raised again
                    ' for the rest of the walk.
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Rejected Then
                        _PreventRecursion = False
                        Me.ShipMasterCustomerId = Invalid.PreviousCustomer
                        Me.ShipSubCustomerId = Invalid.PreviousSubCustomer
                        _PreventRecursion = True
                    End If
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.ValueChanged Then
                        ' A changed value pushes the current ShipMasterCustomerId down to every
                        ' order line, using line number 0.
                        Me.RecomputeOrderLines(OrderMasterPropertyEnum.ShipMasterCustomerId.ToString, Me.ShipMasterCustomerId, 0)
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is FulFilledStandingOrderExistsIssue Then
                    Dim Invalid As FulFilledStandingOrderExistsIssue = Me.ValidationIssues(i)
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        ' This branch reads the issue's own Reference rather than the response's.
                        ' It also calls DeleteErrorLines with True as the second argument, unlike
                        ' the other deleting branches.
                        lineNo = Invalid.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Me.Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            Me.DeleteErrorLines(lineNo, True, 0, False)
                            If Me.ValidationIssues.Count = 0 Then
                                Exit For
                            End If
                            Continue For
                        End If
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is MasterBillCustomerChangeIssue Then
                    Dim Invalid As MasterBillCustomerChangeIssue = Me.ValidationIssues(i)
                    ' A rejection puts back the previous bill customer, sub-customer and address,
                    ' drops the issue and clears _BillCustomerChagneResponse.
                    If Invalid.Responded AndAlso Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Rejected Then
                        ' Kept raised while restoring the previous bill customer, bill
                        ' sub-customer and bill address.
                        _PreventRecursion = True
                        Me.BillMasterCustomerId = Invalid.PreviousCustomer
                        Me.BillSubCustomerId = Invalid.PreviousSubCustomer
                        Me.BillAddressId = Invalid.PreviousAddressId
                        Me.ValidationIssues.Remove(Invalid)
                        _BillCustomerChagneResponse = False
                        Continue For
                    End If

                End If

                If TypeOf Me.ValidationIssues(i) Is CapacityOverrideIssue Then
                    Dim Invalid As CapacityOverrideIssue = Me.ValidationIssues(i)
                    ' A Yes response marks the line as overriding meeting capacity and records
                    ' "CAP_OVERRIDE" as its status reason. The issue itself stays in the list.
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        lineNo = Invalid.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            OrderLineObject.IsMeetingCapacityOverriden = True
                            OrderLineObject.LineStatusReasonCode.Code = "CAP_OVERRIDE"
                        End If

                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is OverrideShortPayIssue Then
                    Dim Invalid As OverrideShortPayIssue = Me.ValidationIssues(i)
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        lineNo = Invalid.Reference
                        If lineNo > 0 Then
                            OrderLineObject = Details.FindObject(OrderDetailPropertyEnum.OrderLineNumber.ToString, lineNo)
                            ' The status code becomes the first letter of the Active enum name,
                            ' which is "A".
                            OrderLineObject.LineStatusCode.Code = OrderDetailLineStatusCodeEnum.Active.ToString.Substring(0, 1)
                        End If
                    ElseIf Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Accepted Then
                        ' An Accepted response drops the short-pay issue without changing the
                        ' line.
                        Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                        Continue For
                    End If
                End If

                If TypeOf Me.ValidationIssues(i) Is AccountingInfo.AllowRefundAfterLastDateConfirmationIssue Then
                    Dim Invalid As AccountingInfo.AllowRefundAfterLastDateConfirmationIssue = Me.ValidationIssues(i)
                    If Invalid.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        ' Only a Yes response clears the refund-after-last-date confirmation.
                        Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                    End If
                End If

            Else

                ' A conflict of events issue is dropped whatever its severity or response, so it
                ' never blocks later handling.
                If TypeOf Me.ValidationIssues(i) Is ConflictOfEventsIssue Then
                    'Handle validation issue so that others in the chain get handled.
                    Dim Invalid As ConflictOfEventsIssue = Me.ValidationIssues(i)
                    Me.ValidationIssues.Remove(Me.ValidationIssues(i).Key)
                    If Me.ValidationIssues.Count = 0 Then
                        Exit For
                    End If
                    Continue For
                End If

                ' The address is invalid issue should be removed only in the new order scenario and the addess became invalid due to the return order.
                If TypeOf Me.ValidationIssues(i) Is InvalidCustomerAddressIssue Then
                    Dim Invalid As InvalidCustomerAddressIssue = Me.ValidationIssues(i)
                    lineNo = Invalid.Reference
                    ' Only line-level issues are removed, and only in two cases. Either the order
                    ' method is WEB, or the issue was answered with a non-accepted response, or
                    ' the order was created from the ADV002a insertion source.
                    If lineNo > 0 AndAlso (Utilities.StringsEqual(Me.OrderMethodCodeString, SystemCodeEnum.WEB.ToString) OrElse (Invalid.Responded AndAlso (Invalid.Response.StandardResponseValue <> Core.Validation.StandardResponseEnum.Accepted OrElse Me.OrderCreatedFrom = SpecialOrderCreatedFromCodeEnum.ADV002a_Insertion_SF.ToString))) Then
                        Me.ValidationIssues.Remove(Invalid)
                    End If
                End If

            End If

        Next i

        ' Lowered after the walk, so later property changes run with normal handling again.
        _PreventRecursion = False

        ' An order with no lines, or with a single line numbered 0, counts as having no lines
        ' entered.
        If Me.Details.Count = 0 OrElse (Me.Details.Count = 1 AndAlso Me.Details(0).OrderLineNumber = 0) Then
            If Not Me.ValidationIssues.Contains(key) Then
                Me.ValidationIssues.Add(New OrderLinesNotEnteredIssue(Me))
            End If
        End If

        ' Readiness depends only on ValidationIssues.ErrorCount after the walk. Issues handled
        ' above but left in the collection stay in that count.
        If Me.ValidationIssues.ErrorCount > 0 Then Return False

        'the order is ready to commit.
        Return True

    End Function

    Private Function GetFixedPCKProductOrderLineNumber(ByVal PackageProductId As Long, ByVal ComponentLineNo As String) As Integer
        Dim oOrderDetailAll As IBusinessObject()
        Dim ComponentOutOfstockNumber As String = String.Empty

        ' Candidate lines are all lines whose ProductId equals the package product id. The first
        ' candidate that passes every test wins.
        oOrderDetailAll = Me.Details.FindAll(OrderDetailPropertyEnum.ProductId.ToString, PackageProductId)
        If oOrderDetailAll.Length > 0 Then

            For Each oOrderDetail As IOrderDetail In oOrderDetailAll
                ComponentOutOfstockNumber = Me.GetRelatedLineNos(oOrderDetail.OrderLineNumber)
                ' A candidate with no related line numbers is skipped before the list is parsed.
                If Not String.IsNullOrEmpty(ComponentOutOfstockNumber) AndAlso Me.IsRelatedMainOrderLine(ComponentOutOfstockNumber, ComponentLineNo) AndAlso
                    Utilities.StringsEqual(oOrderDetail.Subsystem, Enumerations.Subsystems.PCK.ToString) AndAlso
                        Utilities.StringsEqual(oOrderDetail.ProductTypeCodeString, ProductTypeEnum.P.ToString) _
                    AndAlso Utilities.StringsEqual(oOrderDetail.Product.PackageSelectionTypeCodeString, DisplayPackageTypeEnum.FIXED.ToString) _
                Then
                    Return oOrderDetail.OrderLineNumber
                End If
            Next
        End If
        Return 0

    End Function

    ''' <summary>
    ''' Splits the list on commas and tests for an exact string match. "3,5,7" contains "5", but "3,
    ''' 5" does not, because the space is kept.
    ''' </summary>
    Private Function IsRelatedMainOrderLine(ByVal CommaSepOrderLines As String, ByVal OrderLine As String) As Boolean

        Dim oListItems As String() = Split(CommaSepOrderLines, ",")
        Dim alistItems As ArrayList
        alistItems = New ArrayList
        For Each item As String In oListItems
            alistItems.Add(item)
        Next
        If alistItems.Contains(OrderLine) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Puts the bill or ship customer fields back from the _PreservedOrderMaster snapshot, with 0
    ''' as the fallback for each value. The None case changes nothing.
    ''' </summary>
    Private Sub RevertCustomerChange(ByVal CustomerType As Enumerations.OrderInfo.OrderCustomer, Optional ByVal OrderLineNo As Integer = 0)
        Select Case CustomerType
            Case Enumerations.OrderInfo.OrderCustomer.None
                'Nothing to do
            Case Enumerations.OrderInfo.OrderCustomer.Bill
                ' The six bill fields are restored together, so the customer, address and codes
                ' stay consistent with each other.
                Me.BillMasterCustomerId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillMasterCustomerId.ToString, 0)
                Me.BillSubCustomerId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillSubCustomerId.ToString, 0)
                Me.BillAddressId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillAddressId.ToString, 0)
                Me.BillAddressTypeCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillAddressTypeCode.ToString, 0)
                Me.BillCustomerClassCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillCustomerClassCode.ToString, 0)
                Me.BillCustomerStatusCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.BillCustomerStatusCode.ToString, 0)
            Case Enumerations.OrderInfo.OrderCustomer.Ship
                ' The ship side mirrors the bill side field for field.
                Me.ShipMasterCustomerId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipMasterCustomerId.ToString, 0)
                Me.ShipSubCustomerId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipSubCustomerId.ToString, 0)
                Me.ShipAddressId = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipAddressId.ToString, 0)
                Me.ShipAddressTypeCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipAddressTypeCode.ToString, 0)
                Me.ShipCustomerClassCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipCustomerClassCode.ToString, 0)
                Me.ShipCustomerStatusCode.Code = _PreservedOrderMaster.GetValue(OrderMasterPropertyEnum.ShipCustomerStatusCode.ToString, 0)
        End Select

    End Sub

#End Region

End Class
End Namespace

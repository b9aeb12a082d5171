' Overrides read-only properties of OrderDetail that the order pipeline reads to decide whether a
' line's fulfill-status change is allowed, how many units a bundle component carries, and whether
' pricing, short-pay rejection, wait-listing, back-ordering or badge creation applies. They also
' check whether the ship-to customer and the certification rules pass. Most of them compare the
' line's current codes either with the values kept in OrderMaster.PreservedOrderDetails for the
' same OrderLineNumber or with the original DataRow values read through SourceRow. Several reads
' have side effects: they add or remove entries in ValidationIssues, and
' IsFulfillStatusCodeChangeValid can reset FulfillStatusCode.Code, CycleEndDate and
' LineCompleteFlag. Issue keys come from each issue type's GetKey, so an issue added by a failing
' read is cleared by a later passing read.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports Utilities = CALNENIX.Common.Utilities

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail
#Region " Base IOrderDetail3 Implementations "
        ''' <summary>
        ''' Returns False and records an InvalidStatusChangeIssue when the move between the
        ''' preserved fulfill code and the current one is not allowed for the line's subsystem and
        ''' object state. Some disallowed moves are instead undone silently by copying the preserved
        ''' code back into FulfillStatusCode.Code and then returning True. OldCodeDesc holds the
        ''' description of the current code and NewCodeDesc holds that of the preserved code.
        ''' </summary>
        <Bindable(False)> _
        Public Overrides ReadOnly Property IsFulfillStatusCodeChangeValid() As Boolean
            Get
                Dim FulfillStatusKey As String = InvalidStatusChangeIssue.GetKey(Me, "FulfillStatusCode")
                Dim OldCodeDesc As String = FulfillStatusCode.Description
                Dim NewCodeDesc As String = String.Empty

                ' The preserved description is looked up only when a preserved code exists.
                ' Otherwise NewCodeDesc stays empty, so a current code with a non-empty
                ' description always counts as different and goes through the checks.
                If Not String.IsNullOrEmpty(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))) Then
                    NewCodeDesc = FulfillStatusCode.List.Item(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)).Description
                End If
                ' Equal descriptions mean nothing changed: every check is skipped, and the
                ' clearing step at the end removes any stale issue and returns True.
                If NewCodeDesc <> OldCodeDesc Then
                    FulfillStatusKey = InvalidStatusChangeIssue.GetKey(Me, "FulfillStatusCode")
                    ' ADV lines are checked the same way whatever their object state. For example,
                    ' a current "A" whose preserved line status is not "A" is reverted without any
                    ' issue and still returns True. A current "N" on an invoiced line whose
                    ' preserved code was "A" is rejected.
                    If Subsystem = "ADV" Then
                        If Utilities.StringsEqual(FulfillStatusCodeString, "A") AndAlso Not Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") Then
                            FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                        ElseIf Utilities.StringsEqual(FulfillStatusCodeString, "N") AndAlso (Not Utilities.StringsEqual(InvoiceNumber, "")) AndAlso Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "A") Then
                            InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                            Return False
                        End If
                    Else
                        ' Only the Added and Modified states are checked here; any other object
                        ' state passes straight to the clearing step.
                        Select Case ObjectState
                            Case CALNENIX.Enumerations.BusinessObjectState.Added
                                ' This rejection is filed under "LineStatusCode" and keyed by
                                ' UniqueKey, while the other issues in this property use
                                ' "FulfillStatusCode" and OrderLineNumber.
                                If Subsystem = "INV" AndAlso Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso Utilities.StringsEqual(FulfillStatusCodeString, "P") Then
                                    InvalidStatusChangeIssue.Add(Me, Me.UniqueKey, "LineStatusCode", OldCodeDesc, NewCodeDesc, "Fulfill Status cannot be changed to Pre-shipped. Line status has to be Active.")
                                    Return False
                                End If
                                ' An added line with no preserved code passes. Otherwise only
                                ' three combinations are accepted and everything else is rejected.
                                ' For example, an added INV line with line status "B" and fulfill
                                ' "N" fails the first test because of "B", and the next two need
                                ' other subsystems, so it reaches the issue and returns False.
                                If Not String.IsNullOrEmpty(NewCodeDesc) Then
                                    If Subsystem = "INV" AndAlso Not Utilities.StringsEqual(LineStatusCodeString, "B") AndAlso Utilities.StringInArr(FulfillStatusCodeString, "P", "N") Then
                                        '.No need of any check.  
                                    ElseIf Utilities.StringsEqual(Subsystem, "MBR") AndAlso Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso (Utilities.StringInArr(MyBase.FulfillStatusCode.Code, "T", "A")) Then
                                    ElseIf Subsystem = "ECD" AndAlso LineStatusCodeString = "A" AndAlso FulfillStatusCodeString = "A" AndAlso ProductIsDigitalPreOrder() = "A" Then
                                    Else
                                        InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                        Return False
                                    End If
                                End If
                            ' For modified lines the rules depend on the subsystem. Subsystems not
                            ' listed below, and MTG codes other than "X", get no checks.
                            Case CALNENIX.Enumerations.BusinessObjectState.Modified
                                Select Case Me.Subsystem
                                    Case Is = "MBR", "SUB"
                                        Select Case Me.FulfillStatusCodeString
                                            Case "X"
                                                ' Only a move from a preserved "A"/"A" pair
                                                ' qualifies for the membership close-out. A SUB line
                                                ' on this path does not take the Exit Select, so it
                                                ' falls through to the rejection below.
                                                If Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") AndAlso Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "A") Then
                                                    ' Only the date part of the server time is compared,
                                                    ' so a cycle that begins today is still accepted.
                                                    If CycleBeginDate > [Global].App.ServerDateTime.Date Then
                                                        InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "Membership Start Date cannot be greater than today. ")
                                                        Return False
                                                    Else
                                                        If Me.Subsystem = "MBR" Then
                                                            'Set the Member Ship End Date to Current Date if the change is from A to X
                                                            CycleEndDate = [Global].App.ServerDateTime.Date
                                                            ' Update Description if the Member Ship End Date is updated
                                                            SetDescription()
                                                            ' Exit Select leaves the Select on
                                                            ' FulfillStatusCodeString, which skips the issue
                                                            ' below and reaches the clearing step that returns
                                                            ' True.
                                                            LineCompleteFlag = True
                                                            Exit Select
                                                        End If
                                                    End If
                                                End If
                                                ' When the preserved line status is not "A", the
                                                ' code is reverted before the issue is added, so the
                                                ' caller sees both the restored code and the issue.
                                                If Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") = False Then
                                                    FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                End If
                                                ' Every other path through the "X" case ends here with
                                                ' an issue and False. The Active-to-X membership path
                                                ' above leaves the case and is accepted.
                                                InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                Return False
                                            ' The reverts in this case do not return False, so the
                                            ' property reports True even after restoring the
                                            ' preserved code. The only rejection here is a
                                            ' preserved "A" line whose preserved fulfill code is
                                            ' not "X", "S", "A" or "G".
                                            Case "D", "T", "S"
                                                If Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") Then
                                                    If Utilities.StringInArr(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "X", "S") Then
                                                        'Code fix: task #5181
                                                        If Utilities.StringsEqual(Me.Subsystem, "MBR") Then
                                                            ' The empty Then branch keeps the new code for MBR
                                                            ' lines with line status "P" whose base-class
                                                            ' fulfill code is "T" or "A". Every other line gets
                                                            ' the preserved code back.
                                                            If Utilities.StringsEqual(Me.LineStatusCodeString, "P") AndAlso Utilities.StringInArr(MyBase.FulfillStatusCode.Code, "T", "A") Then
                                                            Else
                                                                Me.FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                            End If
                                                        Else
                                                            Me.FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                        End If
                                                    Else
                                                        ' Example: preserved line "A", preserved fulfill
                                                        ' "T", current "D". "T" is neither "X" nor "S", nor
                                                        ' "A" or "G", so the change is rejected.
                                                        If Utilities.StringInArr(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "A", "G") = False Then
                                                            InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                            Return False
                                                        End If
                                                    End If
                                                Else
                                                    'Code fix: task #5181
                                                    If Utilities.StringsEqual(Me.Subsystem, "MBR") Then
                                                        If Utilities.StringsEqual(Me.LineStatusCodeString, "P") AndAlso Utilities.StringInArr(MyBase.FulfillStatusCode.Code, "T", "A") Then
                                                        Else
                                                            Me.FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                        End If
                                                    Else
                                                        Me.FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                    End If
                                                End If
                                            ' Returning to "A" is accepted only from a preserved
                                            ' "A" line whose preserved fulfill code is "T", "D" or
                                            ' "S". A line moving from "X" back to "A" is therefore
                                            ' rejected.
                                            Case "A"
                                                If Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") = True Then
                                                    If Utilities.StringInArr(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "T", "D", "S") Then
                                                    Else
                                                        InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                        Return False
                                                    End If
                                                Else
                                                    InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                    Return False
                                                End If
                                            ' "E" is accepted only when the preserved fulfill code
                                            ' is "G".
                                            Case "E"
                                                If Not Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "G") Then
                                                    InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                    Return False
                                                End If
                                            ' Any other current code on a modified MBR or SUB line
                                            ' is rejected, including codes not listed in this
                                            ' Select.
                                            Case Else
                                                InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                Return False
                                        End Select
                                    ' The first matching branch decides the result, so the order
                                    ' of these tests matters. For example, current "P" from
                                    ' preserved "N" on a product whose type is not "S" matches the
                                    ' third branch, adds nothing and passes, so the last branch is
                                    ' never evaluated.
                                    Case Is = "INV"
                                        If Utilities.StringsEqual(LineStatusCodeString, "B") AndAlso Not Utilities.StringsEqual(FulfillStatusCodeString, "N") Then
                                            InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                            Return False
                                        ElseIf Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso Utilities.StringsEqual(FulfillStatusCodeString, "P") Then
                                            ' Raise validation error
                                            InvalidStatusChangeIssue.Add(Me, Me.UniqueKey, "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "Line status has to be Active.")
                                            Return False
                                        ElseIf Utilities.StringsEqual(FulfillStatusCodeString, "P") AndAlso Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "N") Then
                                            ' Adding the issue before reverting keeps OldCodeDesc
                                            ' and NewCodeDesc in the issue as they were computed.
                                            If Utilities.StringsEqual(ProductTypeCodeString, "S") Then
                                                InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                Me.FulfillStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber))
                                                Return False
                                            End If
                                        ElseIf Not (Utilities.StringsEqual(FulfillStatusCodeString, "R") AndAlso Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "P") OrElse
                                                    Utilities.StringsEqual(FulfillStatusCodeString, "N") AndAlso Utilities.StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)), "L")) Then
                                            InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                            Return False
                                        End If
                                    ' For modified MTG lines only the code "X" is rejected; every
                                    ' other MTG code passes.
                                    Case Is = "MTG"
                                        Select Case Me.FulfillStatusCodeString
                                            Case "X"
                                                Call InvalidStatusChangeIssue.Add(Me, CStr(OrderLineNumber), "FulfillStatusCode", OldCodeDesc, NewCodeDesc, "")
                                                Return False
                                        End Select
                                End Select
                        End Select
                    End If
                End If
                ' Reaching this point means the change was accepted. Removing the issue clears a
                ' rejection recorded by an earlier read of this property.
                FulfillStatusKey = InvalidStatusChangeIssue.GetKey(Me, "FulfillStatusCode")
                If ValidationIssues.Contains(FulfillStatusKey) Then ValidationIssues.Remove(FulfillStatusKey)
                Return True
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Starts from OrderQuantity, which CInt rounds if it holds a fraction. It multiplies by
        ''' the bundle quantity only when the parent's product lists this ProductId as a component
        ''' and the parent's preserved OrderQuantity differs from its current one. For example, with
        ''' 2 ordered and a bundle quantity of 3, a parent whose quantity moved from 1 to 2 gives 6,
        ''' while an unchanged parent gives 2.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentQuantity() As Integer
            Get
                ComponentQuantity = CInt(OrderQuantity)
                Dim BundleComponent As CALNENIX.API.ProductInfo.IProductComponent = DirectCast(ParentDetail.Product.Components, IBusinessObjectCollection).FindObject("ComponentProductId", ProductId)
                If Not BundleComponent Is Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.GetValue("OrderQuantity", ParentDetail.OrderLineNumber) <> ParentDetail.OrderQuantity Then
                    ComponentQuantity = CInt(ComponentQuantity * BundleComponent.ComponentQuantity)
                End If
            End Get
        End Property

        ''' <summary>
        ''' The checks run in order and the first one that applies returns False. Lines with status
        ''' "C" or "R" are excluded first, then lines of type "IC" or "PK" and direct price updates.
        ''' Then "PC" lines whose package component uses rate method "NONE" are excluded. Every
        ''' other line needs pricing.
        ''' </summary>
        Public Overrides ReadOnly Property IsPricingRequired() As Boolean
            Get
                If Utilities.StringsEqual(LineStatusCodeString, "C") _
                OrElse Utilities.StringsEqual(LineStatusCodeString, "R") Then
                    Return False
                End If
                If Utilities.StringsEqual(LineTypeCodeString, "IC") _
                OrElse Utilities.StringsEqual(LineTypeCodeString, "PK") _
                OrElse IsDirectPriceUpdate Then
                    Return False
                End If
                If Utilities.StringsEqual(LineTypeCodeString, "PC") Then
                    ' The package component is looked up in this line's own product by
                    ' PackageProductId. If no component is found, the line still requires pricing.
                    Dim PackageComponent As CALNENIX.API.ProductInfo.IProductComponent = DirectCast(Me.Product.Components, IBusinessObjectCollection).FindObject("PackageProductId", PackageProductId)
                    If Not PackageComponent Is Nothing Then
                        If Utilities.StringsEqual(PackageComponent.RateMethodCodeString, "NONE") Then
                            Return False
                        End If
                    End If
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns True only when an underpayment must be rejected under the rate code's short-pay
        ''' procedure. Any path that does not reach an explicit True ends at the final False.
        ''' </summary>
        Public Overrides ReadOnly Property IsShortPayReject() As Boolean
            Get
                If IsShortPayOverriden Then Return False
                If Not RateCodeItem Is Nothing Then
                    ' Only the procedures "AR" and "REJECT", or "ADJUST" on an order with an empty
                    ' PO number, are evaluated further. An "ADJUST" order with a PO number returns
                    ' False.
                    If Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "AR") OrElse Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "REJECT") OrElse (Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "ADJUST") AndAlso Me.OrderMaster.PONumber.Length = 0) Then
                        ' A zero-price line related to itself whose product does not allow direct
                        ' price updates is never rejected, and neither is a line whose computed
                        ' total is 0.
                        If OrderLineNumber = RelatedLineNumber AndAlso PriceItem.Price = 0 AndAlso Product.DirectPriceUpdateFlag = False Then
                            Return False
                        ElseIf Me.GetTotalAmount = 0 Then
                            Return False
                        End If

                        ' Lines with payment schedules are never rejected. For "ADJUST" and "AR",
                        ' an active line is rejected only when the paid amount is below both the
                        ' total and PriceItem.MinPrice. Example: with a total of 100 and a minimum
                        ' of 50, paying 40 is rejected, while paying 60 is not below the minimum,
                        ' so the line returns False.
                        If PaymentSchedules.Count > 0 Then Return False
                        ' Case 0 : nothing to do when amount paid is equal to amount due
                        ' Case 1: partial payment
                        If PaidAmount < Me.GetTotalAmount AndAlso Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso _
                           Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "ADJUST") AndAlso PaidAmount < PriceItem.MinPrice Then
                            Return True
                            ' Case 2: partial payment
                        ElseIf PaidAmount < Me.GetTotalAmount AndAlso PaidAmount < PriceItem.MinPrice AndAlso Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso _
                               Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "AR") Then
                            Return True
                            ' Case 3: INV only since you can fully pay for membership, meeting, advertisements
                        ElseIf Utilities.StringsEqual(RateCodeItem.ShortPayProcCodeString, "REJECT") Then
                            ' PaidAmount is rounded for CurrencyCode before it is compared with
                            ' the total, which GetTotalAmount has already rounded. Under "REJECT",
                            ' any line whose status is not "A" is rejected, and so is an underpaid
                            ' active line without an invoice number.
                            If Currency.Round(PaidAmount, CurrencyCode) < Me.GetTotalAmount AndAlso Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso Not InvoiceNumber.Length = 0 Then
                                ' we don't want to reject the backorder line at fulfillment, because finance needs to create credit memo (once finance will have a credit memo functionality in Personify, then we can trigger a rejection)
                                Return False
                            ElseIf Currency.Round(PaidAmount, CurrencyCode) >= Me.GetTotalAmount AndAlso Utilities.StringsEqual(LineStatusCodeString, "A") Then
                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                End If
                Return False
            End Get
        End Property
        ''' <summary>
        ''' The discounted unit price is multiplied by the quantity and the coupon is taken off; the
        ''' adjustments are then applied and the result is rounded for CurrencyCode. Example: price
        ''' 10, discounts 1 and 1, quantity 3 and coupon 2 give (10-1-1)*3-2 = 22 before
        ''' adjustments, tax, shipping and cancellation are applied. Each call recomputes the total.
        ''' </summary>
        Private Function GetTotalAmount() As Decimal
            Dim TotalAmount As Decimal
            TotalAmount = (BaseUnitPrice - BaseUnitDiscount - AgencyUnitDiscount) * OrderQuantity - BaseCouponAmount
            'Added base cancellation amount as part of validation issue #7365
            TotalAmount = Currency.Round(TotalAmount + BaseAdjustment - BaseSpaceCreditAmount - BaseTradeForServiceAmount + BaseTaxAmount + BaseShipAmount + BaseCancellationAmount, CurrencyCode)
            Return TotalAmount
        End Function

        Public Overrides ReadOnly Property IsCustomerActive() As Boolean
            Get
                ' A line without a ship-to customer or ship-to id passes, and no issue is touched.
                If ShipCustomer Is Nothing OrElse ShipMasterCustomerId.Length = 0 Then Return True
                Dim IssueKey As String = CustomerNotActiveIssue.GetKey(Me, CALNENIX.Enumerations.OrderInfo.OrderCustomer.ShipTo)
                If ShipCustomer.IsCustomerActive Then
                    If ValidationIssues.Contains(IssueKey) Then ValidationIssues.Remove(IssueKey)
                    Return True
                Else
                    If Not ValidationIssues.Contains(IssueKey) Then
                        ' When the collection reports the newly added issue as already responded
                        ' to, the issue is removed at once, but the property still returns False.
                        ValidationIssues.Add(New CustomerNotActiveIssue(Me, ShipCustomer.LabelName, CALNENIX.Enumerations.OrderInfo.OrderCustomer.ShipTo))
                        If ValidationIssues.Item(IssueKey).Responded Then ValidationIssues.Remove(IssueKey)
                    Else
                        ' An existing issue is kept, and only the customer name it shows is
                        ' refreshed.
                        DirectCast(ValidationIssues.Item(IssueKey), CustomerNotActiveIssue).CustomerName = ShipCustomer.LabelName
                    End If
                    Return False
                End If

            End Get
        End Property

        ''' <summary>
        ''' Applies only to MTG lines whose product type is "M" or "S". For a line with status "P"
        ''' and the commit flag set, wait-listing is required when the line is new or its quantity
        ''' grew. A line with status "A" or "W" also requires it after moving from "P" to "A" while
        ''' the flag is off. Example: an original order_qty of 2 now ordered as 3 returns True.
        ''' </summary>
        Public Overrides ReadOnly Property IsWaitListingRequired() As Boolean
            Get
                If Utilities.StringsEqual(Subsystem, "MTG") Then
                    If Utilities.StringsEqual(ProductTypeCodeString, "M") OrElse
                       Utilities.StringsEqual(ProductTypeCodeString, "S") Then
                        If Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso CommitMeetingOnPerformaFlag Then
                            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Then
                                Return True
                            ElseIf ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified AndAlso SourceRow("order_qty", DataRowVersion.Original) < OrderQuantity Then
                                Return True
                            End If
                        ElseIf Utilities.StringsEqual(LineStatusCodeString, "A") OrElse Utilities.StringsEqual(LineStatusCodeString, "W") Then
                            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Then
                                Return True
                            ElseIf SourceRow("order_qty", DataRowVersion.Original) < OrderQuantity Then
                                Return True
                            ElseIf SourceRow("line_status_code", DataRowVersion.Original) = "P" AndAlso LineStatusCodeString = "A" AndAlso CommitMeetingOnPerformaFlag = False Then
                                Return True
                            End If
                        End If
                    End If
                End If
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Follows the same pattern as IsWaitListingRequired, but for INV lines whose product type
        ''' is not "P" and with CommitInventoryOnPerformaFlag. It also adds the move from "H" to
        ''' "A". Example: an original line_status_code of "H", now "A", with an unchanged quantity
        ''' requires a back order.
        ''' </summary>
        Public Overrides ReadOnly Property IsBackOrderRequired() As Boolean
            Get
                Dim BackOrderRequired As Boolean = False
                If Subsystem = "INV" Then
                    If Not Utilities.StringsEqual(Me.ProductTypeCodeString, "P") Then
                        If Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso CommitInventoryOnPerformaFlag Then
                            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Then
                                BackOrderRequired = True
                            ElseIf ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified AndAlso SourceRow("order_qty", DataRowVersion.Original) < OrderQuantity Then
                                BackOrderRequired = True
                            End If
                        ElseIf Utilities.StringsEqual(LineStatusCodeString, "A") Then
                            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Then
                                BackOrderRequired = True
                            ElseIf SourceRow("order_qty", DataRowVersion.Original) < OrderQuantity Then
                                BackOrderRequired = True
                            ElseIf SourceRow("line_status_code", DataRowVersion.Original) = "P" AndAlso LineStatusCodeString = "A" AndAlso CommitInventoryOnPerformaFlag = False Then
                                BackOrderRequired = True
                            ElseIf SourceRow("line_status_code", DataRowVersion.Original) = "H" AndAlso LineStatusCodeString = "A" Then
                                BackOrderRequired = True
                            End If
                        End If
                    End If
                End If
                Return BackOrderRequired
            End Get
        End Property
        ''' <summary>
        ''' Fails when the ship-to customer already has a "PENDING" certification that matches this
        ''' line. A match needs the same organization, unit and ship-to ids, a code equal to
        ''' ParentProduct and a non-empty order number. The first match adds an issue, drops it at
        ''' once if it has been responded to, and returns False either way.
        ''' </summary>
        <Bindable(False)> _
        Public Overrides ReadOnly Property IsCertificationExists() As Boolean
            Get
                Const CertificationStatus As String = "PENDING"
                If ShipMasterCustomerId.Length = 0 Then Return True
                Dim CertificationKey As String = CertificationExistsIssue.GetKey(Me)
                ' Any exception raised while reading the certifications is caught and ignored, so
                ' the read continues to the clearing step and returns True.
                Try
                    For I As Short = 0 To ShipCustomer.Certifications.Count - 1
                        With ShipCustomer.Certifications(I)
                            If .OrganizationId = OrganizationId AndAlso .OrganizationUnitId = OrganizationUnitId AndAlso _
                               .MasterCustomerId = ShipMasterCustomerId AndAlso .SubCustomerId = ShipSubCustomerId AndAlso _
                               .CertificationCodeString = ParentProduct AndAlso (Not .OrderNumber.Length = 0) AndAlso _
                               .CertificationStatusCodeString = CertificationStatus Then
                                ValidationIssues.Add(New CertificationExistsIssue(Me, Me.Product.ShortName))
                                If (ValidationIssues.Contains(CertificationKey)) AndAlso (ValidationIssues(CertificationKey).Responded = True) Then ValidationIssues.Remove(CertificationKey)
                                Return False
                            End If
                        End With
                    Next
                Catch ex As Exception
                End Try

                If ValidationIssues.Contains(CertificationKey) Then ValidationIssues.Remove(CertificationKey)
                Return True
            End Get
        End Property
        ''' <summary>
        ''' The check uses the product's own type and subsystem rather than the line's. It returns
        ''' True at the first active component whose standing-order status is "A" and whose ship
        ''' date is set, meaning it is not Date.MinValue.
        ''' </summary>
        Public Overrides ReadOnly Property IsFulfilledStandingOrderComponentAvailable() As Boolean
            Get
                If Utilities.StringsEqual(Product.ProductTypeCodeString, "S") _
                AndAlso Utilities.StringsEqual(Product.SubsystemString, "INV") Then
                    For Each Component As CALNENIX.API.ProductInfo.IProductComponent In Product.Components
                        If Component.ActiveFlag _
                        AndAlso Utilities.StringsEqual(Component.StandingOrderStatusCodeString, "A") _
                        AndAlso Component.StandingOrderShipDate <> Date.MinValue Then
                            Return True
                        End If
                    Next
                End If
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Only lines with a positive TotalFreeBadge can qualify. MTG lines qualify unless their
        ''' product type is "EXAMPROD" or "BADGE"; XBT lines qualify only for "BOOTH" or "SHARE".
        ''' Lines in every other subsystem return False.
        ''' </summary>
        Public Overrides ReadOnly Property IsBadgeCreationReqd() As Boolean
            Get
                Dim BadgeCreationFlag As Boolean = False
                If Me.Subsystem = "MTG" Then
                    If Not (ProductTypeCodeString = "EXAMPROD" OrElse _
                            ProductTypeCodeString = "BADGE") AndAlso TotalFreeBadge > 0 Then
                        BadgeCreationFlag = True
                    End If
                ElseIf Me.Subsystem = "XBT" Then
                    If (ProductTypeCodeString = "BOOTH" OrElse _
                        ProductTypeCodeString = "SHARE") AndAlso TotalFreeBadge > 0 Then
                        BadgeCreationFlag = True
                    End If
                End If
                Return BadgeCreationFlag
            End Get
        End Property

    End Class
End Namespace

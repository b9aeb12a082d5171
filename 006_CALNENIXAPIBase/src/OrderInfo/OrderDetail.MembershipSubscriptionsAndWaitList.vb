' Extends the generated order detail with line-level handling for membership subscriptions,
' facility options, meeting wait lists and amount locking. AddMembershipSubscriptions matches the
' product's membership subscriptions to this line's rate structure and rate code. It uses
' GetMemberSubscription to find an existing record for the ship-to customer, then adds, removes or
' re-points records based on the cycle begin date and ship-to changes. CreateWaitListedLine reads
' meeting capacity through GetMeetingInfo. When the order would go over capacity, it marks the
' whole line waiting, or keeps the seats that fit and passes the rest to SplitDetailLine, which
' builds a new line from the preserved details and prorates its amounts. ClearInvoice briefly
' lifts the read-only locks to blank the invoice fields, and SetReadOnlyPropertyForAmounts toggles
' the lock on the amount fields while change notification is suspended.
Imports Milerel.DataServices.Common
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.PartyInfo
Imports CALNENIX.API.MembershipInfo
Imports System.Collections.Generic
Imports CALNENIX.DataObjects
Imports System.Collections.Specialized
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CatalogInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo


Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail


        ''' <summary>
        ''' Adds one facility order option for each facility product option on the product, copying
        ''' only its requirement code and subcode; the index is a Short, so the loop works only
        ''' while the option count fits in that type.
        ''' </summary>
        Public Overrides Sub AddFacilityOptionDetails()
            For intIndex As Short = 0 To Product.FacilityProductOptions.Count - 1
                Dim FacilityOrderDetailOption As IFacilityOrderDetailOption
                ' AddNew creates the option inside this line's FacilityOrderDetailOptions
                ' collection, so nothing else is needed to attach it before its codes are set.
                FacilityOrderDetailOption = FacilityOrderDetailOptions.AddNew()
                With FacilityOrderDetailOption
                    .RequirementCode = Product.FacilityProductOptions(intIndex).RequirementCode
                    .RequirementSubcode = Product.FacilityProductOptions(intIndex).RequirementSubcode
                End With
            Next
        End Sub

        ''' <summary>
        ''' Add membership subscriptions, if they do not already exist.
        ''' </summary>
        Public Overrides Sub AddMembershipSubscriptions()

            ' Only lines in the MBR subsystem carry membership subscriptions; for any other
            ' subsystem, and for a product with no subscriptions, the method returns without
            ' touching the collection.
            If Subsystem = "MBR" Then
                'get subscriptions from Product
                If Product.MembershipProduct.Subscriptions.Count = 0 Then Exit Sub

                Dim OrderMemberSubscription As IOrderMembershipSubscription
                Dim dtmEffectiveEndDate As Date
                Dim dtmEffectiveBeginDate As Date
                Dim dicIndex As ListDictionary
                Dim RateCode As IProductRateCode

                ' Only product subscriptions whose rate structure and rate code both equal this
                ' line's are processed; for example, a product with subscriptions under rate codes
                ' A and B, sold on rate code B, handles only the B entries.
                For Each objMembershipProductSubscription As IMembershipRateSubscription In Product.MembershipProduct.Subscriptions
                    If objMembershipProductSubscription.RateStructureString = RateStructureString AndAlso
                              objMembershipProductSubscription.RateCodeString = RateCodeString Then
                        Dim SubProductId As Long = objMembershipProductSubscription.SubProductId
                        ' Nothing here means this line has no record yet for that sub-product and
                        ' ship-to customer; the branches below use that to choose between adding
                        ' and removing.
                        OrderMemberSubscription = GetMemberSubscription(SubProductId)
                        ' An empty end date (the Date default value) is replaced by
                        ' CycleBeginDate, which makes the upper bound check CycleBeginDate <= end
                        ' always true, so the subscription is open ended.
                        If objMembershipProductSubscription.EffectiveEndDate = #12:00:00 AM# Then
                            dtmEffectiveEndDate = CycleBeginDate
                        Else
                            dtmEffectiveEndDate = objMembershipProductSubscription.EffectiveEndDate
                        End If
                        dtmEffectiveBeginDate = objMembershipProductSubscription.EffectiveBeginDate
                        ' Records are added or removed only for lines not yet saved; a saved line
                        ' goes straight to the ship-to update below.
                        If IsNewObjectFlag Then
                            'If new Detail then add a subscription record.
                            If OrderMemberSubscription Is Nothing AndAlso CycleBeginDate >= dtmEffectiveBeginDate AndAlso CycleBeginDate <= dtmEffectiveEndDate Then
                                ' A record is created only when none exists and the cycle begin
                                ' falls inside the inclusive window [begin, end]; a cycle
                                ' beginning exactly on the end date still qualifies.
                                OrderMemberSubscription = MembershipSubscriptions.AddNew()
                                With OrderMemberSubscription
                                    ' Validation is switched off on the four code properties
                                    ' before their codes are assigned from the product
                                    ' subscription.
                                    .AddressTypeCode.ValidateCode = False
                                    .SubRateCode.ValidateCode = False
                                    .SubRateStructure.ValidateCode = False
                                    .ShipViaCode.ValidateCode = False
                                    .AddressTypeCode.Code = ShipAddressTypeCodeString
                                    .CustomerAddressId = ShipAddressId
                                    .SubProductId = SubProductId
                                    .SubRateCode.Code = objMembershipProductSubscription.SubRateCodeString
                                    .SubRateStructure.Code = objMembershipProductSubscription.SubRateStructureString
                                    'This is probably a hack & might need to be fine turned.
                                    If Not StringsEqual(objMembershipProductSubscription.ShipViaCodeString, String.Empty) Then
                                        ' The subscription's ship-via is kept only when a shipping
                                        ' account exists for it under "SUB"; otherwise, and when
                                        ' the product subscription has no ship-via, the record
                                        ' gets an empty ship-via.
                                        If IsShippingAccountDefinedForShipVia(objMembershipProductSubscription.ShipViaCodeString,
                                                                              objMembershipProductSubscription.ShipViaCode.Description, "SUB") Then
                                            .ShipViaCode.Code = objMembershipProductSubscription.ShipViaCodeString
                                        Else
                                            .ShipViaCode.Code = String.Empty
                                        End If
                                    Else
                                        .ShipViaCode.Code = String.Empty
                                    End If

                                    ' The back-issues lookup and assignment are placed between
                                    ' NewKey(False) and NewKey(True) on the new record.
                                    .NewKey(False)

                                    If objMembershipProductSubscription.SubscriptionProduct IsNot Nothing AndAlso
                                        objMembershipProductSubscription.SubscriptionProduct.RateCodes IsNot Nothing Then
                                        ' The rate code is looked up on the subscription product
                                        ' by sub rate structure and sub rate code; when the
                                        ' product, its rate codes or a match is missing,
                                        ' BackIssuesFlag is left as it is.
                                        dicIndex = New ListDictionary
                                        dicIndex.Add("RateStructure", objMembershipProductSubscription.SubRateStructureString)
                                        dicIndex.Add("RateCode", objMembershipProductSubscription.SubRateCodeString)
                                        RateCode = objMembershipProductSubscription.SubscriptionProduct.RateCodes.FindObject(dicIndex)
                                        If RateCode IsNot Nothing Then
                                            .BackIssuesFlag = RateCode.BackIssuesFlag
                                        End If
                                    End If

                                    .NewKey(True)
                                End With
                            ElseIf OrderMemberSubscription IsNot Nothing Then
                                'Detail date changed that needs to remove subscription or adjust assigned quantities.
                                If CycleBeginDate < dtmEffectiveBeginDate OrElse _
                                    CycleBeginDate > dtmEffectiveEndDate Then
                                    'Remove 
                                    MembershipSubscriptions.Remove(OrderMemberSubscription)
                                    ' After the matched record is removed, and only when the
                                    ' product subscription has the associates flag and the line
                                    ' has associates, the loop below removes every remaining
                                    ' subscription record with the same SubProductId.
                                    If objMembershipProductSubscription.AssociatesFlag Then
                                        If MembershipAssociates.Count > 0 Then
                                            ' The loop runs from the last index down, so RemoveAt
                                            ' does not shift the positions of records not yet
                                            ' visited.
                                            For intAssociateIndex As Integer = MembershipSubscriptions.Count - 1 To 0 Step -1
                                                'Remove Associates attached to the subscription being removed.
                                                If MembershipSubscriptions(intAssociateIndex).SubProductId = SubProductId Then
                                                    MembershipSubscriptions.RemoveAt(intAssociateIndex)
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' For a saved, changed line whose cycle begin is still inside the window,
                        ' every record in MembershipSubscriptions is checked (not only the matched
                        ' one) and re-pointed to follow ship-to changes.
                        If (OrderMemberSubscription IsNot Nothing) AndAlso _
                            CycleBeginDate >= dtmEffectiveBeginDate AndAlso CycleBeginDate <= dtmEffectiveEndDate AndAlso _
                            ObjectState = BusinessObjectState.Changed Then
                            For Counter As Integer = 0 To MembershipSubscriptions.Count - 1
                                ' For the same customer, the address moves only if the record
                                ' still holds the original ship address: with an original address
                                ' of 10 and a new one of 12, a record at 10 moves to 12 with the
                                ' new address type, and a record at 11 is left alone.
                                If MembershipSubscriptions(Counter).MasterCustomerId = ShipMasterCustomerId AndAlso _
                                    MembershipSubscriptions(Counter).SubCustomerId = ShipSubCustomerId Then
                                    'Same customer. Check for address
                                    If MembershipSubscriptions(Counter).CustomerAddressId <> ShipAddressId And _
                                        MembershipSubscriptions(Counter).CustomerAddressId = Convert.ToInt64(SourceRow("Ship_Address_Id", DataRowVersion.Original)) Then
                                        'Same Customer. change of address
                                        MembershipSubscriptions(Counter).AddressTypeCode = ShipAddressTypeCode
                                        MembershipSubscriptions(Counter).CustomerAddressId = ShipAddressId
                                    End If

                                ElseIf MembershipSubscriptions(Counter).MasterCustomerId <> ShipMasterCustomerId OrElse _
                                    MembershipSubscriptions(Counter).SubCustomerId <> ShipSubCustomerId Then
                                    'different customer
                                    'If it is same as the original customer
                                    If MembershipSubscriptions(Counter).MasterCustomerId = SourceRow("Ship_Master_Customer_Id", DataRowVersion.Original) AndAlso _
                                        MembershipSubscriptions(Counter).SubCustomerId = SourceRow("ship_Sub_Customer_Id", DataRowVersion.Original) Then
                                        'Update to the current customer
                                        MembershipSubscriptions(Counter).MasterCustomerId = ShipMasterCustomerId
                                        ' A record for another customer is moved to the new
                                        ' ship-to customer only when it held the original ship-to
                                        ' customer; records for unrelated customers stay as they
                                        ' are.
                                        MembershipSubscriptions(Counter).SubCustomerId = ShipSubCustomerId
                                    End If
                                End If
                            Next
                        End If

                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Return the specified member subscription or Nothing is the subscription is not found.
        ''' </summary>
        Private Function GetMemberSubscription(ByVal SubProductId As Long) As IOrderMembershipSubscription
            ' The lookup key is order number, line number, ship-to master and sub customer, and
            ' sub-product; FindObject gives Nothing when no record matches all five.
            Dim dicIndex As New ListDictionary

            ' For a saved line whose ship-to customer has changed, the stored records still carry
            ' the old customer, so the original property values are used for the key; otherwise
            ' the current values are used.
            If Not IsNewObjectFlag AndAlso _
                (IsPropertyValueChanged("ShipMasterCustomerId") OrElse _
                IsPropertyValueChanged("ShipSubCustomerId")) Then
                'If shipping customer changed, then use original value to find subscription
                dicIndex.Add("OrderNumber", OrderNumber)
                dicIndex.Add("OrderLineNumber", OrderLineNumber)
                dicIndex.Add("MasterCustomerId", GetOriginalPropertyValue("ShipMasterCustomerId"))
                dicIndex.Add("SubCustomerId", Convert.ToInt32(GetOriginalPropertyValue("ShipSubCustomerId")))
                dicIndex.Add("SubProductId", SubProductId)
            Else
                dicIndex.Add("OrderNumber", OrderNumber)
                dicIndex.Add("OrderLineNumber", OrderLineNumber)
                dicIndex.Add("MasterCustomerId", ShipMasterCustomerId)
                dicIndex.Add("SubCustomerId", ShipSubCustomerId)
                dicIndex.Add("SubProductId", SubProductId)
            End If
            Return DirectCast(MembershipSubscriptions.FindObject(dicIndex), IOrderMembershipSubscription)
        End Function

        ''' <summary>
        ''' Loads the meeting products for this line's ProductId and returns one only when exactly
        ''' one is found; zero or several give Nothing, and CreateWaitListedLine then leaves the
        ''' line unchanged.
        ''' </summary>
        Private Function GetMeetingInfo() As IMeetingProduct
            Dim meetingProduct As IMeetingProducts
            meetingProduct = DirectCast(GetCollection(NamespaceEnum.MeetingInfo, "MeetingProducts"), IMeetingProducts)
            meetingProduct.Fill(ProductId)
            If meetingProduct.Count = 1 Then
                Return meetingProduct.Item(0)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' This procedure keeps track of the quanity of products ordered and adjusts the line status
        ''' in cases where registrants exceeded the amount allowed for the registration
        ''' </summary>
        Public Overrides Sub CreateWaitListedLine()

            Dim Capacity As Integer
            Dim TotalRegistered As Integer
            Dim WaitListCount As Integer
            Dim SplitLineQuantity As Integer
            ' For a new line, the whole ordered quantity is checked against capacity; both counts
            ' start there and are narrowed below for changed lines.
            Dim ProrateLineQuantity As Integer = CInt(OrderQuantity)
            Dim AvailableQuantity As Integer = CInt(OrderQuantity)
            Dim bIsUpdateAllowed As Boolean
            ' RequestedQuantity is reset to the ordered quantity before any capacity decision, so
            ' each outcome below starts from the same value.
            RequestedQuantity = OrderQuantity

            ' For an existing line only the change in quantity is checked against capacity.
            ' Example: 5 raised to 8 gives 3. An unchanged or lowered quantity leaves the line as it is.
            If ObjectState = BusinessObjectState.Changed Then
                ' When a saved line moves from status P to A, bIsUpdateAllowed chooses between
                ' checking the whole quantity and checking only the increase over the original
                ' ORDER_QTY.
                If (SourceRow("LINE_STATUS_CODE", DataRowVersion.Original) = "P") AndAlso LineStatusCodeString = "A" Then
                    'If quantity is modified then in this scenarion task status shown as asyncjob
                    'this need to handle in custom code
                    If Not bIsUpdateAllowed Then
                        ProrateLineQuantity = CInt(OrderQuantity)
                    Else
                        ProrateLineQuantity = CInt(OrderQuantity - SourceRow("ORDER_QTY", DataRowVersion.Original))
                    End If
                Else
                    ProrateLineQuantity = CInt(OrderQuantity - SourceRow("ORDER_QTY", DataRowVersion.Original)) 'ORDERS - 202274
                End If
                AvailableQuantity = ProrateLineQuantity
                If ProrateLineQuantity <= 0 Then
                    Exit Sub
                End If
            End If
            ' The meeting is looked up only after the quantity checks, so an unchanged or lowered
            ' quantity on a saved line returns without filling meeting products.
            Dim Meeting As IMeetingProduct = GetMeetingInfo()

            If Meeting IsNot Nothing Then
                TotalRegistered = Meeting.Registrations
                ' Seats already held by wait-listed registrations are taken from capacity; a
                ' meeting of 100 with 5 wait-listed leaves 95.
                Capacity = Meeting.Capacity - Meeting.WaitListRegistrations
                'Fix for ICS ID:5765722
                If IsNewObjectFlag AndAlso (TransferFromOrder.Length > 0 AndAlso TransferFromOrderLineNumber > 0) Then
                    ' For a new line transferred from another order line, that source line's
                    ' quantity is subtracted from registrations so its seats are not counted
                    ' against this line; GetTransferOrderQuantity gives 0 when the source line
                    ' cannot be found.
                    TotalRegistered = TotalRegistered - GetTransferOrderQuantity()
                End If
                ' With capacity 95: 95 registered puts the whole line on the wait list; 80
                ' registered with 8 ordered fits, so the line is kept whole; 90 registered with 8
                ' ordered exceeds by 3, so 5 stay on this line and 3 go to a new waiting line.
                If TotalRegistered >= Capacity Then
                    'Set Flag to avoid infinite recursion. This happens later if this procedure was called from OnPropertyStateChanged
                    PreventRecursion = True
                    RequestedQuantity = OrderQuantity
                    ' The line becomes waiting, its invoice is cleared and its posted flag reset,
                    ' all while PreventRecursion is held true so these property changes do not
                    ' re-enter this procedure.
                    LineStatusCode.Code = "W"  '"Waiting"
                    ClearInvoice()
                    InvoicePostedFlag = False
                    PreventRecursion = False
                ElseIf TotalRegistered + ProrateLineQuantity <= Capacity Then
                    ' Set RequestedQuantity ot Inquiry Line
                    RequestedQuantity = OrderQuantity
                ElseIf ProrateLineQuantity + TotalRegistered > Capacity Then
                    ' Split Line into partial paticipants
                    SplitLineQuantity = CInt(TotalRegistered + ProrateLineQuantity - Capacity)
                    ' In this branch TotalRegistered is below Capacity, so AvailableQuantity works
                    ' out to Capacity minus TotalRegistered; in the 90 of 95 example that is 5
                    ' available and 3 split off.
                    AvailableQuantity = ProrateLineQuantity - SplitLineQuantity

                    If AvailableQuantity > 0 Then
                        ' This line is cut back to the available seats before the split, and the
                        ' overflow always goes to a new line with status W and no warehouse or
                        ' bin.
                        ProrateLineForAvailableQuantity(AvailableQuantity, "", "")
                    End If
                    SplitDetailLine(SplitLineQuantity, "W", "", "")
                End If
            End If
        End Sub
        'Code added: ORDERS - 196564 - start
        Private Function GetTransferOrderQuantity() As Long
            ' This local shadows the OrderQuantity property; it stays 0 when there is no order
            ' master or container, the source order is not in the container, or no line matches
            ' the line number, product and status C.
            Dim OrderQuantity As Long = 0
            Dim objOrderMaster As IOrderMaster 'Order from which transfer is happening. If it's available then use quantity sold from that line
            Dim objOrderDetail As IOrderDetail 'Order Detail from which transfer is happening.
            If OrderMaster IsNot Nothing AndAlso OrderMaster.Container IsNot Nothing Then
                objOrderMaster = DirectCast(OrderMaster.Container.FindObject("OrderNumber", TransferFromOrder), IOrderMaster)
                If objOrderMaster IsNot Nothing Then
                    Dim dictOrderDetail As New ListDictionary
                    dictOrderDetail.Add("OrderLineNumber", TransferFromOrderLineNumber)
                    dictOrderDetail.Add("ProductID", ProductId)
                    dictOrderDetail.Add("LineStatusCode", "C")
                    objOrderDetail = DirectCast(objOrderMaster.Details.FindObject(dictOrderDetail), IOrderDetail)
                    If objOrderDetail IsNot Nothing Then
                        OrderQuantity = objOrderDetail.OrderQuantity
                    End If
                End If
            End If
            Return OrderQuantity
        End Function
        'Code added: ORDERS - 196564 - end

        ''' <summary>
        ''' This procedure will split a detail line to back order the specified 
        ''' </summary>
        Private Sub SplitDetailLine(ByVal Quantity As Integer, ByVal LineStatus As String, Optional ByVal strWareHouseId As String = "", Optional ByVal strBinLocation As String = "")
            Dim NewLineNumber As Integer = 0
            Dim oDetail As IOrderDetail = Nothing
            Dim odOrderDetail As IOrderDetail
            Dim arTransaction As IARTransaction

            For Each odOrderDetail In OrderMaster.Details
                If NewLineNumber < odOrderDetail.OrderLineNumber Then
                    NewLineNumber = odOrderDetail.OrderLineNumber
                End If
            Next
            NewLineNumber = NewLineNumber + 1

            ' CreateNew makes the detail, but it joins OrderMaster.Details only further down,
            ' after its fields and quantity are set.
            oDetail = OrderMaster.Details.CreateNew()

            ' The new line is filled from the preserved copy of the order details before any field
            ' is overwritten, so the proration below starts from the copied amounts and quantity.
            CopyDetailBack(OrderMaster.PreservedOrderDetails, oDetail) '-- Task - ORDERS - 175239

            ' For an inventory backorder, the type "4" transaction's comments get a BACKORDER
            ' prefix and the new line records this line as its source; neither happens if that
            ' transaction is not found.
            If StringsEqual(Subsystem, "INV") AndAlso _
               StringsEqual(LineStatus, "B") Then
                arTransaction = CType(OrderTransactions.FindObject("TransactionTypeCode", "4"), IARTransaction)
                If arTransaction IsNot Nothing Then
                    arTransaction.Comments = "BACKORDER " & arTransaction.Comments
                    oDetail.SplitFromLineNumber = OrderLineNumber
                End If
            End If
            ' Recursion guarding and disabled property access cover the bulk field assignments
            ' that follow.
            oDetail.PreventRecursion = True
            SetPropertyAccess(False)

            With oDetail

                .OrderLineNumber = NewLineNumber

                ' When the preserved line was related to another line, the new line keeps that
                ' relation; otherwise the new line is related to itself.
                If OrderMaster.PreservedOrderDetails.GetValue("RelatedLineNumber", OrderLineNumber) <> OrderMaster.PreservedOrderDetails.GetValue("OrderLineNumber", OrderLineNumber) Then
                    .RelatedLineNumber = CType(OrderMaster.PreservedOrderDetails.GetValue("RelatedLineNumber", OrderLineNumber), Integer)
                Else
                    .RelatedLineNumber = .OrderLineNumber
                End If

                .OriginalOrderLineNumber = CType(OrderMaster.PreservedOrderDetails.GetValue("OrderLineNumber", OrderLineNumber), Integer)

                ' Amounts are prorated only when the preserved base total is positive; each copied
                ' amount becomes its per-unit share times the split quantity, so a tax of 12 on 8
                ' units split by 3 gives 4.5, and zero amounts stay zero.
                If OrderMaster.PreservedOrderDetails.GetValue("BaseTotalAmount", OrderLineNumber) > 0 Then
                    'PER_WN_AND_P: 14638 - Updated Base Amount Properties to the correct prorated amount - Start
                    'Id:4597589 - changes updated on 29-aug-2013 because of proration calculation is not correct. so we added a check here. if any amount is o then we set it as 0 instead of dividing with zero
                    .BaseTaxAmount = Currency.Round(IIf(.BaseTaxAmount = Decimal.Zero, 0, ((.BaseTaxAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    .BaseShipAmount = Currency.Round(IIf(.BaseShipAmount = Decimal.Zero, 0, ((.BaseShipAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    .BaseAdjustment = Currency.Round(IIf(.BaseAdjustment = Decimal.Zero, 0, ((.BaseAdjustment / .OrderQuantity) * Quantity)), CurrencyCode)
                    ' The extended amount is rebuilt per unit rather than divided: (unit price
                    ' minus unit discount minus the preserved agency discount and coupon amount)
                    ' times the split quantity.
                    .BaseExtendedAmount = Currency.Round(((.BaseUnitPrice * Quantity) - (.BaseUnitDiscount * Quantity) - (OrderMaster.PreservedOrderDetails.GetValue("AgencyUnitDiscount", OrderLineNumber) * Quantity) - (OrderMaster.PreservedOrderDetails.GetValue("BaseCouponAmount", OrderLineNumber) * Quantity)), CurrencyCode)
                    ' The total is summed from the prorated extended, adjustment, tax and ship
                    ' amounts, with space credit, trade-for-service and cancellation amounts taken
                    ' as copied.
                    .BaseTotalAmount = Currency.Round(.BaseExtendedAmount + .BaseAdjustment - .BaseSpaceCreditAmount - .BaseTradeForServiceAmount + .BaseTaxAmount + .BaseShipAmount + .BaseCancellationAmount, CurrencyCode)
                    .BaseShipTaxAmount = Currency.Round(IIf(.BaseShipTaxAmount = Decimal.Zero, 0, ((.BaseShipTaxAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    .BaseSalesTaxAmount = Currency.Round(IIf(.BaseSalesTaxAmount = Decimal.Zero, 0, ((.BaseSalesTaxAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    .BaseVatTaxAmount = Currency.Round(IIf(.BaseVatTaxAmount = Decimal.Zero, 0, ((.BaseVatTaxAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    .BaseCouponAmount = Currency.Round(IIf(.BaseCouponAmount = Decimal.Zero, 0, ((.BaseCouponAmount / .OrderQuantity) * Quantity)), CurrencyCode)
                    ' Each actual amount is the matching base amount, already prorated, multiplied
                    ' by Xrate and rounded in the line's currency.
                    .ActualExtendedAmount = Currency.Round(IIf(.BaseExtendedAmount = Decimal.Zero, 0, ((.BaseExtendedAmount * .Xrate))), CurrencyCode)
                    .ActualAdjustment = Currency.Round(IIf(.BaseAdjustment = Decimal.Zero, 0, ((.BaseAdjustment * .Xrate))), CurrencyCode)
                    .ActualTotalAmount = Currency.Round(IIf(.BaseTotalAmount = Decimal.Zero, 0, ((.BaseTotalAmount * .Xrate))), CurrencyCode)
                    .ActualTaxAmount = Currency.Round(IIf(.BaseTaxAmount = Decimal.Zero, 0, ((.BaseTaxAmount * .Xrate))), CurrencyCode)
                    .ActualShipAmount = Currency.Round(IIf(.BaseShipAmount = Decimal.Zero, 0, ((.BaseShipAmount * .Xrate))), CurrencyCode)
                    .ActualShipTaxAmount = Currency.Round(IIf(.BaseShipTaxAmount = Decimal.Zero, 0, ((.BaseShipTaxAmount * .Xrate))), CurrencyCode)
                    .ActualSalesTaxAmount = Currency.Round(IIf(.BaseSalesTaxAmount = Decimal.Zero, 0, ((.BaseSalesTaxAmount * .Xrate))), CurrencyCode)
                    .ActualCouponAmount = Currency.Round(IIf(.BaseCouponAmount = Decimal.Zero, 0, ((.BaseCouponAmount * .Xrate))), CurrencyCode)
                    .ActualVatTaxAmount = Currency.Round(IIf(.BaseVatTaxAmount = Decimal.Zero, 0, ((.BaseVatTaxAmount * .Xrate))), CurrencyCode)
                    'PER_WN_AND_P: 14638 - Updated Base Amount Properties to the correct prorated amount - End
                End If
            End With

            ' Only a waiting line in the MTG subsystem has its invoice cleared and its posted flag
            ' reset; other splits keep the copied invoice values.
            If StringsEqual(LineStatus, "W") AndAlso StringsEqual(Subsystem, "MTG") Then
                oDetail.InvoicePostedFlag = False
                ClearInvoice(oDetail)
            End If

            PreventRecursion = True
            With oDetail
                ' Quantity is set only after proration, because the divisions above rely on
                ' .OrderQuantity still holding the copied quantity of the original line.
                .OrderQuantity = Quantity
                .RequestedQuantity = Quantity
                OrderMaster.Details.Add(oDetail)
                ' Warehouse and bin are set only when a warehouse is passed; otherwise the copied
                ' values remain.
                If strWareHouseId <> "" Then
                    .WarehouseId.Code = strWareHouseId
                    .BinLocation = strBinLocation
                End If
                .LineStatusCode.Code = LineStatus
            End With
            ' Read-only settings are restored on the new line before both recursion guards are
            ' released.
            oDetail.SetReadOnlyPropertiesOnUpdate()
            oDetail.PreventRecursion = False
            PreventRecursion = False

            'Order status is Performa and backorder creates then make line status reason as "Performa Backorders"
            If CommitInventoryOnPerformaFlag AndAlso OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber) = "P" AndAlso oDetail.LineStatusCodeString = "B" Then
                ' With commit-on-proforma on, a backorder split from a line whose preserved status
                ' was P gets the PROBACK status reason.
                oDetail.LineStatusReasonCode = oDetail.LineStatusReasonCode.List.Item("PROBACK").ToCodeObject
            End If
            ' The new line gets its own fundraising detail once its quantity and status are final.
            AddOrderFundRaisingDetail(oDetail)

        End Sub

        ''' <summary>
        ''' This method clear Invoice if the invoice number is readonly
        ''' </summary>
        Private Sub ClearInvoice()
            ' Clears the invoice on this line itself, using the same rules as the overload below.
            ClearInvoice(Me)
        End Sub

        Private Sub ClearInvoice(ByVal oOrderDetail As IOrderDetail)
            ' Only a new line, or a saved line whose original invoice number is empty, is cleared;
            ' a saved line that was already invoiced keeps its number and date.
            If oOrderDetail.IsNewObjectFlag OrElse (oOrderDetail.GetOriginalPropertyValue("InvoiceNumber") Is Nothing OrElse oOrderDetail.GetOriginalPropertyValue("InvoiceNumber").ToString.Length = 0) Then
                With oOrderDetail
                    ' Both the schema's update lock and the instance lock are lifted so the blank
                    ' values can be written, then both are set to True again whatever they were
                    ' before.
                    DirectCast(.Schema, IPropertyInfoList).Item("InvoiceNumber").IsReadOnly.OnUpdate = False
                    DirectCast(.Schema, IPropertyInfoList).Item("InvoiceDate").IsReadOnly.OnUpdate = False
                    .ReadOnly("InvoiceNumber") = False
                    .ReadOnly("InvoiceDate") = False
                    .InvoiceNumber = ""
                    .InvoiceDate = Nothing
                    DirectCast(.Schema, IPropertyInfoList).Item("InvoiceNumber").IsReadOnly.OnUpdate = True
                    DirectCast(.Schema, IPropertyInfoList).Item("InvoiceDate").IsReadOnly.OnUpdate = True
                    .ReadOnly("InvoiceNumber") = True
                    .ReadOnly("InvoiceDate") = True
                End With
            End If
        End Sub

        ''' <summary>
        ''' Purpose    : This procedure is used to make all fields relate to amounts are saved either Editable or Readonly
        ''' </summary>
        ''' <param name="IsReadOnly"></param>
        Public Overrides Sub SetReadOnlyPropertyForAmounts(ByVal IsReadOnly As Boolean)
            ' Change notification is suspended for the whole batch so each of the many ReadOnly
            ' assignments does not raise its own notification, and is turned back on at the end.
            Container.DisableNotifyPropertyChange(True)
            [ReadOnly]("BaseUnitPrice") = IsReadOnly
            [ReadOnly]("BaseUnitPriceTaxable") = IsReadOnly
            [ReadOnly]("BaseExtendedAmount") = IsReadOnly
            [ReadOnly]("BaseShipAmount") = IsReadOnly
            [ReadOnly]("BaseCancellationAmount") = IsReadOnly
            [ReadOnly]("BaseTaxAmount") = IsReadOnly
            ' Base and actual amounts, discounts, tax, VAT, coupon, credit, trade and shipping
            ' fields are all switched together, so a line's amounts are either all editable or all
            ' locked.
            [ReadOnly]("ActualTaxAmount") = IsReadOnly
            [ReadOnly]("AgencyUnitDiscount") = IsReadOnly
            [ReadOnly]("BaseUnitDiscount") = IsReadOnly
            [ReadOnly]("BaseTotalAmount") = IsReadOnly
            [ReadOnly]("ActualTotalAmount") = IsReadOnly
            [ReadOnly]("ActualShipAmount") = IsReadOnly
            [ReadOnly]("BaseAdjustment") = IsReadOnly
            [ReadOnly]("BaseShipTaxAmount") = IsReadOnly ' added for #164524: Tax and Shipping Calculator - START
            [ReadOnly]("ActualShipTaxAmount") = IsReadOnly
            [ReadOnly]("BaseSalesTaxAmount") = IsReadOnly
            [ReadOnly]("ActualSalesTaxAmount") = IsReadOnly
            [ReadOnly]("BaseCouponAmount") = IsReadOnly
            [ReadOnly]("ActualCouponAmount") = IsReadOnly ' added for #164524: Tax and Shipping Calculator - END
            'Fix for Task-ORDERS-174206 and Id:4340531 - Set Vat readonly
            [ReadOnly]("BaseVatTaxAmount") = IsReadOnly
            [ReadOnly]("ActualVatTaxAmount") = IsReadOnly 'Code added for Task - ORDERS - 168012
            [ReadOnly]("VatPct") = IsReadOnly
            'Auto Credit Amount #216281: Start
            [ReadOnly]("BaseSpaceCreditAmount") = IsReadOnly
            [ReadOnly]("ActualSpaceCreditAmount") = IsReadOnly
            'Auto Credit Amount #216281: End
            'interactive orders i.e ipm
            [ReadOnly]("BaseTradeForServiceAmount") = IsReadOnly
            [ReadOnly]("ActualTradeForServiceAmount") = IsReadOnly

            '-- Task - ORDERS - 175239 -- Set readonly property for actual amounts.
            [ReadOnly]("ActualUnitPrice") = IsReadOnly
            [ReadOnly]("ActualUnitPriceTaxable") = IsReadOnly
            [ReadOnly]("ActualUnitDiscount") = IsReadOnly
            [ReadOnly]("ActualExtendedAmount") = IsReadOnly
            [ReadOnly]("ActualAdjustment") = IsReadOnly
            [ReadOnly]("ActualCancellationAmount") = IsReadOnly
            [ReadOnly]("ActualAgencyUnitDiscount") = IsReadOnly
            'Start - Task - ORDERS - 180074
            DirectCast(Schema, IPropertyInfoList).Item("PriceBeginDate").IsReadOnly.OnUpdate = IsReadOnly
            DirectCast(Schema, IPropertyInfoList).Item("PricingCurrencyCode").IsReadOnly.OnUpdate = IsReadOnly
            [ReadOnly]("PriceBeginDate") = IsReadOnly
            [ReadOnly]("PricingCurrencyCode") = IsReadOnly
            'End - Task - ORDERS - 180074
            'fix for - Task - ORDERS -180376 - start
            [ReadOnly]("BaseFreeShipAmount") = IsReadOnly
            ' The free, calculated and surcharge shipping amounts are locked or unlocked along
            ' with the other amounts before notification is turned back on.
            [ReadOnly]("ActualFreeShipAmount") = IsReadOnly
            [ReadOnly]("BaseCalculatedShipAmount") = IsReadOnly
            [ReadOnly]("ActualCalculatedShipAmount") = IsReadOnly
            [ReadOnly]("BaseShipSurchargeAmount") = IsReadOnly
            [ReadOnly]("ActualShipSurchargeAmount") = IsReadOnly
            'fix for - Task - ORDERS -180376 - end
            Container.DisableNotifyPropertyChange(False)
        End Sub

    End Class
End Namespace

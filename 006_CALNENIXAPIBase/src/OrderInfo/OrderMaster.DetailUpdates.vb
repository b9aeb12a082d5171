' Applies one property change, made on the order or on a single line, to one order line, and
' reports whether the line accepted it. UpdateChangesToDetail finds the line by number and
' branches on the property name. Most branches copy the value, run the line's matching On...Change
' hook, and put back the value saved in PreservedOrderDetails or _PreservedOrderMaster when the
' hook rejects it. During an order-level change (IsOrderMasterChange), a line usually follows the
' new master value only if it still held the master's old one. The helpers choose rate structures
' by SortPriority, look for a standing-product ancestor, and move the ship-to customer from the
' master onto a line.
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common


Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits Generated.OrderInfo.OrderMaster

        ''' <summary>
        ''' Updates the corresponding value in the detail for the given property
        ''' </summary>
        ''' <returns>True if successful, False if there was a problem (and the details could not be updated)</returns>
        Private Function UpdateChangesToDetail(ByVal OrderLineNumber As Integer, ByVal PropertyName As String, ByVal PropertyValue As Object) As Boolean
            ' This flag is local and starts False, so it only stops the market-code free-shipping
            ' check from running twice within one call; it does not carry over between calls.
            Dim ValidateMarketCodeQualificationsForFreeShipping As Boolean = False
            ' Branches only ever clear this flag. Branches that return early skip it entirely.
            Dim bRtnVal As Boolean = True
            Dim bPreserveShipAddressType As Boolean = False
            ' The line number must match an existing detail, because oDetail is used below without
            ' a Nothing test.
            Dim oDetail As IOrderDetail = DirectCast(Me.Details.FindObject("OrderLineNumber", OrderLineNumber), IOrderDetail)
            Dim sIssueKey As String
            Dim oRateCode As ProductInfo.ProductRateCode = Nothing
            Dim bContainsInactiveRateStructure As Boolean = False
            Dim bInvalidListCode As Boolean

            With oDetail
                .PreventRecursion = True 'prevent recursive calls, no need to update master change every time the detail changes

                Select Case PropertyName
                    Case "RateStructure"
                        ' A new structure is applied only to a line with no invoice number, or
                        ' when the master marks the structure as changed by hand. Otherwise this
                        ' case does nothing and the function returns True.
                        If (.InvoiceNumber.Length = 0 OrElse Me.IsRateStructureChangedManually) Then
                            'Check if the line product is active
                            If StringsEqual(.LineTypeCodeString, "IC") Then
                                ' For an "IC" line, the parent product's components are scanned.
                                ' An active component for this line's product that already names a
                                ' different, non-empty rate structure blocks the change.
                                For Each component As ProductComponent In .ParentDetail.Product.Components
                                    If ((component.ComponentProductId = .ProductId) AndAlso (component.ActiveFlag) AndAlso (Not String.IsNullOrEmpty(component.RateStructureString)) AndAlso (Not StringsEqual(component.RateStructureString, PropertyValue.ToString))) Then
                                        bContainsInactiveRateStructure = True
                                        Exit For
                                    End If
                                Next
                            End If
                            ' A blocked change counts as success: True is returned and the line
                            ' keeps its structure, its rate code and its hooks untouched.
                            If bContainsInactiveRateStructure Then
                                Return True
                            End If
                            .RateStructure = PropertyValue

                            If .RateStructureString.Length > 0 AndAlso Not (.Product Is Nothing) Then
                                ' Replacement-issue lines need a rate code with the RI audit type
                                ' for the new structure. Other lines get the default rate code.
                                If .IsReplacementIssueOrderLine Then
                                    'validate rate structure selections for replacement issues
                                    'if rate structure is changed update the replacement rate code accordingly
                                    'Set the rate code for the orderline
                                    oRateCode = .Product.RateCodes.GetRateWithRIAuditType(.RateStructureString)
                                    ' The issue key is taken before the lookup. A missing RI rate
                                    ' code raises InvalidRateCodeIssue only if that key is not
                                    ' already present, and it also marks the update as failed.
                                    sIssueKey = InvalidRateCodeIssue.GetKey(oDetail)

                                    If oRateCode Is Nothing Then
                                        If Not (ValidationIssues.Contains(sIssueKey)) Then InvalidRateCodeIssue.Assert(True, oDetail)
                                        bRtnVal = False
                                    Else
                                        ' Setting the rate code here means no default rate code or
                                        ' package components are applied on this path.
                                        .RateCode = oRateCode.RateCode
                                    End If

                                    If ValidationIssues.Contains(sIssueKey) = True Then
                                        InvalidRateCodeIssue.Assert(False, oDetail)
                                    End If
                                Else
                                    ' If the line's saved structure ranks ahead of the new one,
                                    ' the saved one is put back before the default rate code is
                                    ' derived. The rate code and package components then match the
                                    ' structure the line really keeps.
                                    If IsBetterStructureAlreadyAssignedToLine(OrderLineNumber, .RateStructureString) Then
                                        .RateStructure.Code = CStr(PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))
                                    End If
                                    .RateCode.Code = .GetDefaultRateCode()
                                    AddRateCodePackageComponents(oDetail)
                                End If

                            ' When the structure is cleared, a line that had a saved structure
                            ' first recomputes the customer's qualified structures.
                            ' SetAvailableRateStructureForLine then picks one of them.
                            ElseIf .RateStructureString.Length = 0 Then
                                If Not String.IsNullOrEmpty(CStr(PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))) Then
                                    .SetQualifiedStructuresForCustomer()
                                End If
                                SetAvailableRateStructureForLine(oDetail)

                                ' The _QualifiedStructure fallback is used only when the master
                                ' itself has no rate structure.
                                If Me.RateStructureString.Length = 0 AndAlso (Not _QualifiedStructure Is Nothing) Then .RateStructure.Code = _QualifiedStructure
                            End If

                            ' Because AndAlso short-circuits, OnRateStructureChange runs only
                            ' while bRtnVal is still True. A failed RI lookup therefore skips the
                            ' hook.
                            If bRtnVal AndAlso (Not .OnRateStructureChange) Then
                                bRtnVal = False
                            End If

                            ' Last guard: a line that ends up with an empty structure but had a
                            ' saved one gets the saved one back, whatever happened above.
                            If String.IsNullOrEmpty(CStr(PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))) = False AndAlso .RateStructureString.Length = 0 Then .RateStructure.Code = CStr(PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))
                            ' On an order-level change with a market code, the free-shipping
                            ' market check runs once here.
                            If IsOrderMasterChange AndAlso MarketCode.Length > 0 AndAlso ValidateMarketCodeQualificationsForFreeShipping = False Then
                                ValidateAndSetFreeShippingQualificationsForMarketCode()

                                ValidateMarketCodeQualificationsForFreeShipping = True
                            End If

                        End If
                    Case "RateCode"
                        ' This is the same "IC" component check as for rate structures, but it
                        ' compares RateCodeString and reuses the same flag. A component with its
                        ' own rate code makes the change a no-op success.
                        If StringsEqual(.LineTypeCodeString, "IC") Then
                            For Each component As ProductComponent In .ParentDetail.Product.Components
                                If ((component.ComponentProductId = .ProductId) AndAlso (component.ActiveFlag) AndAlso (Not String.IsNullOrEmpty(component.RateCodeString)) AndAlso (Not StringsEqual(component.RateCodeString, PropertyValue.ToString))) Then
                                    bContainsInactiveRateStructure = True
                                    Exit For
                                End If
                            Next
                        End If
                        If bContainsInactiveRateStructure Then
                            Return True
                        End If
                        .RateCode = PropertyValue

                        sIssueKey = InvalidRateCodeIssue.GetKey(oDetail)

                        ' A replacement-issue line accepts only rate codes whose item has audit
                        ' type "RI". Any other code raises InvalidRateCodeIssue if not already
                        ' raised, and fails.
                        If .IsReplacementIssueOrderLine AndAlso Not StringsEqual(.RateCodeItem.AuditTypeCodeString, "RI") Then
                            If ValidationIssues.Contains(sIssueKey) = False Then InvalidRateCodeIssue.Assert(True, oDetail)
                            bRtnVal = False
                        End If

                        If ValidationIssues.Contains(sIssueKey) = True Then
                            InvalidRateCodeIssue.Assert(False, oDetail)
                        End If

                        ' Package components and OnRateCodeChange run only when the RI check above
                        ' passed.
                        If bRtnVal Then
                            'code added for iLink
                            AddRateCodePackageComponents(oDetail)

                            If Not .OnRateCodeChange Then
                                bRtnVal = False
                            End If
                        End If
                        ' If the line is left with an empty rate code and a saved one exists, the
                        ' saved code is restored.
                        If String.IsNullOrEmpty(CStr(PreservedOrderDetails.GetValue("RateCode", OrderLineNumber))) = False AndAlso .RateCode.Code.Length = 0 Then .RateCode.Code = CStr(PreservedOrderDetails.GetValue("RateCode", OrderLineNumber))
                    Case "CurrencyCode"
                        ' PropertyValue is late-bound here, so it must expose a Code member at run
                        ' time.
                        .CurrencyCode = PropertyValue.Code
                        ' While the line is recalculating under a currency lock, the code is still
                        ' copied but OnCurrencyChange is not run.
                        If Not .IsRecalculatingOnCurrencyLock Then
                            .OnCurrencyChange()
                        End If
                    Case "ShipMasterCustomerId", "ShipSubCustomerId"
                        ' An order-level change to the ship customer goes through
                        ' ChangeDetailCustomerInfo, which decides per line whether to follow the
                        ' master.
                        If IsOrderMasterChange Then
                            ChangeDetailCustomerInfo(oDetail)
                        Else
                            ' On a direct line edit, setting the master customer id only assigns
                            ' it. The sub-customer id is the one that runs OnShipCustomerChange.
                            If PropertyName = "ShipMasterCustomerId" Then
                                .ShipMasterCustomerId = PropertyValue
                            Else
                                .ShipSubCustomerId = PropertyValue

                                If Not .OnShipCustomerChange Then
                                    bRtnVal = False
                                End If
                            End If
                        End If

                    Case "ShipAddressId"
                        ' A line under a standing product (any ancestor with product type "S")
                        ' keeps its address once its fulfill status is "P" or "S". Every other
                        ' line takes the change.
                        bPreserveShipAddressType = IsParentStandingProduct(oDetail)

                        If Not bPreserveShipAddressType OrElse (bPreserveShipAddressType AndAlso Not StringInArr(.FulfillStatusCodeString, New String() {"P", "S"})) Then
                            If IsOrderMasterChange Then
                                If Not _PreservedOrderMaster Is Nothing Then
                                    ' On an order-level change, a line follows the new master
                                    ' address only if it still had the master's old address (saved
                                    ' at row 0). Lines with their own address are left as they
                                    ' are.
                                    If .ShipAddressId = _PreservedOrderMaster.GetValue("ShipAddressId", 0) Then
                                        .ShipAddressTypeCode.Code = Me.ShipAddressTypeCode.Code
                                        .ShipAddressId = Me.ShipAddressId
                                    End If
                                End If
                            Else
                                'Move the address over to the child
                                If Not .ParentDetail Is Nothing AndAlso .OrderLineNumber <> .ParentDetail.OrderLineNumber AndAlso .ParentDetail.IsAddressChanged Then _
                                    .ShipAddressTypeCode.Code = .ParentDetail.ShipAddressTypeCodeString
                                ' On a direct edit of a child line (its number differs from the
                                ' parent's), the address type is first copied from a parent whose
                                ' address changed.
                                .ShipAddressId = PropertyValue
                            End If

                            ' OnAddressChange runs both for order-level and direct changes, even
                            ' when the order-level branch left the address unchanged.
                            If Not .OnAddressChange() Then
                                bRtnVal = False
                            End If

                            ' IsAddressChanged is set whether or not the hook succeeded. Child
                            ' lines read it through ParentDetail.IsAddressChanged in the branch
                            ' above.
                            .IsAddressChanged = True
                        End If

                    ' No line-level action: the value is accepted and the function returns True.
                    Case "AdvertisingContractId"

                    Case "AdvertisingRateCardYearCode"
                        If Not .OnAdvertisingRateCardYearChange Then
                            bRtnVal = False
                        End If

                    Case "OrderStatusCode"
                        ' A line with status "B" never follows the order status.
                        If Not StringsEqual(.LineStatusCodeString, "B") Then
                            ' _PreviousLineStatusCode is a class field. It keeps the old status so
                            ' the date is restamped only when the status really changes.
                            _PreviousLineStatusCode = .LineStatusCodeString
                            .LineStatusCode.Code = Me.OrderStatusCode.Code
                            If Not .ValidateLineStatusCodeChange(True) Then
                                bRtnVal = False
                            End If

                            If Not StringsEqual(_PreviousLineStatusCode, (.LineStatusCode.Code)) Then
                                ' LineStatusDate is read-only on update. The flag is lifted just
                                ' long enough to stamp the server date and then set back, so other
                                ' writes stay blocked.
                                .Schema.Item("LineStatusDate").IsReadOnly.OnUpdate = False
                                .LineStatusDate = App.ServerDateTime.Date
                                .Schema.Item("LineStatusDate").IsReadOnly.OnUpdate = True
                            End If

                            ' On an "ADV" or "INV" line that ends in status "P", a fulfill status
                            ' of "A" or "P" is reset to "N".
                            If StringInArr(.Subsystem, New String() {"ADV", "INV"}) AndAlso StringsEqual(.LineStatusCodeString, "P") AndAlso StringInArr(.FulfillStatusCodeString, New String() {"A", "P"}) Then .FulfillStatusCode.Code = "N"
                        End If

                    Case "LineStatusCode"
                        ' A code outside the line's allowed list falls back to "P".
                        If .LineStatusCode.List.Contains(PropertyValue.code.ToString) Then
                            'Checking that if linestatus is updated as A from ORDER WRITE OFF then do not allow to update it as A 
                            If StringsEqual(PropertyValue.code.ToString, "A") AndAlso (.OrderLineNumber <> .RelatedLineNumber AndAlso oList.Contains(.RelatedLineNumber) AndAlso Not .RateCodeItem Is Nothing AndAlso StringsEqual(.RateCodeItem.ShortPayProcCodeString, "ADJUST")) Then
                                .LineStatusCode.Code = "P"
                            Else
                                .LineStatusCode.Code = PropertyValue.code
                            End If

                        Else
                            .LineStatusCode.Code = "P"
                        End If
                        If Not .OnLineStatusChange Then
                            bRtnVal = False
                        End If

                        ' oList keeps each line's status once, keyed by line number. A later
                        ' change does not update an existing entry, and the "A" check above reads
                        ' this list.
                        If Not (oList Is Nothing) AndAlso Not oList.Contains(.OrderLineNumber) Then
                            oList.Add(.OrderLineNumber, .LineStatusCodeString)
                        End If

                    Case "FulfillStatusCode"
                        ' The fulfill status is copied only when the line and its parent share a
                        ' subsystem, so ParentDetail must not be Nothing here.
                        ' OnFulfillStatusChange runs either way.
                        If .ParentDetail.Subsystem = .Subsystem Then

                            'Reopened Pricing issue
                            'When copy subsheets this statement overwrite the correct warehouse id on the line with the parent warehouse id
                            'Do not execute this when we have P line status code and warehouse id on child and parent is blank.
                            'This situation means we are on copy subsheet. 
                            If Not (StringsEqual(.Subsystem, "INV") AndAlso StringsEqual(PropertyValue.code, "P") AndAlso .OrderLineNumber <> .RelatedLineNumber AndAlso
                                .ParentDetail.WarehouseIdString = "" AndAlso .WarehouseIdString <> "") Then

                                .FulfillStatusCode.Code = PropertyValue.code
                            End If
                        End If
                        If Not .OnFulfillStatusChange Then
                            bRtnVal = False
                        End If

                    Case "CycleBeginDate"
                        ' CDate requires PropertyValue to convert to a date. The hook gets the new
                        ' date, and its result alone decides success.
                        If Not .OnCycleBeginDateChange(CDate(PropertyValue)) Then bRtnVal = False
                    Case "CycleEndDate"
                        If Not .OnCycleEndDateChange(CDate(PropertyValue)) Then bRtnVal = False
                    Case "ShipViaCode"

                        ' If the line's ship-via already differs from its saved value,
                        ' IgnoreDefaultShipVia is set so that a default ship-via is not reapplied
                        ' over it.
                        If Not StringsEqual(CStr(PreservedOrderDetails.GetValue("ShipViaCode", OrderLineNumber)), .ShipViaCodeString) Then
                            .IgnoreDefaultShipVia = True
                        End If

                        .ShipViaCode.Code = PropertyValue.Code

                        ' A rejected ship-via returns to the saved code, or to a new empty Code
                        ' when none was saved.
                        If Not .OnShipViaCodeChange Then
                            If String.IsNullOrEmpty(CStr(PreservedOrderDetails.GetValue("ShipViaCode", OrderLineNumber))) Then
                                .ShipViaCode = New Core.Code
                            Else
                                .ShipViaCode.Code = CStr(PreservedOrderDetails.GetValue("ShipViaCode", OrderLineNumber))
                            End If
                            bRtnVal = False
                        End If

                    ' Changes to the three booth dimensions all go to the same hook; nothing is
                    ' copied here.
                    Case "BoothLength", "BoothWidth", "BoothAdjustmentSqUnits"
                        If Not .OnBoothSizeChange Then
                            bRtnVal = False
                        End If
                    Case "ProductDiscountId"
                        .ProductDiscountId = PropertyValue

                        ' An accepted discount is marked as manual. The override flag follows
                        ' whether the discount list is a flat amount, and stays False when there
                        ' is no list.
                        If .OnProductDiscountIdChange() Then
                            .ManualDiscountFlag = True

                            If Not (.ProductDiscountList Is Nothing) AndAlso .ProductDiscountList.FlatAmountFlag Then
                                .ManualDiscountOverrideFlag = True
                            Else
                                .ManualDiscountOverrideFlag = False
                            End If
                        Else
                            ' A rejected discount returns to the saved discount id.
                            .ProductDiscountId = CStr(PreservedOrderDetails.GetValue("ProductDiscountId", .OrderLineNumber))
                            bRtnVal = False
                        End If

                    Case "MarketCode"
                        ' On an order-level change, a line takes the new market code only if it
                        ' still matched the master's old one. A direct edit always applies.
                        ' _PreservedOrderMaster must be set, because the hook call below reads it
                        ' in both cases.
                        If (IsOrderMasterChange AndAlso StringsEqual(.MarketCode, CStr(_PreservedOrderMaster.GetValue("MarketCode", 0)))) OrElse IsOrderMasterChange = False Then
                            .MarketCode = PropertyValue
                        End If

                        ' The hook is told whether the master's market code now differs from the
                        ' saved one, for example True after a change from one market code to
                        ' another.
                        If Not .OnMarketCodeChange(Not StringsEqual(Me.MarketCode, CStr(_PreservedOrderMaster.GetValue("MarketCode", 0)))) Then
                            .MarketCode = CStr(PreservedOrderDetails.GetValue("MarketCode", .OrderLineNumber))
                            ' On rejection the saved code is restored. The function then returns
                            ' False only if MarketCodeAppliedOnOrderline is set; otherwise this
                            ' branch leaves the result True.
                            If Me.MarketCodeAppliedOnOrderline Then
                                'if marketcode pricing returned false due to multuiple markets exists for an order it will display appropriate message.
                                Return False
                            End If
                        End If



                    Case "OrderQuantity"
                        ' "ADV" and "FAC" lines do not take the quantity value, but
                        ' OnQuantityChange still runs for them.
                        If Not StringsEqual(.Subsystem, "ADV") AndAlso Not StringsEqual(.Subsystem, "FAC") Then .OrderQuantity = PropertyValue
                        If Not .OnQuantityChange Then bRtnVal = False


                    Case "PayFrequencyCode"
                        If Not .OnPayFrequencyChange Then
                            bRtnVal = False
                        End If

                    Case "AgencyUnitDiscount"
                        .AgencyUnitDiscount = PropertyValue

                        ' The discount is assigned before the hook, and nothing is restored if the
                        ' hook rejects it.
                        If Not .OnAgencyUnitDiscountChange Then bRtnVal = False

                    Case "AgencyDiscountPercent"
                        ' The percentage is not assigned here; only the hook runs.
                        If Not .OnAgencyDiscountPercentChange Then bRtnVal = False


                    Case "BaseAdjustment"
                        If Not .OnBaseAdjustmentChange Then
                            bRtnVal = False
                        Else
                            ' IsAdjustment is set only when the hook accepts the change.
                            .IsAdjustment = True
                        End If

                    Case "AutoPayMethodCode"
                        ' 2252516
                        Return .OnAutoPayMethodCodeChange

                    Case "ListCode"
                        If IsOrderMasterChange Then
                            ' Like MarketCode: on an order-level change, only lines that still had
                            ' the master's old list code follow it.
                            If StringsEqual(.ListCode, CStr(_PreservedOrderMaster.GetValue("ListCode", 0))) Then
                                .ListCode = PropertyValue
                            End If
                        Else
                            .ListCode = PropertyValue
                        End If

                        ' A non-empty list code without ListCodeInfo is invalid. The issue is
                        ' asserted with True or False every time, so a valid code also clears an
                        ' earlier issue. For example, an unknown code raises the issue, gets the
                        ' saved code back and returns False.
                        bInvalidListCode = .ListCode.Length > 0 AndAlso .ListCodeInfo Is Nothing
                        InvalidListCodeIssue.Assert(bInvalidListCode, oDetail)
                        If bInvalidListCode Then
                            .ListCode = CStr(PreservedOrderDetails.GetValue("ListCode", .OrderLineNumber))
                            Return False
                        End If


                    Case "KeyCode"
                        If IsOrderMasterChange Then
                            ' On an order-level change, only lines still matching the master's old
                            ' key code take the new one.
                            If StringsEqual(.KeyCode, CStr(_PreservedOrderMaster.GetValue("KeyCode", 0))) Then
                                .KeyCode = PropertyValue
                            End If
                        Else
                            .KeyCode = PropertyValue
                        End If

                        If Not .OnKeyCodeChange Then
                            .KeyCode = CStr(PreservedOrderDetails.GetValue("KeyCode", .OrderLineNumber))
                            ' After the saved key code is restored, the marketing fields are
                            ' read-only only if that restored code is non-empty.
                            .SetMKTFieldsReadonly(Not String.IsNullOrEmpty(.KeyCode))
                            bRtnVal = False
                        End If

                    Case "BaseUnitPrice"
                        If Not .OnBaseUnitPriceChange() Then
                            bRtnVal = False
                        End If

                    Case "OrderMethodCode"
                        ' Only order-level changes act on the order method. A direct line edit of
                        ' this property does nothing.
                        If IsOrderMasterChange Then
                            IsOrderMethodCodeChanged = True
                            ' Free shipping is recomputed from the line's ship-via. The
                            ' market-code check runs only when the line qualifies and has not
                            ' already run in this call.
                            .LineQualifiedForFreeShipping = .IsFreeShipViaCode()
                            If .LineQualifiedForFreeShipping AndAlso MarketCode.Length > 0 AndAlso ValidateMarketCodeQualificationsForFreeShipping = False Then
                                ValidateAndSetFreeShippingQualificationsForMarketCode()
                                ValidateMarketCodeQualificationsForFreeShipping = True
                            End If
                        End If

                End Select
            End With
            Return bRtnVal

        End Function

        ''' <summary>
        ''' Walks up the parent chain once per LineLevel and returns True at the first ancestor with
        ''' product type "S", or the default False otherwise. For example, a line at level 2 checks
        ''' its parent and grandparent; a level-0 line checks nothing and gets False. A line at
        ''' level 1 or more must have a ParentDetail.
        ''' </summary>
        Private Function IsParentStandingProduct(ByVal oDetail As IOrderDetail) As Boolean
            Dim oParent As IOrderDetail
            Dim iLevel As Integer

            oParent = oDetail.ParentDetail

            ' The loop counts levels down and does not test for Nothing, so each of these
            ' ancestors must exist.
            For iLevel = oDetail.LineLevel To 1 Step -1
                If oParent.ProductTypeCodeString = "S" Then
                    Return True
                Else
                    oParent = oParent.ParentDetail
                End If
            Next

        End Function

        ''' <summary>
        ''' Returns True only during an order-level change, when the line has a saved structure that
        ''' differs from the master's saved one and has a lower SortPriority than the new structure.
        ''' A lower priority ranks as better: saved 1 against new 3 gives True. In all other cases
        ''' the default False is returned.
        ''' </summary>
        Private Function IsBetterStructureAlreadyAssignedToLine(ByVal LineNumber As Integer, ByVal CurrentRateStructure As String) As Boolean
            If Not _PreservedOrderMaster Is Nothing AndAlso IsOrderMasterChange AndAlso Me.PreservedOrderDetails.ContainsKey("RateStructure", LineNumber) AndAlso
                        StringsEqual(CStr(_PreservedOrderMaster.GetValue("RateStructure", 0)), CStr(PreservedOrderDetails.GetValue("RateStructure", LineNumber))) = False Then
                'The rate structure changes at the order level is not triggering the rate structure change at the orderline level.
                'Because the order line already has a better structure
                If SortPriority(CStr(PreservedOrderDetails.GetValue("RateStructure", LineNumber))) < SortPriority(CurrentRateStructure) Then
                    Return True
                End If

            End If
        End Function

        ''' <summary>
        ''' Picks a structure for a line whose structure was cleared. With a saved structure, it
        ''' walks the qualified structures: the first one ranked ahead of the saved structure is
        ''' kept, and each one not ranked ahead puts the saved structure back. With no saved
        ''' structure, the first qualified structure in the line's code list is used.
        ''' </summary>
        Private Sub SetAvailableRateStructureForLine(ByVal oDetail As IOrderDetail)
            Dim sPreservedRateStructure, sTempRateStructure As String
            Dim i As Integer

            sPreservedRateStructure = CStr(PreservedOrderDetails.GetValue("RateStructure", oDetail.OrderLineNumber))

            If Not String.IsNullOrEmpty(sPreservedRateStructure) Then
                If Not (oDetail.DetailQualifiedRateStructures Is Nothing) Then
                    For i = 0 To oDetail.DetailQualifiedRateStructures.Count - 1
                        sTempRateStructure = CStr(oDetail.DetailQualifiedRateStructures(i))

                        ' For example, with a saved priority of 2 and qualified structures ranked
                        ' 3 then 1, the first pass restores the saved structure and the second
                        ' assigns the structure ranked 1 and stops.
                        If Me.SortPriority(sTempRateStructure) < Me.SortPriority(sPreservedRateStructure) Then
                            oDetail.RateStructure.Code = sTempRateStructure

                            ' The string is tested after the assignment, so the loop keeps going
                            ' if the assigned code did not take.
                            If oDetail.RateStructureString.Length > 0 Then
                                Exit For
                            End If
                        Else
                            oDetail.RateStructure.Code = sPreservedRateStructure
                        End If
                    Next
                End If
            ElseIf String.IsNullOrEmpty(sPreservedRateStructure) AndAlso String.IsNullOrEmpty(oDetail.RateStructureString) Then

                If Not (oDetail.DetailQualifiedRateStructures Is Nothing) Then
                    For i = 0 To oDetail.DetailQualifiedRateStructures.Count - 1
                        sTempRateStructure = CStr(oDetail.DetailQualifiedRateStructures(i))

                        ' Only structures in the line's allowed list are tried. If none match, the
                        ' structure stays empty.
                        If oDetail.RateStructure.List.Contains(sTempRateStructure) Then
                            oDetail.RateStructure.Code = sTempRateStructure

                            If oDetail.RateStructureString.Length > 0 Then
                                Exit For
                            End If
                        End If
                    Next
                End If
            Else
                oDetail.RateStructure.Code = sPreservedRateStructure
            End If
        End Sub

        ''' <summary>
        ''' Moves the master's ship-to customer onto a line and returns False if the line's hook
        ''' rejects it. When IsDetailCustomerAvailable is False, the line always takes the master
        ''' customer, and its address id is reset to 0 so that an address belonging to the old
        ''' customer is not kept. Otherwise a MasterCustomerChangeIssue is looked up, and only lines
        ''' still on the previous customer and sub-customer recorded in it are moved.
        ''' </summary>
        Private Function ChangeDetailCustomerInfo(ByVal oDetail As IOrderDetail) As Boolean
            Dim bRtnVal As Boolean = True
            Dim sKey As String
            Dim oMCCI As MasterCustomerChangeIssue = Nothing

            With oDetail

                'The detail and master customer are not the same.
                If Not IsDetailCustomerAvailable() Then
                    .ShipMasterCustomerId = Me.ShipMasterCustomerId
                    .ShipSubCustomerId = Me.ShipSubCustomerId
                    .ShipAddressId = 0

                    If Not .OnShipCustomerChange Then bRtnVal = False
                Else


                    sKey = MasterCustomerChangeIssue.GetKey(Me)

                    If ValidationIssues.Contains(sKey) Then
                        ' The issue stored under this key is taken as a MasterCustomerChangeIssue;
                        ' it records the master's ship-to values from before the change.
                        oMCCI = ValidationIssues(sKey)

                        If StringsEqual(.ShipMasterCustomerId, oMCCI.PreviousCustomer) AndAlso .ShipSubCustomerId = oMCCI.PreviousSubCustomer Then
                            .ShipMasterCustomerId = Me.ShipMasterCustomerId
                            .ShipSubCustomerId = Me.ShipSubCustomerId
                            .ShipAddressId = 0

                            ' If a line rejects the new customer, the master itself returns to the
                            ' previous customer, sub-customer, address type and address id
                            ' recorded in the issue. The line keeps the values it was just given.
                            If Not .OnShipCustomerChange Then
                                Me.ShipMasterCustomerId = oMCCI.PreviousCustomer
                                Me.ShipSubCustomerId = oMCCI.PreviousSubCustomer
                                Me.ShipAddressTypeCode.Code = oMCCI.PreviousAddressTypeCode
                                Me.ShipAddressId = oMCCI.PreviousAddressId
                                bRtnVal = False
                            End If
                        End If
                    End If

                End If
            End With


            Return bRtnVal
        End Function


    End Class

End Namespace

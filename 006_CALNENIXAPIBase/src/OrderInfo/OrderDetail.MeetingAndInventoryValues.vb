' Supplies OrderDetail's rate-structure, advertising, meeting and inventory behaviour by
' overriding hooks of the generated base class. SetMeetingValues drives the meeting path: it
' clears earlier meeting issues, sets cycle dates from the meeting or the parent line, then runs
' late-registration, capacity-override, capacity, waitlist, per-registrant and repeated-event
' checks, any of which may raise a validation issue and turn its Boolean result False. Questions
' are asked by switching ValidationIssues.TriggerValidationIssueEvent on around an Assert, reading
' any recorded Yes/No response, removing the issue and restoring the flag. Quantity checks combine
' the in-memory lines of OrderMaster.Details with a summed query over saved ORDER_DETAIL rows.
' SetInventoryValues chooses warehouse, bin and shipping state for inventory lines, and
' GetQualifiedStructure moves rate-structure helper issues onto the line.
Imports System.ComponentModel
Imports CALNENIX.API.CachedApplicationData
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.SqlObjects

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail

#Region "Private Variables"
        ' A private variable for the LastDCDFileDownLoad property
#End Region

        ''' <summary>
        ''' Asks OrderDefaultStructure for the rate structures this line qualifies for and stores
        ''' the list in DetailQualifiedRateStructures. The rate structure, parent product and
        ''' product code are passed only when both ProductCode and ParentProduct are non-empty, and
        ''' real customer ids only when both ShipCustomer and the order's BillToCustomer exist;
        ''' otherwise empty ids with sub ids of 0 are sent. Returns the helper's chosen structure,
        ''' or String.Empty when the helper reported any validation issue.
        ''' </summary>
        Public Overrides Function GetQualifiedStructure() As String
            Dim objRateStructureHelper As New OrderDefaultStructure
            If ProductCode.Length = 0 OrElse ParentProduct.Length = 0 Then
                'Order does not have Product Code and Parent yet
                If ShipCustomer IsNot Nothing AndAlso
                OrderMaster.BillToCustomer IsNot Nothing Then
                    'Both customers are available
                    DetailQualifiedRateStructures = objRateStructureHelper.GetRateStructuresForCustomer(BusinessContext.OrgId,
                                                                                                        BusinessContext.OrgUnitId,
                                                                                                        ShipCustomer.MasterCustomerId,
                                                                                                        ShipCustomer.SubCustomerId,
                                                                                                        OrderMaster.BillToCustomer.MasterCustomerId,
                                                                                                        OrderMaster.BillToCustomer.SubCustomerId,
                                                                                                        OrderDate)
                Else 'even if only one customer is present, it should be enough to pass empty ship customer 
                    'Both customers aren't available
                    DetailQualifiedRateStructures = objRateStructureHelper.GetRateStructuresForCustomer(BusinessContext.OrgId,
                                                                                                        BusinessContext.OrgUnitId, [String].Empty,
                                                                                                        0,
                                                                                                        [String].Empty,
                                                                                                        0,
                                                                                                        OrderDate)
                End If
            Else
                If ShipCustomer IsNot Nothing AndAlso OrderMaster.BillToCustomer IsNot Nothing Then
                    'Both customers are available
                    DetailQualifiedRateStructures = objRateStructureHelper.GetRateStructuresForCustomer(BusinessContext.OrgId,
                                                                                                        BusinessContext.OrgUnitId,
                                                                                                        ShipCustomer.MasterCustomerId,
                                                                                                        ShipCustomer.SubCustomerId,
                                                                                                        OrderMaster.BillToCustomer.MasterCustomerId,
                                                                                                        OrderMaster.BillToCustomer.SubCustomerId,
                                                                                                        OrderDate,
                                                                                                        RateStructureString,
                                                                                                        ParentProduct,
                                                                                                        ProductCode)
                Else
                    'Both customers aren't available
                    DetailQualifiedRateStructures = objRateStructureHelper.GetRateStructuresForCustomer(BusinessContext.OrgId,
                                                                                                        BusinessContext.OrgUnitId, [String].Empty,
                                                                                                        0,
                                                                                                        [String].Empty,
                                                                                                        0,
                                                                                                        OrderDate,
                                                                                                        RateStructureString,
                                                                                                        ParentProduct,
                                                                                                        ProductCode)
                End If
            End If

            ' With a manual rate override in place and the helper choosing the same structure the
            ' line already holds, that structure is put at the head of the qualified list.
            If ManualRateOverrideFlag AndAlso StringsEqual(objRateStructureHelper.RateStructure, RateStructureString) Then
                DetailQualifiedRateStructures.Insert(0, RateStructureString)
            End If
            If objRateStructureHelper.ValidationIssues.Count > 0 Then
                ' Every helper issue is moved to the line before returning, and String.Empty
                ' means no structure qualified.
                For i As Int16 = CType(objRateStructureHelper.ValidationIssues.Count - 1, Int16) To 0 Step -1
                    ' Add returns the position of the copied issue, so an issue that already
                    ' carries a response can be dropped at once and only unanswered ones stay on
                    ' the line.
                    Dim intIndex As Integer = ValidationIssues.Add(objRateStructureHelper.ValidationIssues.Item(i))
                    If ValidationIssues.Item(intIndex).Responded Then
                        ValidationIssues.Remove(intIndex)
                    End If
                    objRateStructureHelper.ValidationIssues.Remove(objRateStructureHelper.ValidationIssues.Item(i).Key)
                Next
                Return String.Empty
            End If
            ' The qualification mode is recorded only on success, so a failed call leaves the
            ' previous mode on the line.
            RateStructureQualificationMode = objRateStructureHelper.CustomerQualificationMode
            Return objRateStructureHelper.RateStructure
        End Function


        ''' <summary>
        ''' Method to return the sort order for a ratestructure
        ''' </summary>
        ''' <param name="RateStructure">The ratestructure for which we need the sort order</param>
        ''' <returns>Integer indicating the sort order</returns>
        Private Function SortPriority(RateStructure As String) As Integer
            ' Looks up the SortOrder of the named rate structure in the application data cache for
            ' the current organization and organization unit.
            Return ApplicationDataCache.RateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId, RateStructure).SortOrder
        End Function

        Public Overrides Sub SetAdvertisingValues()
            ' Description is emptied before BuildADVDescription runs, and the built value then
            ' replaces it.
            Description = String.Empty
            Description = BuildADVDescription()
        End Sub

        ''' <summary>
        '''     We want to do the following checks for total line quantity of an existing Meeting
        '''     1. Does it exceed CapacityOverrride
        '''     2. Does it exceed available Waitlist capacity
        '''     3. Does it exceed total Waitlist capacity
        ''' </summary>
        Public Overrides Function SetMeetingValues() As Boolean
            ' Despite its name, this flag is the method's success result: it starts True and each
            ' check that rejects the registration sets it False, while later checks read it to
            ' decide whether they still apply.
            Dim errMeetingRegistrationIssue As Boolean = True
            Dim strParentMissingIssueKey As String = String.Empty
            Dim val As Boolean
            Dim capacityOverride As Boolean
            ' Earlier meeting issues are removed first so answers from a previous run cannot carry
            ' over; a granted capacity override keeps its issue.
            ClearMeetingIssues()
            Dim oMeetingMeetingProduct As IMeetingProduct = GetMeetingInfo()
            ' Without a meeting product no check can run, so a parent-missing issue is raised and
            ' the line is rejected.
            If oMeetingMeetingProduct Is Nothing Then
                strParentMissingIssueKey = ParentMissingIssue.GetKey(Me)
                ValidationIssues.Add(New ParentMissingIssue(Me, Product.ShortName))
                If ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                    ValidationIssues.Remove(strParentMissingIssueKey)
                End If
                Return False
            End If

            'Code added for issue 122356
            If OrderDate > oMeetingMeetingProduct.LastRegistrationDate AndAlso
               ParentDetail.OrderLineNumber <> Me.OrderLineNumber AndAlso ParentDetail.TransferFromOrder.Length > 0 Then
                ' A line past the meeting's last registration date that is not its own parent and
                ' whose parent came from another order by transfer is only marked dirty and
                ' accepted, bypassing every later check.
                Me.IsLineDirty = True
                Return True
            End If


            ' Fulfill status and date are set before the checks, so they stay set even when a
            ' later check returns False.
            FulfillStatusCode.Code = "A"
            FulfillDate = App.ServerDateTime.Date
            ' Product types "M", "S", "COURSE" and "EXAMPROCT" take their cycle dates from the
            ' meeting itself; any other type needs a parent line to take them from.
            If Not StringInArr(ProductTypeCodeString, "M", "S", "COURSE", "EXAMPROCT") Then
                If ParentDetail Is Nothing Then
                    strParentMissingIssueKey = ParentMissingIssue.GetKey(Me)
                    ValidationIssues.Add(New ParentMissingIssue(Me, Product.ShortName))
                    If ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                        ValidationIssues.Remove(strParentMissingIssueKey)
                    End If
                    Return False
                Else
                    ' A line that is not its own related line and has line type "IP" copies the
                    ' parent line's cycle dates, as does a child of an "M" parent in the "MTG"
                    ' subsystem.
                    If OrderLineNumber <> Me.RelatedLineNumber AndAlso StringsEqual(LineTypeCodeString, "IP") Then
                        CycleBeginDate = ParentDetail.CycleBeginDate
                        CycleEndDate = ParentDetail.CycleEndDate
                    ElseIf ParentDetail.Subsystem = "MTG" AndAlso StringsEqual(ParentDetail.ProductTypeCodeString, "M") Then
                        CycleBeginDate = ParentDetail.CycleBeginDate
                        CycleEndDate = ParentDetail.CycleEndDate
                    Else
                        ' Otherwise the dates come from the meeting record of the parent product,
                        ' and a missing one rejects the line.
                        Dim oParentMeetingMeetingProduct As IMeetingProduct = GetParentProduct(ParentProduct, ParentProduct)
                        If oParentMeetingMeetingProduct Is Nothing Then
                            strParentMissingIssueKey = ParentMissingIssue.GetKey(Me)
                            ' The parent-missing issue is added only when absent, so a repeated
                            ' call does not stack duplicates under the same key.
                            If Not ValidationIssues.Contains(strParentMissingIssueKey) Then
                                ValidationIssues.Add(New ParentMissingIssue(Me, Product.ShortName))
                                If ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                                    ValidationIssues.Remove(strParentMissingIssueKey)
                                End If
                            End If
                            Return False
                        End If
                        CycleBeginDate = oParentMeetingMeetingProduct.StartDate
                        CycleEndDate = oParentMeetingMeetingProduct.EndDate
                    End If
                End If

            Else
                CycleBeginDate = oMeetingMeetingProduct.StartDate
                CycleEndDate = oMeetingMeetingProduct.EndDate
            End If
            ' Only new lines in the "MTG" subsystem take the meeting's default attendance flag;
            ' saved lines keep what they already have.
            If StringsEqual(Subsystem, "MTG") AndAlso IsNewObjectFlag Then
                AttendanceFlag = Product.MeetingProduct.AttendanceDefaultFlag
            End If

            ' Types "P", "F" and "BADGE" are accepted here, after cycle dates are set but before
            ' every date, capacity and repeated-event check.
            If StringsEqual(ProductTypeCodeString, "P") OrElse
               StringsEqual(ProductTypeCodeString, "F") OrElse
               StringsEqual(ProductTypeCodeString, "BADGE") Then Return True

            ' The late-registration question is skipped when the order's container sets
            ' SkipPastMeetingValidation.
            If OrderDate > oMeetingMeetingProduct.LastRegistrationDate AndAlso
                  Not CType(CType(OrderMaster, IBusinessObject).Container, IOrderMasters).SkipPastMeetingValidation Then
                strParentMissingIssueKey = MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate.GetKey(Me)

                ' The current trigger setting is saved and forced on so Assert can raise its event
                ' and collect a response; it is restored once the answer has been read.
                val = ValidationIssues.TriggerValidationIssueEvent
                ValidationIssues.TriggerValidationIssueEvent = True
                MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate.Assert(True, Me)
                If ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                    ' A "No" response rejects the line and any other response accepts it; either
                    ' way the answered issue is removed.
                    If ValidationIssues.Item(strParentMissingIssueKey).Response.StandardResponseValue = StandardResponseEnum.No Then
                        errMeetingRegistrationIssue = False
                    Else
                        errMeetingRegistrationIssue = True
                    End If
                    ValidationIssues.Remove(strParentMissingIssueKey)
                Else
                    ' With no response, a non-"WEB" order is rejected and the issue removed, while
                    ' a "WEB" order stays accepted and keeps the issue.
                    If Not StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                        errMeetingRegistrationIssue = False
                        ValidationIssues.Remove(strParentMissingIssueKey)
                    End If
                End If
                ValidationIssues.TriggerValidationIssueEvent = val
            End If
            If errMeetingRegistrationIssue Then
                ' A capacity override is offered only while the line is still accepted and either
                ' meetings commit on proforma or the line status is "A".
                If CommitMeetingOnPerformaFlag OrElse (Not CommitMeetingOnPerformaFlag AndAlso
                    StringsEqual(LineStatusCodeString, "A")) Then
                    capacityOverride = CanOverrideMeetingCapacity(oMeetingMeetingProduct)
                    If capacityOverride Then
                        IsMeetingCapacityOverriden = True
                    End If
                End If
            End If
            ' Capacity and waitlist checks run only when no override was granted and the meeting
            ' itself does not allow overriding capacity.
            If Not IsMeetingCapacityOverriden AndAlso
                Not oMeetingMeetingProduct.AllowCapacityOverride Then
                ' These checks apply to accepted lines of type "S" and to any line whose product
                ' is a parent product, whatever the flag says.
                If (errMeetingRegistrationIssue _
                                    AndAlso StringsEqual(ProductTypeCodeString, "S")) OrElse
                                    Product.IsParentProduct Then
                    If IsCapacityFilled(oMeetingMeetingProduct) Then
                        MeetingRegistrationIssue.Assert(True, Me,
                                                MeetingRegistrationIssueType.CapacityFilled)
                        errMeetingRegistrationIssue = False
                    End If
                    ' AndAlso binds tighter than OrElse, so status "A" qualifies on its own while
                    ' status "P" qualifies only when meetings commit on proforma.
                    If StringsEqual(LineStatusCodeString, "A") OrElse StringsEqual(LineStatusCodeString, "P") AndAlso
                        CommitMeetingOnPerformaFlag Then
                        Dim availableCapacity As Integer = GetQtyForProductInOrder(0)
                        If availableCapacity > 0 Then
                            ' With capacity 100, 90 registrations and 5 waitlisted, a request of
                            ' 10 gives 105, which is over capacity, so the waitlist question is
                            ' asked.
                            If oMeetingMeetingProduct.Capacity < availableCapacity + oMeetingMeetingProduct.Registrations + oMeetingMeetingProduct.WaitListRegistrations Then
                                'Issue Waitlisting question here
                                Dim strMessage As String = String.Empty
                                Dim OnlyWaitlistAvailable As Boolean
                                ' When registrations plus waitlist already fill capacity, only
                                ' waitlisting is offered and no message is built; for 90 and 5
                                ' against 100, the message reports a net of 5 seats.
                                If oMeetingMeetingProduct.Capacity <=
                                    oMeetingMeetingProduct.Registrations + oMeetingMeetingProduct.WaitListRegistrations Then
                                    OnlyWaitlistAvailable = True
                                Else
                                    strMessage = "Requested Quantity for " & Product.ShortName & " is " & availableCapacity.ToString &
                                    " and net available capacity (after existing waitlists, if any, are fulfilled) is " &
                                        (oMeetingMeetingProduct.Capacity - (oMeetingMeetingProduct.Registrations + oMeetingMeetingProduct.WaitListRegistrations)).ToString & ". What do you want to do?"
                                End If
                                ' The answer to the waitlisting question becomes the line's
                                ' result.
                                errMeetingRegistrationIssue = AddWaitlistingIssue(OnlyWaitlistAvailable, strMessage)
                                If OnlyWaitlistAvailable AndAlso errMeetingRegistrationIssue AndAlso
                                   (StringsEqual(LineStatusCodeString, "A") OrElse CommitMeetingOnPerformaFlag) Then
                                    ' A line that accepted waitlisting, with no seats left, is set
                                    ' to status "W".
                                    LineStatusCode.Code = "W"

                                    ' A line that is not its own related line takes the parent
                                    ' line's status when the parent is at "W", or at "P" while
                                    ' this line is not at "W".
                                    If OrderLineNumber <> Me.RelatedLineNumber Then
                                        If StringsEqual(ParentDetail.LineStatusCodeString, "W") OrElse (StringsEqual(ParentDetail.LineStatusCodeString, "P") AndAlso
                                            Not StringsEqual(LineStatusCodeString, "W")) Then
                                            LineStatusCode.Code = ParentDetail.LineStatusCodeString
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The total is this line, plus unsaved new lines in this order for the same
                ' product and ship customer, plus the database sum of saved non-cancelled lines,
                ' less this line's own saved quantity when that sum holds it.
                ' For example, 2 + 1 + 3 = 6, which exceeds a limit of 5.
                Dim intOtherUnsavedRegistrations As Integer = GetUnsavedMeetingQuantityForOtherLines()
                Dim intOtherActualRegistrations As Integer = ShipCustomerAlreadyUsedQuantityAcrossOrders()
                ' New lines have no saved row in the summed query, rows saved as "C" are excluded
                ' by that query, and a changed ship customer means the saved row was counted under
                ' another customer, so only in the remaining case is the saved quantity
                ' subtracted.
                If Not IsNewObjectFlag AndAlso
                    Not StringsEqual(GetOriginalPropertyValue("LineStatusCode"), "C") AndAlso
                    Not IsPropertyValueChanged("ShipMasterCustomerId") AndAlso Not IsPropertyValueChanged("ShipSubCustomerId") Then
                    intOtherActualRegistrations -= CInt(GetOriginalPropertyValue("OrderQuantity"))
                End If
                Dim qty As Integer = OrderQuantity + intOtherUnsavedRegistrations + intOtherActualRegistrations

                ' A maximum of 0 disables the per-registrant limit; for a limit of 5 and a total
                ' of 6 the issue is raised and the line is rejected.
                If errMeetingRegistrationIssue AndAlso StringsEqual(ProductTypeCodeString, "S") AndAlso oMeetingMeetingProduct.MaxRegistrantRegistrations > 0 Then
                    If qty > oMeetingMeetingProduct.MaxRegistrantRegistrations Then
                        qty = oMeetingMeetingProduct.MaxRegistrantRegistrations
                        MeetingRegistrationIssue.Assert(True, Me,
                                            MeetingRegistrationIssueType.MaxRegistrationsReached)
                        errMeetingRegistrationIssue = False
                    End If
                End If
                ' When the meeting has no waitlist capacity and the parent line is waitlisted,
                ' this line is set to status "P".
                If oMeetingMeetingProduct.WaitListCapacity = 0 AndAlso StringsEqual(ParentDetail.LineStatusCodeString, "W") Then
                    LineStatusCode.Code = "P"
                End If
                ' Lines at "W" or "P" are kept from being treated as invoice-posted.
                If StringInArr(LineStatusCodeString, "W", "P") Then
                    InvoicePostedFlag = False
                End If
            End If


            ' The repeated-event check runs only for a still-accepted line whose meeting has a
            ' repeated event id; a non-empty RepeatedEventName raises the issue and rejects the
            ' line.
            If errMeetingRegistrationIssue _
                AndAlso oMeetingMeetingProduct.RepeatedEventId.Length <> 0 Then
                Dim strEventName As String = RepeatedEventName
                If Not String.IsNullOrEmpty(strEventName) Then
                    strParentMissingIssueKey = RepeatedEventAlreadyExistsIssue.GetKey(Me)
                    ValidationIssues.Add(New RepeatedEventAlreadyExistsIssue(Me, Product.ShortName, strEventName))
                    If ValidationIssues.Contains(strParentMissingIssueKey) AndAlso
                        ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                        ValidationIssues.Remove(strParentMissingIssueKey)
                    End If
                    errMeetingRegistrationIssue = False
                End If
            End If

            Return errMeetingRegistrationIssue

        End Function


        ''' <summary>
        ''' Returns Meeting Quantity sold for other orders. This is used to validate the quantity registered by a Meeting Customer can be across Orders.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ShipCustomerAlreadyUsedQuantityAcrossOrders() As Integer

            ' Sums ORDER_QTY over every saved ORDER_DETAIL row for this product and ship customer
            ' whose line status is not "C", across all orders including this one.
            Dim oSelectRequest As New SelectRequest("oSelectRequest")
            With oSelectRequest
                .Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                .Tables("ORDER_DETAIL").AggregateExpressions.Add(New AggregateSumExpression("ORDER_DETAIL", "ORDER_QTY", "ORDER_QTY"))
                .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", ProductId)
                .QueryParameters.Add("ORDER_DETAIL", "SHIP_MASTER_CUSTOMER_ID", "SHIP_MASTER_CUSTOMER_ID", ShipMasterCustomerId)
                .QueryParameters.Add("ORDER_DETAIL", "SHIP_SUB_CUSTOMER_ID", "SHIP_SUB_CUSTOMER_ID", ShipSubCustomerId)
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "C", System.Data.ParameterDirection.Input, QueryOperatorType.NotEqual)
            End With
            Dim objResult = App.Execute(oSelectRequest)
            ' A failed request, an empty result or a NULL sum, which ToString turns into an empty
            ' string, all count as 0.
            If objResult.Success AndAlso
                    objResult.DataSet.Tables.Count > 0 AndAlso
                        objResult.DataSet.Tables(0).Rows.Count > 0 AndAlso
                            Not StringsEqual(objResult.DataSet.Tables(0).Rows(0)("ORDER_QTY").ToString, String.Empty) Then
                Return CInt(objResult.DataSet.Tables(0).Rows(0)("ORDER_QTY").ToString)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Returns unsaved Meeting Quantity sold for other lines that share the same ship customer. This is used to validate the registrations by meeting customer cross products
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetUnsavedMeetingQuantityForOtherLines() As Integer
            ' Counts only unsaved lines because saved ones are already in the database sum; this
            ' line is skipped by line number and cancelled lines are ignored.
            Dim oOrderDetail As IOrderDetail
            Dim QuantityAdded As Integer = 0
            For Each oOrderDetail In OrderMaster.Details
                'UCM-550 Order details screen was not validating for already registered meeting customers if the quantity was added in the grid for the new product.
                'The unsaved quantity was not calculated. Re-working on the details info 
                If StringsEqual(oOrderDetail.Subsystem, "MTG") AndAlso oOrderDetail.ProductId = Me.ProductId AndAlso
                    Not StringsEqual(oOrderDetail.LineStatusCodeString, "C") AndAlso oOrderDetail.IsNewObjectFlag AndAlso
                    oOrderDetail.OrderLineNumber <> Me.OrderLineNumber AndAlso
                        oOrderDetail.ShipMasterCustomerId = Me.ShipMasterCustomerId AndAlso
                            oOrderDetail.ShipSubCustomerId = Me.ShipSubCustomerId Then

                    QuantityAdded += oOrderDetail.OrderQuantity
                End If
            Next
            Return QuantityAdded
        End Function

        ''' <summary>
        ''' Sums, over every line of the order for this meeting product including this one, the
        ''' quantity each adds beyond its saved value, and reports whether that exceeds both the
        ''' free seats plus free waitlist places and the free waitlist places alone.
        ''' </summary>
        Private Function IsCapacityFilled(ByVal oMeetingProduct As IMeetingProduct) As Boolean
            Dim blnReturnValue As Boolean = False
            Dim intAddedQuantityOtherOrders As Integer = 0
            For Each oOrderDetail As IOrderDetail In OrderMaster.Details
                If oOrderDetail.ProductId = oMeetingProduct.ProductId Then
                    ' When proforma lines do not commit the meeting and this line is at "A",
                    ' another line whose saved status was "P" counts in full, since its quantity
                    ' never held a seat.
                    If Not CommitMeetingOnPerformaFlag AndAlso
                        StringsEqual(LineStatusCodeString, "A") AndAlso
                            StringsEqual(DirectCast(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("LineStatusCode"), "P") Then

                        intAddedQuantityOtherOrders = CInt(intAddedQuantityOtherOrders + oOrderDetail.OrderQuantity)
                    Else
                        intAddedQuantityOtherOrders = CInt(intAddedQuantityOtherOrders + (oOrderDetail.OrderQuantity - DirectCast(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("OrderQuantity")))

                    End If
                End If
            Next

            ' With capacity 100, 90 registrations, 5 waitlisted and waitlist capacity 10, the free
            ' total is 5 plus 5, so an added 12 exceeds both 10 and 5 and capacity is filled.
            If intAddedQuantityOtherOrders > (oMeetingProduct.Capacity - oMeetingProduct.Registrations - oMeetingProduct.WaitListRegistrations) +
                (oMeetingProduct.WaitListCapacity - oMeetingProduct.WaitListRegistrations) _
                    AndAlso
                       intAddedQuantityOtherOrders > oMeetingProduct.WaitListCapacity - oMeetingProduct.WaitListRegistrations Then
                blnReturnValue = True
            End If
            Return blnReturnValue
        End Function


        ''' <summary>
        ''' Adds up the quantity change of each order line for the meeting product and reports
        ''' whether registrations, waitlist and that change together exceed capacity; for capacity
        ''' 100, 95 registrations, 3 waitlisted and an added 3, 101 is over 100, so the result is
        ''' True.
        ''' </summary>
        Private Function IsWaitlist(ByVal oMeetingProduct As IMeetingProduct) As Boolean
            Dim blnReturnValue As Boolean = False
            Dim intAddedQuantityOtherOrders As Integer = 0

            For Each oOrderDetail As IOrderDetail In OrderMaster.Details
                If oOrderDetail.ProductId = oMeetingProduct.ProductId Then
                    intAddedQuantityOtherOrders = CInt(intAddedQuantityOtherOrders + (oOrderDetail.OrderQuantity - DirectCast(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("OrderQuantity")))
                End If
            Next


            If oMeetingProduct.Capacity < intAddedQuantityOtherOrders + CInt(oMeetingProduct.Registrations) + CInt(oMeetingProduct.WaitListRegistrations) Then
                blnReturnValue = True
            End If
            Return blnReturnValue
        End Function

        ''' <summary>
        ''' Fetches the last DCDinfoDownload status
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property LastDCDFileDownLoad As IDigitalContentDeliverySendLog
            Get
                ' The newest entry is cached in _DCDFileDownLoadInfo on first use; with no ship
                ' customer or an empty list it stays Nothing and the lookup runs again on the next
                ' read.
                If _DCDFileDownLoadInfo Is Nothing Then
                    ' Sort according to status date in descending order so that the topmost will be the latest
                    If Not ShipCustomer Is Nothing Then
                        If DCDFileDownLoadInfoList.Count > 1 Then
                            ' Sorting is needed only with more than one entry; a single entry is
                            ' taken as it is.
                            DCDFileDownLoadInfoList.Sort("StatusDate", ListSortDirection.Descending)
                            _DCDFileDownLoadInfo = DCDFileDownLoadInfoList.Item(0)
                        ElseIf DCDFileDownLoadInfoList.Count = 1 Then
                            _DCDFileDownLoadInfo = DCDFileDownLoadInfoList.Item(0)
                        End If
                    End If
                End If
                Return _DCDFileDownLoadInfo
            End Get
        End Property

        ''' <summary>
        ''' Removes each meeting validation issue this class raises, keyed to this line, so
        ''' SetMeetingValues starts without stale issues; the capacity override issue survives while
        ''' the override is in force.
        ''' </summary>
        Private Sub ClearMeetingIssues()
            Dim strParentMissingIssueKey As String
            If Not IsMeetingCapacityOverriden Then
                strParentMissingIssueKey = CapacityOverrideIssue.GetKey(Me)
                If ValidationIssues.Contains(strParentMissingIssueKey) Then
                    ValidationIssues.Remove(strParentMissingIssueKey)
                End If
            End If
            strParentMissingIssueKey = ParentMissingIssue.GetKey(Me)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = ConflictOfEventsIssue.GetKey(Me)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = RepeatedEventAlreadyExistsIssue.GetKey(Me)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate.GetKey(Me)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.WaitListing)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.MaxRegistrationsReached)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            strParentMissingIssueKey = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.CapacityFilled)
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
        End Sub

        ''' <summary>
        ''' Asks the waitlisting question and returns False only for an explicit "No"; an unanswered
        ''' question counts as acceptance.
        ''' </summary>
        Private Function AddWaitlistingIssue(ByVal OnlyWaitlistAvailable As Boolean, ByVal strMessage As String) As Boolean
            Dim WLYesNoResponse As Boolean = True
            Dim EventPastIssueKey As String = String.Empty
            ' When the order's container skips meeting count validation, no question is asked and
            ' waitlisting is accepted.
            If CType(CType(OrderMaster, IBusinessObject).Container, IOrderMasters).SkipMeetingCountValidation Then
                Return True
            End If
            Dim TriggerValidation As Boolean = ValidationIssues.TriggerValidationIssueEvent
            ValidationIssues.TriggerValidationIssueEvent = True
            ' Lines committed on proforma or at status "A" get the waitlisting issue; others get
            ' the proforma capacity-filled issue, and the key read back must match the issue
            ' asserted.
            If CommitMeetingOnPerformaFlag OrElse StringsEqual(LineStatusCodeString, "A") Then
                EventPastIssueKey = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.WaitListing)
                MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.WaitListing, OnlyWaitlistAvailable, strMessage)
            Else
                EventPastIssueKey = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.CapacityFilledPerforma)
                MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.CapacityFilledPerforma, OnlyWaitlistAvailable, strMessage)
            End If
            If ValidationIssues.Item(EventPastIssueKey).Responded Then
                If ValidationIssues.Item(EventPastIssueKey).Response.StandardResponseValue = StandardResponseEnum.No Then
                    WLYesNoResponse = False
                Else
                    WLYesNoResponse = True
                End If
                ' The issue is removed only once answered, so an unanswered one stays visible on
                ' the line.
                ValidationIssues.Remove(EventPastIssueKey)
            End If
            ValidationIssues.TriggerValidationIssueEvent = TriggerValidation
            Return WLYesNoResponse
        End Function

        ''' <summary>
        ''' Asks the question as waitlist-only with no message.
        ''' </summary>
        Private Function AddWaitlistingIssue() As Boolean
            Return AddWaitlistingIssue(True, [String].Empty)
        End Function

        ''' <summary>
        ''' Returns True when an override is already in force or is granted now; nothing is asked
        ''' for "WEB" orders, which keep the earlier state.
        ''' </summary>
        Private Function CanOverrideMeetingCapacity(ByVal oMeetingProduct As IMeetingProduct) As Boolean
            Dim retVal As Boolean
            Dim strKey As String = String.Empty
            Dim SkipMeetingCapacityValidation As Boolean = CType(CType(OrderMaster, IBusinessObject).Container, IOrderMasters).SkipMeetingCountValidation
            If IsMeetingCapacityOverriden Then
                retVal = True
            End If

            If Not StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                If Not IsMeetingCapacityOverriden AndAlso oMeetingProduct.AllowCapacityOverride Then
                    ' The question arises only when this line's quantity plus existing
                    ' registrations exceeds capacity; for capacity 50 with 48 registered, 3 more
                    ' gives 51 and triggers it.
                    If OrderQuantity + oMeetingProduct.Registrations > oMeetingProduct.Capacity Then

                        If Not SkipMeetingCapacityValidation Then
                            'Ask overriding question here

                            Dim triggerValidation As Boolean = ValidationIssues.TriggerValidationIssueEvent
                            ValidationIssues.TriggerValidationIssueEvent = True
                            CapacityOverrideIssue.Assert(True, Me)
                            strKey = CapacityOverrideIssue.GetKey(Me)
                            ' "No" refuses the override; any other answer grants it and records
                            ' reason code "CAP_OVERRIDE", while an unanswered question grants it
                            ' without the reason code.
                            If ValidationIssues.Item(strKey).Responded Then
                                If ValidationIssues.Item(strKey).Response.StandardResponseValue = StandardResponseEnum.No Then
                                    retVal = False
                                Else
                                    retVal = True
                                    LineStatusReasonCode.Code = "CAP_OVERRIDE"
                                End If
                                ValidationIssues.Remove(strKey)
                            Else
                                retVal = True
                            End If
                            ValidationIssues.TriggerValidationIssueEvent = triggerValidation
                        End If

                        ' With validation skipped, the override is granted without asking and the
                        ' reason code is still recorded.
                        If SkipMeetingCapacityValidation Then
                            retVal = True
                            LineStatusReasonCode.Code = "CAP_OVERRIDE"
                        End If
                    End If
                End If
            End If
            Return retVal
        End Function
        ''' <summary>
        '''     Sets the Product, WareHouse and bin values for the orderdetail.
        ''' </summary>
        Public Overrides Function SetInventoryValues() As Boolean
            ' Returns False when the line cannot be supplied, after raising an issue or marking
            ' the order or component; True means the line's inventory state was set or needed no
            ' change.
            Dim oInventoryProductDetails As IInventoryProductDetails = Nothing
            Dim strParentMissingIssueKey As String = String.Empty
            ' A saved line already at status "A" only reloads its inventory details and goes
            ' straight to the warehouse step.
            If Not IsNewObjectFlag AndAlso StringsEqual(LineStatusCodeString, "A") Then
                oInventoryProductDetails = FetchInventoryDetails(ProductId, False)
            Else
                ' Products of type "S" in the "INV" subsystem need no inventory handling.
                If StringsEqual(Product.ProductTypeCodeString, "S") AndAlso StringsEqual(Product.SubsystemString, "INV") Then
                    Return True
                End If
                'First try the possible shipping warehouse
                If OrderMaster.PosFlag AndAlso LineStatusCodeString <> "R" Then
                    'Always fetch data for Invoice
                    oInventoryProductDetails = FetchInventoryDetails(ProductId, OrderMaster.PosFlag)
                    ' At point of sale, when enough stock is available the first warehouse and bin
                    ' are taken, the line is marked shipped and invoice-posted, and nothing else
                    ' runs.
                    If AvailableQuantity >= OrderQuantity Then
                        WarehouseId.Code = oInventoryProductDetails(0).WarehouseId
                        BinLocation = oInventoryProductDetails(0).BinLocation
                        SetShippedOrPreshipped(OrderMaster.PosFlag)
                        InvoicePostedFlag = True
                        Return True
                    End If
                End If

                ' Point-of-sale lines that could not be filled from stock reload their details
                ' without the point-of-sale option before the regular checks.
                If oInventoryProductDetails Is Nothing OrElse OrderMaster.PosFlag Then
                    oInventoryProductDetails = FetchInventoryDetails(ProductId, False)
                End If

                If StringsEqual(LineStatusCodeString, "R") Then
                    ' Nothing more to do
                    Return True
                End If

                ' A proforma line that does not commit inventory is marked unfulfilled with
                ' fulfill status "N" and not invoice-posted, then goes on through the checks.
                If StringsEqual(LineStatusCodeString, "P") AndAlso Not CommitInventoryOnPerformaFlag Then
                    FulfillStatusCode.Code = "N"
                    InvoicePostedFlag = False
                End If

                ' Missing inventory details reject an inventoried product with an issue, while a
                ' non-inventoried product is simply marked shipped and accepted.
                If oInventoryProductDetails Is Nothing Then
                    If Product.InventoryProduct.InventoriedFlag Then
                        strParentMissingIssueKey = ProductInfoMissingIssue.GetKey(Me, "InventoryDetails")
                        ValidationIssues.Add(New ProductInfoMissingIssue(Me, "InventoryDetails", Product.ShortName))
                        If ValidationIssues.Item(strParentMissingIssueKey).Responded Then
                            ValidationIssues.Remove(strParentMissingIssueKey)
                        End If
                        Return False
                    Else 'noninventory product may not have inventory detail
                        SetShippedOrPreshipped(OrderMaster.PosFlag)
                        Return True
                    End If
                End If
                ' An inventoried product with no available quantity and no backorders allowed gets
                ' the out-of-stock question, and its answer decides the result before the
                ' warehouse step.
                If AvailableQuantity = 0 AndAlso Product.InventoryProduct.InventoriedFlag Then
                    If Not Product.InventoryProduct.AllowBackordersFlag Then
                        If StringsEqual(LineTypeCodeString, "IC") Then   'Show backorder validation issue only if line type code is not 'IC'(Inventory Component)
                        Else
                            If Not AddOutOfStockIssue(False, False, 0) Then
                                Return False
                            End If
                            Return True
                        End If

                    End If
                End If
            End If
            ' Only "INV" products of a type other than "S" must have a warehouse able to supply
            ' the quantity before being marked shipped.
            If StringsEqual(Product.SubsystemString, "INV") AndAlso
                 Not StringsEqual(Product.ProductTypeCodeString, "S") Then             'Bug fix issue - 109111

                If oInventoryProductDetails Is Nothing OrElse
                            Not DetermineWarehouse(oInventoryProductDetails, AvailableQuantity) Then
                    'Without inventory details or a warehouse that can supply the quantity, execution should stop here.
                    If IsNewObjectFlag Then 'Item Is Out Of Stock error should only come for the new orderdetail/ new order.
                        If Not StringsEqual(LineTypeCodeString, "IC") Then  'Show backorder validation issue only if line type code is not 'IC'(Inventory Component)
                            OrderMaster.IsDetailErrorExists = True
                        Else
                            IsComponentOutOfStock = True
                        End If
                    End If
                    Return False
                End If
                SetShippedOrPreshipped(OrderMaster.PosFlag)
            End If

            ' Reaching the end means inventory details were found or were not needed, so any
            ' earlier missing-details issue is removed.
            strParentMissingIssueKey = ProductInfoMissingIssue.GetKey(Me, "InventoryDetails")
            If ValidationIssues.Contains(strParentMissingIssueKey) Then
                ValidationIssues.Remove(strParentMissingIssueKey)
            End If
            Return True
        End Function


        ''' <summary>
        ''' Chooses a bin in the line's current warehouse, optionally limited to SpecificBin, and
        ''' returns False when no active bin with positive priority exists or, for an inventoried
        ''' product, none can supply the quantity.
        ''' </summary>
        Private Function SetBinLocationAndInventoryValues(ByVal SpecificBin As String) As Boolean
            Dim retval As Boolean
            Dim intCounter As Integer
            Dim QtyInOrder As Integer = 0
            ' Any earlier insufficient-inventory issue is cleared first, so a successful choice
            ' leaves none behind.
            InsufficientInventoryInSelectedWarehouse.Assert(False, Me)

            Dim oInventoryProductDetails As IInventoryProductDetails = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.InventoriedProductInfo, "InventoryProductDetails"), IInventoryProductDetails)

            oInventoryProductDetails.Filter.Add("ProductId", CStr(ProductId))
            oInventoryProductDetails.Filter.Add("ActiveFlag", "Y")
            oInventoryProductDetails.Filter.Add("WarehouseId", WarehouseIdString)
            oInventoryProductDetails.Filter.Add("PrioritySeq", QueryOperatorEnum.GreaterThan, CStr(0))
            If Not String.IsNullOrEmpty(SpecificBin) Then
                oInventoryProductDetails.Filter.Add("BinLocation", SpecificBin)
            End If
            ' Resetting IsFilled makes Fill query again with the new filter instead of reusing
            ' earlier results.
            oInventoryProductDetails.IsFilled = False
            oInventoryProductDetails.Fill()

            If oInventoryProductDetails.Count = 0 Then
                Return False
            End If

            If oInventoryProductDetails.Count > 1 Then
                ' Sorting by priority, then warehouse, then available quantity makes the loop
                ' below take the best-priority bin that can supply the quantity.
                oInventoryProductDetails.Sort("PrioritySeq", "WarehouseId", "AvailableQuantity")
            End If
            ' After a manual change of warehouse or bin only this line's quantity must fit;
            ' otherwise the quantity comes from GetQtyForProductInOrder for this line number.
            If IsPropertyValueChanged("WarehouseId") OrElse IsPropertyValueChanged("BinLocation") Then
                QtyInOrder = CInt(OrderQuantity)
            Else
                QtyInOrder = GetQtyForProductInOrder(OrderLineNumber)
            End If

            If Not Product.InventoryProduct.InventoriedFlag Then
                If Not StringsEqual(BinLocation, oInventoryProductDetails(0).BinLocation) Then
                    ' Writing through MyBase goes straight to the base class property, skipping
                    ' any override of BinLocation in this class.
                    MyBase.BinLocation = oInventoryProductDetails(0).BinLocation
                End If
                retval = True
            Else
                For intCounter = 0 To oInventoryProductDetails.Count - 1
                    ' The first bin, in sorted order, whose net available quantity covers the
                    ' needed quantity is taken; if none does, the insufficient-inventory issue is
                    ' raised.
                    If oInventoryProductDetails(intCounter).NetAvailableQuantity >= QtyInOrder Then
                        If Not StringsEqual(BinLocation, oInventoryProductDetails(intCounter).BinLocation) Then
                            MyBase.BinLocation = oInventoryProductDetails(intCounter).BinLocation
                        End If

                        retval = True
                        Exit For
                    End If
                Next
                If Not retval Then
                    InsufficientInventoryInSelectedWarehouse.Assert(True, Me)
                    retval = False
                End If
            End If
            Return retval
        End Function


    End Class

End Namespace

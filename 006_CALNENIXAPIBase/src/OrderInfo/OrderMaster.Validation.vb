' Runs an order's validation before save and supports related order actions: refunds, transfers to
' an alternate edition, order transfers, status changes on transfer, and moving overpaid amounts
' to underpaid lines. Validate first clears stale issues and checks each line for ship amount,
' donation price, auto-pay data and line total. It then runs the save-only checks, the base
' validation, the credit check and invoice numbering. Next comes a pass per subsystem that creates
' dependent records such as back orders, badges, wait-list lines, fundraising credits, booth
' history and advertisers. Most steps return early on failure, so later steps run only after
' earlier ones pass. The lines share ValidationIssues, UsedInventoryDetails, _SplitLineExists and
' the preserved-data snapshot with the other methods of this class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Initialization"

#End Region

#Region "Public Properties"

#End Region

#Region "Public Methods"


#Region "Validate"
        ''' <summary>
        ''' The order of steps matters: each Exit Sub skips everything after it, including
        ''' PreserveData and the balance refetch at the end. Issues raised before an early exit stay
        ''' in ValidationIssues for the caller to see.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim index As Integer
            Dim sError As String
            Dim bAutoPayInteg As Boolean
            Dim i_int As Integer

            ''Remove BO_PROPERTY_MISSING issues
            For i_int = ValidationIssues.Count - 1 To 0 Step -1
                ' The loop walks backwards so that removing an issue does not shift the index of
                ' issues not yet visited.
                Dim issue = ValidationIssues.Item(i_int)
                If issue IsNot Nothing AndAlso TypeOf issue Is BusinessObjectPropertyMissingIssue Then
                    ValidationIssues.Remove(issue)
                End If
            Next

            Dim bIsDabeRunning As Boolean = True

            ' Validation always continues with DeferOrderCalculations cleared, whatever value it
            ' arrived with.
            If DeferOrderCalculations = True Then
                DeferOrderCalculations = False
            End If

            ' Each of these order-level issues is asserted with False before anything else.
            ' Elsewhere in this class a True condition raises an issue and False withdraws it, so
            ' this stops results from an earlier run carrying over.
            ' CreditRestrictionExistsOnActiveLineIssue is raised again later if the credit check
            ' still fails.
            OrderNotRenewableIssue.Assert(False, Me)
            ChangesToOrderExistsIssue.Assert(False, Me)
            InactiveAssociatePresentForRenewalIssue.Assert(False, Me)
            OrderLineExpiredConfirmationIssue.Assert(False, Me)
            InvalidAssociateCancelIssue.Assert(False, Me)
            AllowShippingRecalulationIssue.Assert(False, Me)
            CreditRestrictionExistsOnActiveLineIssue.Assert(False, Me)

            ' Members-only checking runs before the line loop and can delete lines. The
            ' Details.Count read by the following loop therefore already reflects those removals.
            ValidateMembersOnlyProducts()

            For index = 0 To Details.Count - 1
                ' The ship-amount issue is attached to the line, not the order, so it is raised or
                ' cleared separately for every line.
                NegativeShipAmountIssue.Assert((Details.Item(index).BaseShipAmount < 0), Details.Item(index))

                ' Donation lines on WEB orders must have a positive unit price. The check is
                ' skipped when the line is already in status C, is an IC line, or its product does
                ' not allow direct price updates.
                If (Details.Item(index).Subsystem = "FND") Then
                    'Validate the Donation amount which is not in Prepared ('C') status
                    If OrderMethodCodeString = "WEB" AndAlso Not CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).LineStatusCodeString, "C") AndAlso Details.Item(index).BaseUnitPrice <= 0 AndAlso Not CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).LineTypeCodeString, "IC") AndAlso Details.Item(index).Product.DirectPriceUpdateFlag Then
                        Dim _msg = "Gift amount must be greater than zero"
                        ' The message names the product only when the order has more than one
                        ' line. A two-line order gives "Gift amount must be greater than zero for
                        ' <product code> donation."; a single-line order gives "Gift amount must
                        ' be greater than zero."
                        If Details.Count > 1 Then
                            _msg &= " for " & Details.Item(index).Product.ProductCode & " donation."

                        Else
                            _msg = _msg & "."

                        End If
                        AmountCannotBeZeroOrNegativeIssue.Assert(True, Details.Item(index), _msg)
                    Else
                        ' Every donation line that fails the condition has the issue withdrawn
                        ' with an empty message, so a corrected price clears an earlier error.
                        AmountCannotBeZeroOrNegativeIssue.Assert(False, Details.Item(index), String.Empty)
                    End If
                ElseIf (Details.Item(index).Subsystem = "XBT") Then
                    ' Booth-type exhibition lines are handed to UpdateBoothProductToShareProduct
                    ' by line number during validation, before the later XBT pass creates booth
                    ' history.
                    If CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).ProductTypeCodeString, "BOOTH") Then  ' validator call back
                        'Update Booth product to Product of type share.
                        Me.UpdateBoothProductToShareProduct(Details.Item(index).OrderLineNumber) 'QM-75732 Measurement Booth product validation
                    End If
                End If

                ' The auto-pay issue is withdrawn for every line first; only the changed-method
                ' branch below can raise it again.
                AutoPaymethodInformationValidationIssue.Assert(False, Details.Item(index), String.Empty)

                'QM-73977
                If Details.Item(index).IsNewObjectFlag AndAlso CALNENIX.Common.Utilities.StringInArr(Details.Item(index).AutoPayMethodCodeString, {"DD", "CC"}) Then
                    Dim bSkipValidation As Boolean
                    If CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).AutoPayMethodCodeString, "DD") Then
                        bSkipValidation = Not Details.Item(index).EftInfo Is Nothing
                        If Not bSkipValidation Then
                            bSkipValidation = AddEFTInfoToOrderLine(Details.Item(index))
                        End If
                    ElseIf CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).AutoPayMethodCodeString, "CC") Then
                        bSkipValidation = Not Details.Item(index).CCInfo Is Nothing
                        If Not bSkipValidation Then
                            bSkipValidation = AddCCInfoToOrderLine(Details.Item(index))
                        End If
                    End If
                    ' When the payment data could not be attached, non-WEB orders have the line's
                    ' auto-pay method reset to NONE rather than failing validation. WEB orders
                    ' keep the chosen method unchanged.
                    Dim IsOrderLineCreatedViaAPI As Boolean = False
                    If Not bSkipValidation AndAlso Not CALNENIX.Common.Utilities.StringsEqual(Me.OrderMethodCodeString, "WEB") Then
                        IsOrderLineCreatedViaAPI = True
                    ElseIf Not bSkipValidation AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.OrderMethodCodeString, "WEB") Then
                        IsOrderLineCreatedViaAPI = False
                    End If
                    If IsOrderLineCreatedViaAPI Then
                        Details.Item(index).AutoPayMethodCodeString = "NONE" ''AutoPayMethodCodeString
                    End If
                ElseIf Details.Item(index).IsPropertyValueChanged("AutoPayMethodCode") Then
                    sError = String.Format("{0} information is incomplete for {1} and Order Number {2}. The {0} information is required when setting the Auto Pay Method value to {0}. Please click the Auto Payment Info tab to define the {0} information.", Details.Item(index).AutoPayMethodCode.Description, Details.Item(index).ProductCode, String.Concat(Details.Item(index).OrderNumber, "-", Details.Item(index).OrderLineNumber.ToString))
                    ' Only CC without CCInfo or DD without EftInfo fails; any other method code
                    ' counts as complete.
                    If CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).AutoPayMethodCodeString, "CC") AndAlso Details.Item(index).CCInfo Is Nothing Then
                        bAutoPayInteg = False
                    ElseIf CALNENIX.Common.Utilities.StringsEqual(Details.Item(index).AutoPayMethodCodeString, "DD") AndAlso Details.Item(index).EftInfo Is Nothing Then
                        bAutoPayInteg = False
                    Else
                        bAutoPayInteg = True
                    End If
                    AutoPaymethodInformationValidationIssue.Assert(Not bAutoPayInteg, Details.Item(index), sError)
                End If
                'QM-131: Do not allow orders with negative total amounts
                ValidateLineTotal(Details.Item(index))
            Next

            ' An order with no lines stops here, so none of the save checks, base validation or
            ' record creation below runs for it.
            If Not ValidateLinesExistForOrder() Then Exit Sub

            ' Preview mode, set on the owning collection, skips the checks that only matter for a
            ' real save: data validity, duplicate orders and the payment schedule.
            If Not CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).CreateOrderInPreviewMode Then
                If Not IsDataValidForSave Then Exit Sub
                ' The duplicate-order check can be turned off separately through the container's
                ' SkipAlreadyRegisteredValidation flag.
                If Not CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).SkipAlreadyRegisteredValidation Then
                    If IsOrderAlreadyPlaced() Then Exit Sub
                End If
                If Not ValidatePaymentScheduleOnSave() Then Exit Sub
            End If

            ' The base validation runs only after the line checks and save-only checks above have
            ' passed.
            MyBase.Validate()

            ' A False result from ProcessUserResponse ends validation before any credit, invoice
            ' or record-creation work.
            If Not ProcessUserResponse() Then Exit Sub

            If Not CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).CreateOrderInPreviewMode Then
                ' When customer credit is not valid, the result depends on the lines. If no line
                ' is invoiced and no inventory line is active, the whole order moves to status P.
                ' Otherwise the credit-restriction issue is raised and
                ' SetLineStatusProformaInCreditLimit adjusts line statuses.
                If Not IsCustomerCreditValid() Then
                    If Me.IsDetailLineInvoiced = False AndAlso Me.IsInvDetailLineActive = False Then
                        Me.OrderStatusCode.Code = "P"
                    Else
                        CreditRestrictionExistsOnActiveLineIssue.Assert(True, Me)
                        SetLineStatusProformaInCreditLimit()
                    End If

                End If

                ' Invoice numbers and due dates are generated only when the container is not
                ' flagged NotReadyToSave. A failure there ends validation.
                If Not CType(Me.Container, OrderMasters).NotReadyToSaveFlag Then
                    If Not GenerateInvoiceNoAndDueDate() Then Exit Sub
                End If
            End If

            ' A fresh Hashtable is created for the subsystem pass below and set to Nothing right
            ' after it, so it holds data only during that pass.
            Me.UsedInventoryDetails = New Hashtable
            ' The flag is reset here and recomputed from SplitFromLineNumber in the final loop.
            _SplitLineExists = False

            ' Exit For in this pass stops processing the remaining lines but still reaches the
            ' final loop, PreserveData and the balance refetch. Exit Sub skips all of those.
            For index = 0 To Details.Count - 1
                With Details.Item(index)
                    Select Case .Subsystem
                        Case "INV"
                            ' Back orders are considered only for inventoried products on lines
                            ' that need one. A failed CreateBackOrderLine stops the whole pass.
                            If Not .Product.InventoryProduct Is Nothing AndAlso _
                               .Product.InventoryProduct.InventoriedFlag AndAlso _
                               .IsBackOrderRequired Then
                                If Not .CreateBackOrderLine Then
                                    Exit For
                                End If
                                ' Clearing IsDataPreserved makes the PreserveData call at the end
                                ' take a fresh snapshot that includes the new back-order line.
                                ' TransferSubscriptionToAlternateEdition uses the same pair of
                                ' steps.
                                IsDataPreserved = False
                            End If
                        Case "MTG"
                            ' One badge is added only to new meeting lines that have no badges
                            ' yet, are entitled to at least one free badge, and report that badge
                            ' creation is required.
                            If .IsNewObjectFlag AndAlso _
                               .Badges.Count = 0 AndAlso _
                               (.TotalFreeBadge > 0) AndAlso _
                                .IsBadgeCreationReqd Then
                                .Badges.AddNew()
                            End If
                            ' A wait-listed line is created only when capacity has not been
                            ' overridden and the line reports that wait-listing is needed.
                            If Not .IsMeetingCapacityOverriden AndAlso .IsWaitListingRequired Then
                                .CreateWaitListedLine()
                            End If
                            'Begin: TP-6107, 08/13/09
                            If .TransferToOrder.Length = 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(.ProductTypeCodeString, "S") Then
                                ' Session-type lines that are not being transferred, not in status
                                ' C, and whose meeting product forbids conflicts end validation
                                ' when a session conflict exists.
                                If (Not CALNENIX.Common.Utilities.StringsEqual(.LineStatusCodeString, "C")) AndAlso Not .Product.MeetingProduct.AllowSessionConflictFlag Then
                                    If .IsSessionConflictExists Then
                                        Exit Sub
                                    End If
                                End If
                            End If
                            'End: TP-6107, 08/13/09
                        Case "TRN", "SUB"
                            ' For modified subscription lines, the original and current rate
                            ' structure and rate code are compared by ValidateRateCodeChange. A
                            ' rejected change ends validation.
                            If .Subsystem = "SUB" AndAlso .ObjectState = Enumerations.BusinessObjectState.Modified Then
                                If Not ValidateRateCodeChange(.GetOriginalPropertyValue("RateStructure").ToString, .GetOriginalPropertyValue("RateCode").ToString, .RateStructureString, .RateCodeString, .OrderLineNumber) Then
                                    Exit Sub
                                End If
                            End If
                            ' Transcript-related transactions are created for both TRN and SUB
                            ' lines, after the rate-change check for SUB lines.
                            .CreateTranscriptRelatedTransactions()


                        Case "MBR"
                            ' For membership lines transferred from another order, issue events
                            ' are turned off before the line's issues are removed and turned back
                            ' on afterwards. The removal therefore happens without raising events.
                            If .TransferFromOrder.Length > 0 Then
                                .ValidationIssues.TriggerValidationIssueEvent = False
                            End If
                            If .TransferFromOrder.Length > 0 Then
                                If .ValidationIssues.Count > 0 Then
                                    .ValidationIssues.RemoveAll()
                                End If
                                .ValidationIssues.TriggerValidationIssueEvent = True
                            End If
                            'Express Save error while donating membership - Avoid the Membership Donation Duplicate Constraint Issue 
                            If .IsRecordTypeDonation Then
                                ' Donation memberships added directly in status A are left alone.
                                ' Only a modified line whose stored status was not A and is now A
                                ' gets fundraising-credit handling.
                                If .ObjectState = Enumerations.BusinessObjectState.Added AndAlso CALNENIX.Common.Utilities.StringsEqual(.LineStatusCodeString, "A") Then
                                ElseIf .ObjectState = Enumerations.BusinessObjectState.Modified AndAlso .SourceRow("line_status_code", DataRowVersion.Original) <> "A" AndAlso CALNENIX.Common.Utilities.StringsEqual(.LineStatusCodeString, "A") Then
                                    ' With no credit yet, one is created. Its hard-credit customer
                                    ' is the order's bill-to customer when the organization unit's
                                    ' member donation setting is BILL, and the line's ship
                                    ' customer otherwise.
                                    If .FundraisingCredits.Count = 0 Then
                                        .FundraisingCredits.AddNew()
                                        If CALNENIX.Common.Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).MemberDonationHardCreditCodeString, "BILL") Then
                                            .FundraisingCredits(0).MasterCustomerId = Me.BillMasterCustomerId
                                            .FundraisingCredits(0).SubCustomerId = Me.BillSubCustomerId
                                        Else
                                            .FundraisingCredits(0).MasterCustomerId = .ShipMasterCustomerId
                                            .FundraisingCredits(0).SubCustomerId = .ShipSubCustomerId
                                        End If
                                    Else
                                        ' An existing first credit is reset to a non-payment-based
                                        ' hard credit, with the donor name taken from the ship
                                        ' customer's label name.
                                        .FundraisingCredits.Item(0).PaymentBasedFlag = False
                                        .FundraisingCredits.Item(0).SoftCreditFlag = False
                                        .FundraisingCredits.Item(0).DonorName = .ShipCustomer.LabelName
                                    End If
                                End If
                            End If
                            'End: Express Save error while donating membership
                        Case "FND"
                            ' Newly added fundraising lines that are recognized have their
                            ' recognition status set to C unless it already is C.
                            If .ObjectState = Enumerations.BusinessObjectState.Added Then
                                If Not .OrderFundRaisingDetail Is Nothing AndAlso _
                                    .OrderFundRaisingDetail.RecognizedFlag AndAlso _
                                    Not CALNENIX.Common.Utilities.StringsEqual(.RecognitionStatusCodeString, "C") Then
                                    .RecognitionStatusCode.Code = "C"
                                End If
                            End If
                        ' Booth history records and the exhibition customer are created for every
                        ' XBT line on each validation pass.
                        Case "XBT"
                            ' booth QM 73619 not triggered when creating booth history in booth order
                            .CreateBoothHistoryRecords()

                            'Create Exhibition Customer if ExhibitorName and Label name is not filled for New Xbooth Order
                            .CreateExhibitionCustomer()

                        Case "ADV"
                            ' The AndAlso chain evaluates CreateAdvertiser last. It is attempted
                            ' only when the ship customer has no advertiser and no line with the
                            ' same ship customer has one. Its result decides whether the new
                            ' advertiser's directory name is copied onto the line.
                            If .ShipCustomer.AdvertisingCustomer Is Nothing AndAlso Not IsAdvCustomerExistsForOtherDetailLines(.ShipMasterCustomerId, .ShipSubCustomerId) AndAlso .ShipCustomer.CreateAdvertiser Then
                                .OrderAdvertisingDetail.DirectoryName = .ShipCustomer.AdvertisingCustomer.DirectoryName
                            End If
                            ' An invalid sales-rep setup stops the pass, like a failed back order,
                            ' without ending validation.
                            If Details.Item(index).SalesReps.Count > 0 Then
                                If Not .IsSalesRepValid Then
                                    Exit For
                                End If
                            End If
                    End Select
                End With
            Next index


            ' The error count is read after the subsystem pass, so issues raised during record
            ' creation also count.
            Dim bNoErrors As Boolean
            bNoErrors = ValidationIssues.ErrorCount() = 0

            For index = 0 To Details.Count - 1

                If Details.Item(index).SplitFromLineNumber > 0 Then
                    _SplitLineExists = True
                End If
                ' When any error exists, lines lose the ability to move back to proforma or back
                ' to schedule frequency.
                If Details.Item(index).CanMoveBackToProforma AndAlso Not bNoErrors Then Details.Item(index).CanMoveBackToProforma = False
                If Details.Item(index).CanMoveBackToScheduleFrequency AndAlso Not bNoErrors Then Details.Item(index).CanMoveBackToScheduleFrequency = False
                ' Write-off reversals are attempted for every line except those in status R or C.
                If Not CALNENIX.Common.Utilities.StringInArr(Details.Item(index).LineStatusCodeString, {"R", "C"}) Then
                    Details.Item(index).CreateWriteoffReversal() 'QM-1984 Recording Write-off Transactions when Writing Off
                End If
            Next

            Me.UsedInventoryDetails = Nothing

            ' The current state is preserved, so later undo operations in this class have a
            ' snapshot to return to.
            PreserveData()

            ' The bill-to customer's active order balance is refetched last, after all line and
            ' status changes from this pass.
            BillToCustomer.ReFetchActiveOrderBalance()

        End Sub


        ''' <summary>
        ''' Members-only validation collects the customers who may not buy members-only products and
        ''' deletes the offending new lines. It then raises one order-level issue listing those
        ''' customers.
        ''' </summary>
        Private Sub ValidateMembersOnlyProducts()
            'Validate for MembersOnly Products order
            Dim htNotAllowedCustomerList As New Hashtable()
            Dim bIsSkipErrorLineDeleation As Boolean = False
            'WDD-426
            If Not CALNENIX.Common.Utilities.StringsEqual(Me.OrderMethodCodeString, "WEB") Then
                ' Non-WEB orders have the issue withdrawn up front. For WEB orders it is only ever
                ' raised, never cleared here.
                MemberOnlyProductIssue.Assert(Me, False, htNotAllowedCustomerList, False)
            End If
            ' The loop runs backwards because DeleteErrorLines removes lines from Details while it
            ' is being walked.
            For i_int As Integer = Details.Count - 1 To 0 Step -1
                ' Only new lines that already have a line number are checked. Each distinct ship
                ' customer is recorded once, keyed by UniqueKey, with the label name as the value.
                If (Details.Item(i_int).IsNewObjectFlag AndAlso Details.Item(i_int).OrderLineNumber > 0) AndAlso IsStructureForMembersOnly(Details.Item(i_int)) Then
                    If Not htNotAllowedCustomerList.ContainsKey(Details.Item(i_int).ShipCustomer.UniqueKey) Then
                        htNotAllowedCustomerList.Add(Details.Item(i_int).ShipCustomer.UniqueKey, Details.Item(i_int).ShipCustomer.LabelName)
                    End If
                    Me.DeleteErrorLines(Details.Item(i_int).OrderLineNumber, bIsSkipErrorLineDeleation, 0, bIsSkipErrorLineDeleation)
                End If
            Next
            ' The bill-to customer is added, marked "(Bill-To)", only when at least one ship
            ' customer failed and the bill-to customer is not already listed.
            If htNotAllowedCustomerList.Count > 0 AndAlso Not htNotAllowedCustomerList.ContainsKey(Me.BillToCustomer.UniqueKey) Then
                htNotAllowedCustomerList.Add(Me.BillToCustomer.UniqueKey, String.Format("{0} (Bill-To)", Me.BillToCustomer.LabelName))
            End If
            'WDD-426
            If htNotAllowedCustomerList.Count > 0 Then
                ' This is True only for WEB orders that still have lines after the deletions
                ' above.
                Dim bIsRoutingDone As Boolean = (If(Me.Details.Count > 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(OrderMethodCodeString, "WEB"), True, False))
                MemberOnlyProductIssue.Assert(Me, True, htNotAllowedCustomerList, bIsRoutingDone)
            End If
        End Sub

        ''' <summary>
        ''' Returns True when the line's product is members-only and the applicable rate structure
        ''' offers neither member pricing nor permission to buy member products. Package and
        ''' zero-price products use the order's rate structure; other products use the line's own. A
        ''' ProductId of 0 or a rate structure not found in the cache gives False.
        ''' </summary>
        Private Function IsStructureForMembersOnly(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
            If oDetail.ProductId > 0 AndAlso oDetail.Product.MembersOnlyFlag Then
                Dim objRateStr As CALNENIX.API.ProductInfo.IRateStructure = Nothing
                If oDetail.Product.SubsystemString = "PCK" OrElse oDetail.Product.ZeroPriceFlag Then
                    objRateStr = CachedApplicationData.ApplicationDataCache.RateStructure(Me.OrganizationId, Me.OrganizationUnitId, Me.RateStructureString)
                Else
                    objRateStr = CachedApplicationData.ApplicationDataCache.RateStructure(Me.OrganizationId, Me.OrganizationUnitId, oDetail.RateStructureString)
                End If
                If Not objRateStr Is Nothing Then
                    If Not objRateStr.MemberPriceFlag AndAlso Not objRateStr.CanPurchaseMemberProductsFlag Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function


        ''' <summary>
        ''' Returns TRUE If any line in the order have same Advertising customer
        ''' The Advertising order oesn't include two orders of same advertiser because advertiser have Num_Adv_Page restriction, only one line allowed of same advertiser
        ''' </summary>
        ''' <param name="strMasterCustomer"></param>
        ''' <param name="intSubCustomer"></param>
        ''' <returns></returns>
        ''' <remarks>TP-7557 TP-7472</remarks>
        Private Function IsAdvCustomerExistsForOtherDetailLines(ByVal strMasterCustomer As String, ByVal intSubCustomer As Integer) As Boolean
            ' The loop does not stop at the first match and also examines the line being
            ' validated. Any line with the same ship customer that has an advertising customer
            ' makes the result True.
            Dim blnExists As Boolean = False
            Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail

            For Each oDetail In Details
                'whether Order line with same ship cust id
                If CALNENIX.Common.Utilities.StringsEqual(oDetail.ShipMasterCustomerId, strMasterCustomer) AndAlso oDetail.ShipSubCustomerId = intSubCustomer Then
                    'if order line have AD cust, then return true
                    If oDetail.ShipCustomer.AdvertisingCustomer IsNot Nothing Then
                        blnExists = True
                    End If
                End If
            Next

            Return blnExists

        End Function

#End Region

        ''' <summary>
        ''' Returns the result of AddSubProduct for the badge product under the given booth line.
        ''' </summary>
        Public Overrides Function AddPaidBadge(BadgeProductId As Long, BoothLineNumber As Integer) As Boolean
            If Not Me.AddSubProduct(BadgeProductId, BoothLineNumber) Then
                Return False
            End If
            Return True

        End Function

#Region "List of buttons in Order Main Maint Page"

        ''' <summary>
        ''' Builds a cancellation collection holding one Cancellation for this order and the given
        ''' line. A line number of 0 is passed through unchanged when no line is given. The
        ''' collection is returned whether or not the cancellation is valid.
        ''' </summary>
        Public Overrides Function RefundOrder(Optional ByVal OrderLineNo As Integer = 0) As API.Core.ICancellations
            Dim oCancellations As API.Core.ICancellations = Nothing
            oCancellations = New Cancellations(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)


            oCancellations.Add(New Cancellation(Me, False, OrderLineNo, True))

            ' A valid cancellation withdraws the refund-not-available issue and is stored on the
            ' order. Transactions are saved immediately only when IsAutoRefund is set. An invalid
            ' one raises the issue instead.
            If oCancellations.Count = 1 AndAlso
               oCancellations.Item(0).IsCancellationValid Then

                CALNENIX.API.Base.AccountingInfo.AmountToBeRefundedIsNotAvailableForOrderLineIssue.Assert(False, Me)

                Me._Cancellations = oCancellations
                If Me.IsAutoRefund Then
                    oCancellations.Item(0).SaveCancellationTransactions(Me)
                End If
            Else
                CALNENIX.API.Base.AccountingInfo.AmountToBeRefundedIsNotAvailableForOrderLineIssue.Assert(True, Me)
            End If

            Return oCancellations

        End Function

        ''' <summary>
        ''' Returns True when the transfer succeeds and False after undoing the change when it
        ''' fails.
        ''' </summary>
        Public Overrides Function TransferSubscriptionToAlternateEdition(ByVal OrderLineNo As Integer) As Boolean
            Dim bDoNotUndo As Boolean = True

            ' A snapshot is taken first when none exists, so UndoOrderChange has a state to return
            ' to if the transfer fails.
            If Me._PreservedOrderMaster Is Nothing Then
                Me.IsDataPreserved = False
                Me.PreserveData()
            End If

            Dim odl As CALNENIX.API.OrderInfo.IOrderDetail = Me.Details.FindObject("OrderLineNumber", OrderLineNo)

            If Not odl.TransferToAlternateEdition() Then
                UndoOrderChange()
                bDoNotUndo = False
            Else
                ' On success the transfer is flagged and the snapshot is refreshed. The new state
                ' then becomes the point that later undos return to.
                _TransferedToAlternateEditionExists = True  'QM-41
                Me.IsDataPreserved = False
                Me.PreserveData()
            End If
            Return bDoNotUndo
        End Function



#End Region


#End Region


#Region "Transfer"
        ''' <summary>
        ''' Returns Nothing when the line fails ValidateTransfer. Otherwise it returns the order's
        ''' whole OrderTransfers collection, including transfers added by earlier calls.
        ''' </summary>
        Public Overrides Function OrderTransfer(ByVal OrderLineNo As Integer) As CALNENIX.API.Core.IOrderTransfers   'QM-243 - Mar 30, 2010 - Changing the return type to pick up the correct order data
            Dim dl As CALNENIX.API.OrderInfo.IOrderDetail
            dl = Me.Details.FindObject("OrderLineNumber", OrderLineNo)

            If dl.ValidateTransfer Then
                Me.OrderTransfers.Add(New OrderTransfer(Me, OrderLineNo))

                If Me.OrderTransfers.Count > 0 Then
                End If
            Else
                Return Nothing
            End If

            Return Me.OrderTransfers
        End Function

        ''' <summary>
        ''' Updates line statuses after a transfer, based on the status of the target line. The
        ''' method always returns True.
        ''' </summary>
        Public Overrides Function ChangeDetailComponentsInfoOnTransfer(ByVal TransferredOrderLineNo As Integer, ByVal TransferToOrderLineNo As Integer, ByVal TransferDate As Date) As Boolean
            Dim sTransferedLineStatusCode As String = ""
            Dim dl As CALNENIX.API.OrderInfo.IOrderDetail
            Dim i As Integer
            Dim j As Integer

            'Get the StatusCode of the transfered to detail line
            For i = 0 To Details.Count - 1
                ' The target line's status is read first. If no line has that number the status
                ' stays empty, and neither status-copy branch below changes anything.
                With Details.Item(i)
                    If .OrderLineNumber = TransferToOrderLineNo Then
                        sTransferedLineStatusCode = .LineStatusCodeString
                        Exit For
                    End If
                End With
            Next

            'Loop through all detail lines
            For j = 0 To Details.Count - 1
                dl = Details.Item(j)

                'Do not track the OrderDetail object changes for Perform Transfer process
                dl.PreventRecursion = True
                dl.SetPropertyAccess(False)

                With dl
                    ' When the target line is cancelled, IC component lines related to the
                    ' transferred line are cancelled too. Inventory components already in fulfil
                    ' status S or P are kept, and so are meeting components whose cycle ends after
                    ' the transfer date.
                    If sTransferedLineStatusCode = "C" Then

                        If .LineTypeCodeString = "IC" AndAlso .OrderLineNumber <> TransferredOrderLineNo AndAlso .RelatedLineNumber = TransferredOrderLineNo Then
                            If .Subsystem = "INV" Then
                                If Not {"S", "P"}.Contains(.FulfillStatusCodeString) Then
                                    .LineStatusCode.Code = "C"
                                End If
                            ElseIf .Subsystem = "MTG" Then
                                If .CycleEndDate <= TransferDate Then
                                    .LineStatusCode.Code = "C"
                                End If
                            Else
                                .LineStatusCode.Code = "C"
                            End If
                        End If

                        ' Inside this branch the target status is C, so the W/B exception cannot
                        ' apply. Every line outside SUB and MBR, not only component lines, is set
                        ' to C here.
                        If Not {"SUB", "MBR"}.Contains(.Subsystem) Then
                            If (.LineStatusCodeString = "W" And sTransferedLineStatusCode = "A") Or _
                                (.LineStatusCodeString = "B" And sTransferedLineStatusCode = "A") Then
                                'Do nothing
                            Else
                                If sTransferedLineStatusCode <> "" Then
                                    .LineStatusCode.Code = sTransferedLineStatusCode
                                End If
                            End If
                        End If
                    End If

                    ' Regardless of the target's status, IC component lines related to the target
                    ' line are set to match its status whenever they differ.
                    If .LineTypeCodeString = "IC" AndAlso .OrderLineNumber <> TransferToOrderLineNo AndAlso .RelatedLineNumber = TransferToOrderLineNo And Not sTransferedLineStatusCode = "" Then
                        If sTransferedLineStatusCode <> .LineStatusCodeString Then
                            .LineStatusCode.Code = sTransferedLineStatusCode
                        End If
                    End If

                End With
            Next
            Return True
        End Function

#End Region



#Region "Auto Adjust"
        ''' <summary>
        ''' Moves money recorded as overpaid on some lines to lines recorded as underpaid. It works
        ''' receipt by receipt and records each move in TransferTable under the key "receipt
        ''' number|overpaid line|underpaid line". Overpaid amounts are held as negative values and
        ''' underpaid amounts as positive ones. All four collections are changed in place.
        ''' </summary>
        Private Sub AutoAdjustAmountOnOrderLines(ByRef OverPaidOrderLines As SortedList, _
                                                   ByRef UnderPaidOrderLines As SortedList, _
                                                   ByRef TransferTable As Hashtable, _
                                                   ByRef payPrioritySortedLines As CALNENIX.API.OrderInfo.IOrderDetails)

            Dim iAdjustngLineNumber As Integer      'Line that has amount to drop from
            Dim iLineNumber As Integer              'Line where we are seeing if any credits can be applied
            Dim iReceiptLineNumber As Integer
            Dim iIndex As Integer
            Dim iUnderPaidIndex As Integer

            Dim decCreditAmount As Decimal = 0.0    'Amount that will be credited/applied going from Overpaid lines to Underpaid lines
            Dim decOverpaidAmount As Decimal = 0.0  'Amount currently overpaid in the overpaid line
            Dim decAdjustedAmount As Decimal = 0.0  'Amount we would like to drop from the one to move in moving price

            Dim decPossibleAdjustAmount As Decimal
            Dim decUnderAmountTotal As Decimal      'Total amount that the line is underpaid
            Dim objAdjustingLine As CALNENIX.API.OrderInfo.IOrderDetail
            Dim objAdjustedFromLine As CALNENIX.API.OrderInfo.IOrderDetail
            Dim decReceiptTotal As Decimal
            Dim sTransferKey As String
            Dim objReceivableReceipts As CALNENIX.API.AccountingInfo.IARReceipts
            Dim objReceipt As CALNENIX.API.AccountingInfo.IARReceipt
            Dim objReceiptDetail As API.Core.IReceiptDetail


            'Get the sorted list of objects based on lines paid last
            For iIndex = payPrioritySortedLines.Count - 1 To 0 Step -1
                iLineNumber = payPrioritySortedLines(iIndex).OrderLineNumber

                If OverPaidOrderLines.Contains(iLineNumber) = True Then

                    decOverpaidAmount = CDec(OverPaidOrderLines(iLineNumber))
                    objAdjustingLine = Me.Details.FindObject("OrderLineNumber", iLineNumber)

                    decReceiptTotal = decOverpaidAmount

                    ' Only active receipts (status A) are used. For each one, the receipt amounts
                    ' posted to the overpaid line are summed to cap how much can be taken from
                    ' that receipt.
                    objReceivableReceipts = Me.GetReceiptsForAutoAdjust(objAdjustingLine)

                    For iReceiptLineNumber = 0 To objReceivableReceipts.Count - 1
                        objReceipt = objReceivableReceipts.Item(iReceiptLineNumber)

                        If objReceipt.ReceiptStatusCodeString = "A" Then
                            decUnderAmountTotal = 0.0
                            For Each objReceiptDetail In objReceipt.ReceiptDetails
                                If objReceiptDetail.OrderLineNumber = objAdjustingLine.OrderLineNumber Then
                                    decUnderAmountTotal += objReceiptDetail.ReceiptAmount
                                End If
                            Next
                            'Whether we have some amount to be adjusted from the overpaid line
                            If decReceiptTotal <> 0 And decUnderAmountTotal <> 0 Then

                                'Creating a total string that will be used to track everything that has been tranferred
                                'between line numbers and by which amount

                                If decReceiptTotal < -1 * decUnderAmountTotal Then
                                    ' The amount taken is capped at what the receipt paid on the
                                    ' line. For example, an overpayment of -80 against a receipt
                                    ' of 50 gives -50 here, and the remaining -30 carries to the
                                    ' next receipt.
                                    decAdjustedAmount = -1 * decUnderAmountTotal
                                Else
                                    decAdjustedAmount = decReceiptTotal
                                End If
                                'Reduce the amount of receipt that is to be moved with this loop
                                decReceiptTotal -= decAdjustedAmount

                                For iUnderPaidIndex = 0 To payPrioritySortedLines.Count - 1
                                    iAdjustngLineNumber = payPrioritySortedLines.Item(iUnderPaidIndex).OrderLineNumber

                                    If UnderPaidOrderLines.Contains(iAdjustngLineNumber) = True Then


                                        decPossibleAdjustAmount = CDec(UnderPaidOrderLines(iAdjustngLineNumber))
                                        objAdjustedFromLine = Me.Details.FindObject("OrderLineNumber", iAdjustngLineNumber)

                                        ' Worked example: adjusted amount -30 and first underpaid
                                        ' line owing 20. Credit is 20, adjusted becomes -10, that
                                        ' line is removed, and the overpaid entry moves to -10. A
                                        ' second line owing 40 then gets 10, is left owing 30, and
                                        ' the overpaid entry reaches 0 and is removed.
                                        If decAdjustedAmount <> 0.0 Then 'if it is here, then the amount left in the order line about to be adjusted from is greater than 0

                                            'Check to see whether the amount to be credited is less than the amount underpaid
                                            If decPossibleAdjustAmount > Math.Abs(decAdjustedAmount) Then
                                                'Want to credit all of what is possible
                                                decCreditAmount = -1 * decAdjustedAmount
                                                decAdjustedAmount = 0.0
                                            Else
                                                decCreditAmount = decPossibleAdjustAmount
                                                decAdjustedAmount += decCreditAmount
                                            End If

                                            'Removes all amount from underpaid if it will reach 0
                                            If UnderPaidOrderLines(iAdjustngLineNumber) - decCreditAmount = 0 Then
                                                UnderPaidOrderLines.Remove(iAdjustngLineNumber)
                                            Else
                                                UnderPaidOrderLines(iAdjustngLineNumber) -= decCreditAmount
                                            End If

                                            If decCreditAmount <> 0 Then
                                                sTransferKey = String.Format("{0}|{1}|{2}", objReceipt.ReceiptNumber, objAdjustingLine.OrderLineNumber, objAdjustedFromLine.OrderLineNumber)
                                                ' Repeated moves between the same receipt and pair
                                                ' of lines add to one entry instead of creating
                                                ' duplicates.
                                                If TransferTable.Contains(sTransferKey) Then
                                                    TransferTable(sTransferKey) += decCreditAmount
                                                Else
                                                    TransferTable.Add(sTransferKey, decCreditAmount)
                                                End If

                                                'Removes all amount from overpaid if it will reach 0
                                                If OverPaidOrderLines(iLineNumber) + decCreditAmount = 0 Then
                                                    OverPaidOrderLines.Remove(iLineNumber)
                                                Else
                                                    OverPaidOrderLines(iLineNumber) += decCreditAmount
                                                End If
                                                decCreditAmount = 0.0

                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

#End Region

    End Class
End Namespace

' Derives an order detail line's rate-code-dependent values: line status, ship via, pay frequency,
' commission and discount percents, cycle and grace dates, prorate and back-issue flags and the
' description. It branches by subsystem: MBR, SUB or ADV. Several steps compare the line with the
' copy the order master keeps in PreservedOrderDetails, keyed by field name and OrderLineNumber,
' to tell whether the rate, ship-to customer or begin date changed since it was last saved. Date
' and flag fields that may be locked are unlocked, assigned and then relocked, so the order of
' those calls matters. Membership lines can also move the order, or its other details, to a
' better-priority rate structure.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FinancialInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail

        ''' <summary>
        ''' Runs on every call but only touches line status and pay frequency in Update or
        ''' Reactivate state; returns False only when SUB end-date setup fails, in which case the
        ''' grace date, back-issue flag, prorate flag and description are left as they were.
        ''' </summary>
        Private Function SetRateCodeValues() As Boolean

            Dim strPriorPayFrequency As String
            Dim oAppOrgUnit As IApplicationOrganizationUnit = Nothing
            Dim oOrgUnitSalesCommission As IApplicationOrganizationUnitSalesCommission = Nothing
            Dim blnIsReadOnlyPriorToUpdate As Boolean
            Dim blnIsReadOnlyPriorToUpdateFlag As Boolean
            Dim blnIsShipCustomerDifferent As Boolean
            Dim oShipVia As Tuple(Of String, String)
            Dim bIsReadOnlyUpdateFlag As Boolean

            strPriorPayFrequency = String.Empty
            blnIsReadOnlyPriorToUpdate = False
            blnIsReadOnlyPriorToUpdateFlag = False
            blnIsShipCustomerDifferent = False
            ' Level 1 lines, IC or PK lines and transferred lines get the forced status override;
            ' other lines start from the subsystem default and inherit "P" from a "P" parent when
            ' priced above zero.
            If ObjectState = BusinessObjectState.Update Then
                If LineLevel = 1 OrElse (StringsEqual(LineTypeCodeString, "IC") OrElse StringsEqual(LineTypeCodeString, "PK") OrElse TransferFromOrder.Length > 0) Then
                    OverrideLineStatus(True)
                Else
                    LineStatusCode.Code = GetDefaultLineStatus(Subsystem)
                    If StringsEqual(ParentDetail.LineStatusCodeString, "P") AndAlso Me.PriceItem IsNot Nothing AndAlso Me.PriceItem.Price > 0 Then
                        LineStatusCode.Code = "P"
                    Else
                        ' The override is skipped only when the line is already "P" and its price
                        ' isn't zero, so a paid-status line keeps its status.
                        If Not StringsEqual(LineStatusCodeString, "P") OrElse (Me.PriceItem IsNot Nothing AndAlso Me.PriceItem.Price = 0) Then
                            OverrideLineStatus()
                        End If
                    End If
                End If
            End If

            ' A customer-specific ship via is applied only when its code isn't blank and a
            ' shipping account exists for it; otherwise the current ShipViaCode stays.
            If IgnoreDefaultShipVia = False Then
                oShipVia = GetCustomerSpecificShipViaCode()
                If Not String.IsNullOrWhiteSpace(oShipVia.Item1) AndAlso IsShippingAccountDefinedForShipVia(oShipVia.Item1, oShipVia.Item2, Subsystem) Then
                    Me.ShipViaCode.Code = oShipVia.Item1
                End If
            End If
            ' Starting value from the rate code; the ADV branch below replaces it with a derived
            ' percent or zero.
            AgencyDiscountPercent = RateCodeItem.AgencyDiscountPct
            ' The first update pass sets the pay frequency and raises _IsPayFrequencySet, so later
            ' passes use the branch below that only reacts to a rate-code change.
            If Me.ObjectState = BusinessObjectState.Update AndAlso Not IsPayFrequencyChanged AndAlso Not _IsPayFrequencySet Then
                SetPayFrequencyCode()
                _IsPayFrequencySet = True
            Else
                If Me.ObjectState = BusinessObjectState.Update AndAlso Not IsPayFrequencyChanged AndAlso _IsPayFrequencySet Then
                    If StringInArr(Subsystem, {"MBR", "SUB"}) Then
                        ' For MBR and SUB lines the rate code's mapped frequency is compared with
                        ' the current one. When they differ the code is reset, and if it then
                        ' matches, the payment schedule is rebuilt from ScheduleStartDate.
                        ' SetPayFrequencyCode can leave a SCHEDULE or MANUAL code with existing
                        ' schedules untouched, in which case no schedule is rebuilt.
                        strPriorPayFrequency = GetPayFrequencyCode()
                        If Not StringsEqual(PayFrequencyCodeString, strPriorPayFrequency) Then
                            SetPayFrequencyCode()
                            If StringsEqual(PayFrequencyCodeString, strPriorPayFrequency) Then CreatePaymentSchedule(strPriorPayFrequency, Me.ScheduleStartDate)
                        End If
                    End If
                ElseIf Me.ObjectState = BusinessObjectState.Reactivate AndAlso Not IsPayFrequencyChanged Then
                    If StringInArr(Subsystem, {"MBR", "SUB"}) Then
                        ' On reactivation the frequency is revisited only if the rate structure or
                        ' rate code differs from the preserved values for this line.
                        If (Not StringsEqual(RateStructureString, CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))) OrElse Not StringsEqual(RateCodeString, CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateCode", OrderLineNumber)))) Then
                            strPriorPayFrequency = GetPayFrequencyCode()
                            If Not StringsEqual(PayFrequencyCodeString, strPriorPayFrequency) Then
                                SetPayFrequencyCode()
                                If StringsEqual(PayFrequencyCodeString, strPriorPayFrequency) Then CreatePaymentSchedule(strPriorPayFrequency, Me.ScheduleStartDate)
                            End If
                        End If
                    End If
                End If
            End If

            'Set sales commission percent.
            If Product.EligibleForCommissionFlag AndAlso RateCodeItem.SalesCommissionPercent > 0 Then
                ' A zero or negative rate-code commission leaves any earlier
                ' SalesCommissionPercent in place.
                SalesCommissionPercent = RateCodeItem.SalesCommissionPercent
            End If

            Select Case Product.SubsystemString

                Case "MBR"

                    ' A line whose OrderLineNumber differs from RelatedLineNumber, isn't "PC" and
                    ' hangs under an MBR parent is treated as a child of that membership and takes
                    ' its dates from the parent.
                    If OrderLineNumber <> RelatedLineNumber AndAlso LineTypeCodeString <> "PC" AndAlso ParentDetail.Subsystem = "MBR" Then
                        'Calnenix-13 : Handle the Child Member/AD products.
                        EnableBeginEndDates()
                        ' Transfer dates on the order master, when set to anything other than
                        ' Date.MinValue, win over the parent's dates; the dates are unlocked first
                        ' so the assignments aren't refused.
                        If Me.OrderMaster.NewTransferDetailCycleBeginDate <> Date.MinValue Then
                            CycleBeginDate = Me.OrderMaster.NewTransferDetailCycleBeginDate
                        Else
                            CycleBeginDate = ParentDetail.CycleBeginDate
                        End If
                        If Me.OrderMaster.NewTransferDetailCycleEndDate <> Date.MinValue Then
                            CycleEndDate = Me.OrderMaster.NewTransferDetailCycleEndDate
                        Else
                            CycleEndDate = ParentDetail.CycleEndDate
                        End If
                        EnableDisableBeginAndEndDates()
                        ' The parent's grace date is kept only if it falls no later than
                        ' CycleEndDate plus GraceUnits months; for example, with an end on day 31
                        ' of a month and 2 grace units, a parent grace date up to two months later
                        ' is kept, and anything past that is recalculated.
                        If ParentDetail.GraceDate <= CycleEndDate.AddMonths(RateCodeItem.GraceUnits) Then
                            GraceDate = ParentDetail.GraceDate
                        Else
                            SetGraceDateForMBR()
                        End If

                        InitialBeginDate = ParentDetail.InitialBeginDate
                        SetDescription()
                        ' Both the schema-level update lock and the instance ReadOnly flag are
                        ' saved, cleared, and then restored after the assignment, so ProrateFlag
                        ' can be written even on a locked line without leaving it unlocked.
                        blnIsReadOnlyPriorToUpdate = Me.Schema("ProrateFlag").IsReadOnly.OnUpdate
                        blnIsReadOnlyPriorToUpdateFlag = Me.ReadOnly("ProrateFlag")
                        Me.Schema("ProrateFlag").IsReadOnly.OnUpdate = False
                        Me.ReadOnly("ProrateFlag") = False
                        ProrateFlag = RateCodeItem.ProrateAmountFlag
                        Me.Schema("ProrateFlag").IsReadOnly.OnUpdate = blnIsReadOnlyPriorToUpdate
                        Me.ReadOnly("ProrateFlag") = blnIsReadOnlyPriorToUpdateFlag
                        'SETTING VALUE of IS PRORATION REQUIED ON TRANSFERED MEMBERSHIP LINE.
                        IsProrationRequired = If(Me.ActualMembershipEndDate = Me.CycleEndDate, False, True)
                        ' Returns here so the child line skips the commission-independent MBR
                        ' defaults below, which are meant for the primary membership line.
                        Return True
                    Else
                        'CALNENIX-4 : Do not change membership end date if order is moved/modified for changes out side of Line Level 1.
                        If Not AllowForcedRecalculateDuesAmount Then
                            ' Without a forced recalculation the end date is recomputed unless the
                            ' ship-to customer changed from the preserved value. A rate change
                            ' forces the recomputation anyway. If there are no preserved details
                            ' the customer counts as unchanged, so the date is recomputed.
                            If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("ShipMasterCustomerId", OrderLineNumber) AndAlso Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber) <> Me.ShipMasterCustomerId Then
                                blnIsShipCustomerDifferent = True
                            ElseIf Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber) <> Me.ShipSubCustomerId Then
                                blnIsShipCustomerDifferent = True
                            End If
                            If Not blnIsShipCustomerDifferent OrElse IsRateChangedOnLine() Then
                                EnableBeginEndDates()
                                Me.CycleEndDate = ComputeMembershipEndDate()
                            End If
                        Else
                            ' With forced recalculation the end date moves only for new lines,
                            ' rate changes, or a begin date that differs from the saved one.
                            If CanChangeMembershipEndDate() Then
                                EnableBeginEndDates()
                                Me.CycleEndDate = ComputeMembershipEndDate()
                            End If
                        End If
                        EnableDisableBeginAndEndDates()

                        Me.BackIssuesFlag = RateCodeItem.BackIssuesFlag
                        SetGraceDateForMBR()
                        ' InitialBeginDate follows the cycle start only for lines with no
                        ' OriginalOrderNumber.
                        If OriginalOrderNumber.Length = 0 Then
                            Me.InitialBeginDate = Me.CycleBeginDate
                        End If
                        SetDescription()
                        Me.ProrateFlag = RateCodeItem.ProrateAmountFlag

                    End If

                Case "SUB"
                    ' When proration is required the existing end date and issue are kept; a
                    ' failed end-date setup aborts the whole method with False.
                    If Not IsProrationRequired Then
                        If Not SetSubscriptionEndDateAndIssue() Then
                            Return False
                        End If
                    End If
                    EnableDisableBeginAndEndDates()

                    ' Same save, clear, assign and restore pattern as ProrateFlag, but only the
                    ' schema-level update lock is toggled here.
                    bIsReadOnlyUpdateFlag = Me.Schema("BackIssuesFlag").IsReadOnly.OnUpdate
                    Me.Schema("BackIssuesFlag").IsReadOnly.OnUpdate = False
                    Me.BackIssuesFlag = RateCodeItem.BackIssuesFlag
                    Me.Schema("BackIssuesFlag").IsReadOnly.OnUpdate = bIsReadOnlyUpdateFlag
                    ' With no grace units the grace date equals the cycle end, so the grace period
                    ' is empty but still holds a stored value.
                    If (RateCodeItem.GraceUnits > 0) Then
                        Me.GraceDate = CalculateGraceDateForSubscriptionLine()
                    Else
                        Me.GraceDate = Me.CycleEndDate 'Workaround is for the fact that graceDate is used by IssueDate inActionRole to check if the start date falls in grace period.Incase we set graceDate to MaximumDate it is not populating ot DB.
                    End If

                    ' InitialBeginDate is read-only on these lines; it is unlocked only long
                    ' enough to copy the cycle start on lines without an original order, then
                    ' locked again.
                    If OriginalOrderNumber.Length = 0 Then
                        Me.ReadOnly("InitialBeginDate") = False
                        Me.InitialBeginDate = CycleBeginDate
                        Me.ReadOnly("InitialBeginDate") = True
                    End If


                    Me.ProrateFlag = RateCodeItem.ProrateAmountFlag
                    ' Runs after the dates are final because it rebuilds the description from
                    ' them, replacing any earlier text.
                    SetSubscriptionValues()

                Case "ADV"
                    ' The agency commission comes from the rate code when positive. Otherwise it
                    ' falls back to the org unit's ADV default, and if neither is positive it is
                    ' left unchanged.
                    If Product.EligibleForAgencyCommissionFlag Then
                        If RateCodeItem.AgencyCommissionPercent > 0 Then
                            AgencyCommissionPercent = RateCodeItem.AgencyCommissionPercent
                        Else
                            oAppOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                            If oAppOrgUnit IsNot Nothing AndAlso oAppOrgUnit.SalesCommissions IsNot Nothing Then
                                oOrgUnitSalesCommission = CType(oAppOrgUnit.SalesCommissions.FindObject("Subsystem", "ADV"), IApplicationOrganizationUnitSalesCommission)
                                If oOrgUnitSalesCommission IsNot Nothing AndAlso oOrgUnitSalesCommission.DefaultAgencyCommissionPercent > 0 Then
                                    AgencyCommissionPercent = oOrgUnitSalesCommission.DefaultAgencyCommissionPercent
                                End If
                            End If
                        End If
                    End If

                    If Me.OrderAdvertisingDetail IsNot Nothing Then Me.OrderAdvertisingDetail.CreditsFulfillFreqFlag = RateCodeItem.AdvertisingFulfillsFrequencyFlag

                    ' A rate code without an agency discount clears the percent to zero. Otherwise
                    ' the percent comes from the agency, contract or ship-to customer rules in
                    ' CalculateADVAgencyDiscountPercent.
                    If RateCodeItem.AgencyDiscountPct > 0 Then
                        AgencyDiscountPercent = CalculateADVAgencyDiscountPercent()
                    Else
                        AgencyDiscountPercent = 0
                    End If

                    ' Earned-page and frequency credits are refreshed only for lines whose rate
                    ' code was already saved, which is known because the preserved details hold a
                    ' RateCode for this line number. New lines skip this block.
                    If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderAdvertisingDetail IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateCode", OrderLineNumber) Then
                        If RateCodeItem.CreditsAdvertisingEarnedPageFlag AndAlso Me.OrderAdvertisingDetail.AdvertisingAdSize IsNot Nothing Then
                            Me.OrderAdvertisingDetail.EarnedPagePercent = Me.OrderAdvertisingDetail.AdvertisingAdSize.AdSizePercent
                        Else
                            Me.OrderAdvertisingDetail.EarnedPagePercent = 0
                        End If
                        ' Frequency credit needs the rate-code flag, an order-level advertising
                        ' contract and an ad size; missing any one gives zero credit.
                        If RateCodeItem.AdvertisingFulfillsFrequencyFlag AndAlso Me.OrderMaster.AdvertisingContractId > 0 AndAlso Me.OrderAdvertisingDetail.AdvertisingAdSize IsNot Nothing Then
                            Me.OrderAdvertisingDetail.FrequencyCreditQuantity = Me.OrderAdvertisingDetail.AdvertisingAdSize.FrequencyCreditQuantity
                        Else
                            Me.OrderAdvertisingDetail.FrequencyCreditQuantity = 0
                        End If
                    End If

            End Select

            Return True

        End Function

        ''' <summary>
        ''' Daily-issue products use the issue dates as they are; other intervals use the day before
        ''' the first issue past the grace count. With no issue list the result is Nothing, which is
        ''' Date.MinValue.
        ''' </summary>
        Private Function CalculateGraceDateForSubscriptionLine() As Date

            Dim IsIntervalDaily As Boolean = False
            Dim intInterval As Integer

            Dim oIssues As ISubscriptionIssues = Me.product.SubscriptionProduct.Issues
            If oIssues IsNot Nothing Then
                intInterval = oIssues.GetIssueInterval
                If intInterval = Enumerations.SubscriptionFrequencyTimeUnitsCode.day Then IsIntervalDaily = True
                Return GetGraceDateForIssueInterval(oIssues, IsIntervalDaily)
            End If
            Return Nothing

        End Function

        'For regular issue subscriptions
        Private Function GetGraceDateForIssueInterval(ByVal oIssues As ISubscriptionIssues, IsDaily As Boolean) As Date
            ' Walks issues in ascending date order, counting only main issues (SupplementSeq 0)
            ' after the cycle end, and stops once the count passes RateCodeItem.GraceUnits.
            Dim intNumGraceIssues As Integer = 0
            Dim dteGraceDateLastIssue As Date = Nothing
            Dim oIssue As ISubscriptionIssue = Nothing
            Dim oSubscriptionIssue As ISubscriptionIssue = Nothing
            Dim dteEndDate As Date

            ' For non-daily products the cutoff is the day after CycleEndDate, so an issue dated
            ' exactly on the end date is still skipped as part of the cycle.
            If IsDaily Then
                dteEndDate = CycleEndDate
            Else
                dteEndDate = (CycleEndDate).AddDays(1).Date
            End If

            For Each oIssue In oIssues.GetSortedList("IssueDate", ListSortDirection.Ascending)
                ' Daily: issues on or before the cycle end fall into the empty branch and are
                ' ignored. Non-daily issues before the cutoff are skipped with Continue For.
                If oIssue.IssueDate.Date <= dteEndDate AndAlso IsDaily Then
                Else
                    If oIssue.IssueDate.Date < dteEndDate AndAlso Not IsDaily Then
                        Continue For
                    Else
                        ' Supplements don't advance the grace count but can still become the last
                        ' issue recorded in grace.
                        If oIssue.SupplementSeq = 0 Then
                            intNumGraceIssues += 1
                        End If
                        If intNumGraceIssues > Me.RateCodeItem.GraceUnits Then Exit For
                        oSubscriptionIssue = oIssue
                    End If
                End If
            Next

            If IsDaily AndAlso oSubscriptionIssue IsNot Nothing Then dteGraceDateLastIssue = oSubscriptionIssue.IssueDate
            ' Example, non-daily: cycle end on day 30 gives a cutoff of day 31. Main issues on
            ' days 35, 42 and 49 with 2 grace units count 1, 2 and 3, and the loop exits at day
            ' 49, so the grace date is day 48. Daily products instead return the date of the last
            ' issue kept within the count.
            If Not IsDaily AndAlso oIssue IsNot Nothing Then dteGraceDateLastIssue = (oIssue.IssueDate).AddDays(-1).Date

            Return dteGraceDateLastIssue

        End Function

        ''' <summary>
        ''' Used only on forced dues recalculation. New lines and rate changes may always move the
        ''' end date; otherwise it may move only when the begin date differs from the saved one. A
        ''' missing saved value compares against Date.MinValue, so in practice that case allows the
        ''' change.
        ''' </summary>
        Private Function CanChangeMembershipEndDate() As Boolean
            Dim dteCycleBeginDatePriorToSave As Date = Nothing
            CanChangeMembershipEndDate = False

            If Me.IsNewObjectFlag OrElse IsRateChangedOnLine() Then Return True

            If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("CycleBeginDate", OrderLineNumber) Then
                dteCycleBeginDatePriorToSave = CDate(Me.OrderMaster.PreservedOrderDetails.GetValue("CycleBeginDate", OrderLineNumber))
            End If
            CanChangeMembershipEndDate = If(Me.CycleBeginDate = dteCycleBeginDatePriorToSave, False, True)
        End Function

        ''' <summary>
        ''' Compares the line's rate structure and rate code with the saved ones. When no saved
        ''' values exist they compare against empty strings, so a line with any rate counts as
        ''' changed, unless the lookup below finds a saved rate.
        ''' </summary>
        Private Function IsRateChangedOnLine() As Boolean
            'Calnenix-23: To handle Quantity Change.
            Dim oRateCode As IProductRateCode = Nothing
            Dim strPersistedRateCodeString As String = String.Empty
            Dim strPersistedRateStructureString As String = String.Empty

            IsRateChangedOnLine = False

            If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateStructure", OrderLineNumber) AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateCode", OrderLineNumber) Then
                strPersistedRateStructureString = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber))
                strPersistedRateCodeString = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateCode", OrderLineNumber))
            End If

            If StringsEqual(RateStructureString, strPersistedRateStructureString) AndAlso StringsEqual(RateCodeString, strPersistedRateCodeString) Then
                IsRateChangedOnLine = False
            Else
                IsRateChangedOnLine = True
            End If
            'Calnenix-23: To handle Quantity Change.
            If IsRateChangedOnLine Then
                ' A change that keeps the same NumberOfUnits is not treated as a rate change. For
                ' example, moving between two rate codes that both cover 12 units returns False,
                ' so quantity-only edits don't move membership end dates.
                oRateCode = Me.product.RateCodes.GetRate(strPersistedRateStructureString, strPersistedRateCodeString)
                If oRateCode IsNot Nothing AndAlso Me.RateCodeItem.NumberOfUnits = oRateCode.NumberOfUnits Then
                    IsRateChangedOnLine = False
                End If
            End If

        End Function

        Private Sub SetDescription()
            ' Dates use the invariant culture, so month abbreviations are the same on every server
            ' locale; the text is "ParentProduct - ShortName begin to end".
            Me.Description = Me.ParentProduct & " - " & Me.product.ShortName & " " & CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " to " & CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Sub

        'Set the agency Discount if Agency Membership is active.
        Private Function CalculateADVAgencyDiscountPercent() As Decimal
            Dim blnIsHeaderDiscount As Boolean
            Dim blnIsDetailDiscount As Boolean
            Dim blnIsAgencyDiscount As Boolean
            CalculateADVAgencyDiscountPercent = Nothing
            blnIsDetailDiscount = False
            blnIsHeaderDiscount = False
            blnIsAgencyDiscount = False

            If Me.OrderAdvertisingDetail Is Nothing Then
                If Me.OrderMaster.AdvertisingAgencyMasterCustomerId.Length > 0 Then
                    blnIsHeaderDiscount = True
                    blnIsAgencyDiscount = True
                End If
            Else
                If Me.OrderAdvertisingDetail.AgencyMasterCustomerID.Length > 0 Then
                    blnIsDetailDiscount = True
                    blnIsAgencyDiscount = True
                End If
            End If

            If blnIsAgencyDiscount Then
                ' With a contract, the discount applies only if the contract grants agency
                ' discounts. The order of precedence is the detail agency's own override (when it
                ' differs from the header agency), then the contract override, then the rate code
                ' percent.
                If Me.OrderMaster.AdvertisingContractId > 0 Then
                    If Me.OrderMaster.AdvertisingContract.GiveAgencyDiscountFlag Then
                        CalculateADVAgencyDiscountPercent = RateCodeItem.AgencyDiscountPct
                        If blnIsDetailDiscount Then
                            If Not (StringsEqual(Me.OrderMaster.AdvertisingAgencyMasterCustomerId, Me.OrderAdvertisingDetail.AgencyMasterCustomerID)) OrElse (Me.OrderMaster.AdvertisingAgencySubCustomerId <> Me.OrderAdvertisingDetail.AgencySubCustomerID) Then
                                If Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer IsNot Nothing AndAlso Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent > 0 Then
                                    CalculateADVAgencyDiscountPercent = Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
                                End If
                                ' Leaving here keeps the contract override from replacing the
                                ' detail agency's percent when the detail uses a different agency
                                ' than the header.
                                Exit Function
                            End If
                        End If
                        If Me.OrderMaster.AdvertisingContract.OverrideAgencyDiscountPercent > 0 Then CalculateADVAgencyDiscountPercent = Me.OrderMaster.AdvertisingContract.OverrideAgencyDiscountPercent
                    End If
                Else
                    ' Without a contract the rate code percent is the base, replaced by the header
                    ' or detail agency customer's override when that is positive.
                    CalculateADVAgencyDiscountPercent = RateCodeItem.AgencyDiscountPct
                    If blnIsHeaderDiscount Then
                        If Me.OrderMaster.AdvertisingAgencyCustomer.AdvertisingAgencyCustomer IsNot Nothing AndAlso Me.OrderMaster.AdvertisingAgencyCustomer.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent > 0 Then
                            CalculateADVAgencyDiscountPercent = Me.OrderMaster.AdvertisingAgencyCustomer.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
                        End If
                    ElseIf blnIsDetailDiscount AndAlso Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer IsNot Nothing AndAlso Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent > 0 Then
                        CalculateADVAgencyDiscountPercent = Me.OrderAdvertisingDetail.AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
                    End If
                End If
            ElseIf ShipMasterCustomerId.Length > 0 AndAlso Me.ShipCustomer.AdvertisingAgencyCustomer IsNot Nothing Then
                If Me.ShipCustomer.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent > 0 Then
                    CalculateADVAgencyDiscountPercent = Me.ShipCustomer.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
                Else
                    CalculateADVAgencyDiscountPercent = RateCodeItem.AgencyDiscountPct
                End If
            ElseIf ShipMasterCustomerId.Length > 0 AndAlso Me.ShipCustomer.AdvertisingCustomer IsNot Nothing AndAlso Me.ShipCustomer.AdvertisingCustomer.GiveAgencyDiscountFlag Then
                CalculateADVAgencyDiscountPercent = RateCodeItem.AgencyDiscountPct
            Else
                CalculateADVAgencyDiscountPercent = Nothing
            End If

        End Function

        ''' <summary>
        ''' Both locks default to False, so lines outside MBR and SUB, or MBR lines with no
        ''' membership group for ParentProduct, end with both dates editable.
        ''' </summary>
        Private Sub EnableDisableBeginAndEndDates()

            Dim blnMakeStartDateReadOnly As Boolean
            Dim blnMakeEndDateReadOnly As Boolean
            Dim oMemGroup As IMembershipGroup = CachedApplicationData.ApplicationDataCache.MembershipGroup(OrganizationId, OrganizationUnitId, ParentProduct)

            If StringsEqual(Subsystem, "MBR") AndAlso oMemGroup IsNot Nothing Then
                ' Child membership lines always have both dates locked because their dates follow
                ' the parent line; primary lines follow the group's change flags.
                If (OrderLineNumber <> RelatedLineNumber AndAlso LineTypeCodeString <> "PC") Then
                    blnMakeStartDateReadOnly = True
                    blnMakeEndDateReadOnly = True
                Else
                    If Not oMemGroup.StartDateChngFlag Then blnMakeStartDateReadOnly = True
                    If Not oMemGroup.EndDateChngFlag Then blnMakeEndDateReadOnly = True
                End If
            End If
            ' Subscription lines follow the subscription product's change flags and skip this step
            ' when the product or subscription product is missing.
            If StringsEqual(Subsystem, "SUB") AndAlso Me.product IsNot Nothing AndAlso Me.product.SubscriptionProduct IsNot Nothing Then
                If Not Me.Product.SubscriptionProduct.StartDateChngFlag Then blnMakeStartDateReadOnly = True
                If Not Me.product.SubscriptionProduct.EndDateChngFlag Then blnMakeEndDateReadOnly = True
            End If

            Me.ReadOnly("CycleBeginDate") = blnMakeStartDateReadOnly
            Me.ReadOnly("CycleEndDate") = blnMakeEndDateReadOnly

        End Sub

        ''' <summary>
        ''' Unlocks both cycle dates unconditionally; callers assign the dates and then call
        ''' EnableDisableBeginAndEndDates to reapply the configured locks.
        ''' </summary>
        Private Sub EnableBeginEndDates()
            Me.ReadOnly("CycleBeginDate") = False
            Me.ReadOnly("CycleEndDate") = False
        End Sub

        ''' <summary>
        ''' Maps rate-code pay frequencies onto line codes: invoice-style codes and a blank code
        ''' become IMMEDIATE, monthly codes become MONTHLY, and anything else yields an empty
        ''' string.
        ''' </summary>
        Private Function GetPayFrequencyCode() As String
            Dim strValue As String = String.Empty
            Select Case RateCodeItem.PayFrequencyCodeString
                Case "I", "INVOICE", "ON_INVOICE", ""
                    strValue = "IMMEDIATE"
                Case "M", "MONTHLY"
                    strValue = "MONTHLY"
            End Select
            Return strValue
        End Function

        Private Sub SetPayFrequencyCode()
            Dim strFrequencyCode As String = String.Empty
            ' A SCHEDULE or MANUAL frequency that already has payment schedules is left untouched
            ' so the existing schedule isn't discarded.
            If StringInArr(PayFrequencyCodeString, {"SCHEDULE", "MANUAL"}) AndAlso Me.PaymentSchedules.Count > 0 Then Return
            strFrequencyCode = GetPayFrequencyCode()

            ' An unmapped frequency keeps the current code, but pledge products always take the
            ' pledge-specific frequency, even over a mapped one.
            If Not String.IsNullOrEmpty(strFrequencyCode) Then PayFrequencyCode.Code = strFrequencyCode
            If StringsEqual(ProductTypeCodeString, "PLEDGE") Then PayFrequencyCode.Code = GetPayFrequencyforPledge()

        End Sub
        'CALNENIX-24 : Move Code from Subscription BL.
        Public Overrides Sub SetSubscriptionValues()
            Dim strAgencyReference As String = String.Empty
            ' The agency reference prefix appears only when a reference is present, for example
            ' "Agency Reference R1 - ShortName begin to end".
            If AgencyReference.Length <> 0 Then strAgencyReference = "Agency Reference " & AgencyReference & " - "
            Me.Description = strAgencyReference & Me.Product.ShortName & " " & Me.CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " to " & Me.CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Sub
        'CALNENIX-4 : Move Code from Total BL and handle IsProduct qualify for better rate in base.
        Public Overrides Function SetMembershipValues() As Boolean
            ' Returns False, as Nothing converts to a Boolean, when the product isn't a
            ' membership.
            If Me.Product.MembershipProduct Is Nothing Then Return Nothing
            Dim oMemberGroup As IMembershipGroup
            Dim oMemberGroupDetail As IMembershipGroupDetail
            Dim oMemberShipProduct As IMembershipProduct = Me.Product.MembershipProduct

            oMemberGroup = CachedApplicationData.ApplicationDataCache.MembershipGroup(OrganizationId, OrganizationUnitId, oMemberShipProduct.MemberGroupString)
            oMemberGroupDetail = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(OrganizationId, OrganizationUnitId, oMemberShipProduct.MemberGroupString, oMemberShipProduct.Level1)

            ' An inactive member group or group level adds a single keyed validation issue and
            ' stops with False. If the issue reports Responded right after it is added, it is
            ' removed again, yet the method still returns False. An active group clears any
            ' earlier issue with the same key.
            Dim strIssueKey As String = MemberGroupNotActiveIssue.GetKey(Me)
            If Not oMemberGroup.ActiveFlag OrElse Not oMemberGroupDetail.ActiveFlag Then
                If Not Me.ValidationIssues.Contains(strIssueKey) Then
                    Me.ValidationIssues.Add(New MemberGroupNotActiveIssue(Me, oMemberGroup.Description))
                    If Me.ValidationIssues(strIssueKey).Responded Then Me.ValidationIssues.Remove(strIssueKey)
                End If
                Return False
            Else
                If Me.ValidationIssues.Contains(strIssueKey) Then Me.ValidationIssues.Remove(strIssueKey)
            End If

            ' The better-rate check runs only for primary membership lines that aren't PK, IC or
            ' CAC-type products.
            If Not StringsEqual(LineTypeCodeString, "PK") AndAlso Not StringsEqual(LineTypeCodeString, "IC") AndAlso Not StringsEqual(Me.Product.ProductTypeCodeString, "CAC") AndAlso (OrderLineNumber = RelatedLineNumber OrElse StringsEqual(LineTypeCodeString, "PC")) Then
                If IsBetterRateStructureAvailable Then
                    Me.IsDirectPriceUpdate = False
                    Me.IsProductQualifiedForBetterPrice = True
                    ' The header structure is saved before any change. A qualified structure with
                    ' a lower SortPriority replaces the order's structure; otherwise the qualified
                    ' structures are tried detail by detail.
                    Me.OrderMaster.RateStucturePriorToProductQualification = Me.OrderMaster.RateStructureString
                    If SortPriority(_QualifiedStructure) < SortPriority(Me.OrderMaster.RateStructureString) Then
                        OrderMaster.RateStructure.Code = _QualifiedStructure
                    Else
                        ResetRateStructureForDetails(Me.ShipMasterCustomerId, Me.ShipSubCustomerId, Me.RateStructureQualificationMode)
                    End If
                End If
            End If

            SetDescription()


            Return True
        End Function

        ''' <summary>
        ''' Recomputed on each read for MBR lines from the membership group detail's record type; a
        ''' missing group detail, or a non-MBR line, returns the last cached value.
        ''' </summary>
        Public Overrides ReadOnly Property IsRecordTypeDonation As Boolean
            Get
                If StringsEqual(Subsystem, "MBR") AndAlso Product IsNot Nothing AndAlso Product.MembershipProduct IsNot Nothing Then
                    Dim strMemberGroup As String
                    Dim strLevel1 As String
                    Dim oMemGroupDetail As IMembershipGroupDetail
                    strMemberGroup = Product.MembershipProduct.MemberGroupString
                    strLevel1 = Product.MembershipProduct.Level1
                    oMemGroupDetail = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(OrganizationId, OrganizationUnitId, strMemberGroup, strLevel1)
                    If oMemGroupDetail IsNot Nothing Then
                        _IsRecordTypeDonation = StringsEqual(oMemGroupDetail.RecordTypeCodeString, "DONATION")
                    End If
                End If
                Return _IsRecordTypeDonation

            End Get
        End Property

        ''' <summary>
        ''' For each detail in the container the qualified structures are tried in list order, and
        ''' the first one that sorts better than the detail's current, non-empty structure and is
        ''' allowed for it is applied. Exit For then moves on to the next detail. BILL mode requires
        ''' saved order details; other modes require a matching ship-to customer and sub-customer.
        ''' </summary>
        Private Sub ResetRateStructureForDetails(ByVal strShipCustomer As String, ByVal intShipSubCustomer As Integer, ByVal strQualificationMode As String)
            Dim strRateStructure As String
            Dim oOrderDetail As IOrderDetail
            Dim intCount As Integer
            For Each oOrderDetail In CType(Me.Container, IOrderDetails)
                For intCount = 0 To DetailQualifiedRateStructures.Count - 1
                    strRateStructure = CStr(DetailQualifiedRateStructures(intCount))
                    If oOrderDetail.RateStructureString <> String.Empty AndAlso SortPriority(strRateStructure) < SortPriority(oOrderDetail.RateStructureString) Then
                        If StringsEqual(strQualificationMode, "BILL") Then
                            If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.Count() > 0 AndAlso oOrderDetail.RateStructure.List.Contains(strRateStructure) Then
                                ChangeDetailQualifiedStructure(strRateStructure, oOrderDetail)
                                Exit For
                            End If
                        Else
                            If (StringsEqual(oOrderDetail.ShipMasterCustomerId, strShipCustomer)) AndAlso (oOrderDetail.ShipSubCustomerId = intShipSubCustomer) AndAlso oOrderDetail.RateStructure.List.Contains(strRateStructure) Then
                                ChangeDetailQualifiedStructure(strRateStructure, oOrderDetail)
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        End Sub

        Private Sub ChangeDetailQualifiedStructure(ByVal strRateStructure As String, ByVal oDetail As IOrderDetail)
            ' AndAlso binds tighter than OrElse, so the change applies when the detail has no
            ' manual rate override, or when it has a parent that has none.
            If Not oDetail.ManualRateOverrideFlag OrElse oDetail.ParentDetail IsNot Nothing AndAlso Not oDetail.ParentDetail.ManualRateOverrideFlag Then
                ' PreventRecursion stays set while the structure and rate code change, so the
                ' cascade from those assignments is held back until OnRateStructureChange runs
                ' once at the end.
                oDetail.PreventRecursion = True
                oDetail.RateStructure.Code = strRateStructure
                oDetail.RateCode.Code = GetDefaultRateCode()
                oDetail.OnRateStructureChange()
                oDetail.PreventRecursion = False
            End If
        End Sub

        ''' <summary>
        ''' Plain backing-field property; SetMembershipValues sets it to True when a better rate
        ''' structure is found.
        ''' </summary>
        Public Overrides Property IsProductQualifiedForBetterPrice As Boolean
            Get
                Return _IsProductQualifiedForBetterPrice

            End Get
            Set(value As Boolean)
                _IsProductQualifiedForBetterPrice = value
            End Set
        End Property
    End Class

End Namespace

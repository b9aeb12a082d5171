' Validates status changes on an order line and the transaction dates used for adjustments and
' refunds, and includes helpers that find subscription issues within a volume.
' ValidateLineStatusCodeChange compares the new LineStatusCodeString with the value the order
' master preserved for this line number, and works through an ordered chain of rules. The first
' rule that fails is reported through IsInvalidStatusChangeIssueReqd. That method either records
' an InvalidStatusChangeIssue or, for a master-driven change, quietly restores the preserved
' status and date. Later stages handle inventory shipping state, the move to active, membership
' associate limits and short-pay overrides, and each of them can end the method early.
' ValidateAdjustment and ValidateRefundTXN pick a transaction date from the server date, the sale
' date and any open financial batch, then assert a date issue against the organization's GL close
' date.
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits Generated.OrderInfo.OrderDetail

#Region " Methods "
    ''' <summary>
    ''' Returns an issue in the same volume as oIssue. Normally this is the first match in
    ''' collection order, but when the product's cutoff window rule passes it is the issue with the
    ''' earliest FulfillDate. IsValid starts False, so a MinValue fulfill date or an unknown window
    ''' code keeps the first match.
    ''' </summary>
    Private Function GetVolumeIssueForCutoffDate(ByVal oIssue As ISubscriptionIssue) As ISubscriptionIssue
        Dim IsValid As Boolean
        Dim oCurrIssue As ISubscriptionIssue = Nothing
        Dim tClass As String

        tClass = Product.SubscriptionProduct.CutoffWindowCodeString
        ' On a match the loop exits with oCurrIssue on the first issue of that volume, in the
        ' order the Issues collection yields them.
        For Each oCurrIssue In Product.SubscriptionProduct.Issues
            If oCurrIssue.Volume = oIssue.Volume Then
                Exit For
            End If
        Next

        If oCurrIssue.FulfillDate <> Date.MinValue Then
            If StringsEqual(tClass, "ISSUES") Then
                ' In the ISSUES window the volume is valid when it has at least CutoffWindowNumber
                ' issues. With a window of 4, a volume of 3 issues fails and a volume of 4 passes.
                Dim allIssues = (From x As ISubscriptionIssue In Product.SubscriptionProduct.Issues Where x.Volume = oIssue.Volume Select x Order By x.FulfillDate).ToArray()
                If allIssues Is Nothing OrElse allIssues.Count < Product.SubscriptionProduct.CutoffWindowNumber Then
                    IsValid = False
                Else
                    IsValid = True
                End If
            ElseIf StringsEqual(tClass, "DAY") Then
                ' In the DAY window the issue is valid once the order date reaches the fulfill
                ' date plus N days. A fulfill date on the 10th with N = 5 passes for an order
                ' dated the 15th or later. The MONTH and YEAR tests below work the same way using
                ' AddMonths and AddYears.
                If oCurrIssue.FulfillDate.AddDays(Product.SubscriptionProduct.CutoffWindowNumber).Date <= OrderDate.Date Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            ElseIf StringsEqual(tClass, "MONTH") Then
                If oCurrIssue.FulfillDate.AddMonths(Product.SubscriptionProduct.CutoffWindowNumber).Date <= OrderDate.Date Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            ElseIf StringsEqual(tClass, "YEAR") Then
                If oCurrIssue.FulfillDate.AddYears(Product.SubscriptionProduct.CutoffWindowNumber).Date <= OrderDate.Date Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            Else
                ' Any other window code is treated as not valid.
                IsValid = False
            End If
        End If

        If IsValid Then
            ' Ordering by FulfillDate and taking First picks the earliest-fulfilled issue of the
            ' volume. This can differ from the loop's match when the collection is not in date
            ' order.
            oCurrIssue = (From x As ISubscriptionIssue In Product.SubscriptionProduct.Issues Where x.Volume = oCurrIssue.Volume Select x Order By x.FulfillDate).First()
        End If

        Return oCurrIssue
    End Function

    ''' <summary>
    ''' Gives the first issue in collection order whose Volume equals VolNumber.
    ''' </summary>
    Private Function GetStartIssueForVolume(ByVal VolNumber As Integer) As ISubscriptionIssue
        Dim oCurrIssue As ISubscriptionIssue = Nothing

        For Each oCurrIssue In Product.SubscriptionProduct.Issues
            If oCurrIssue.Volume = VolNumber Then
                Exit For
            End If
        Next

        Return oCurrIssue
    End Function

    ''' <summary>
    ''' Scans the whole collection and keeps the last issue whose Volume matches. The result
    ''' therefore depends on collection order, and it is Nothing when no issue has that volume.
    ''' </summary>
    Private Function GetEndIssueForVolume(ByVal VolNumber As Integer) As ISubscriptionIssue
        Dim oCurrIssue As ISubscriptionIssue = Nothing

        Dim oEndIssue As ISubscriptionIssue = Nothing
        For Each oCurrIssue In Product.SubscriptionProduct.Issues
            If oCurrIssue.Volume = VolNumber Then
                oEndIssue = oCurrIssue
            End If
        Next

        Return oEndIssue
    End Function

    ''' <summary>
    ''' Uses the same scan as GetEndIssueForVolume but matches on the Issue number. The last match
    ''' wins, and Nothing is returned when nothing matches.
    ''' </summary>
    Private Function GetEndIssueForIssuesBasedProduct(ByVal IssueNumber As Integer) As ISubscriptionIssue
        Dim oCurrIssue As ISubscriptionIssue = Nothing

        Dim oEndIssue As ISubscriptionIssue = Nothing
        For Each oCurrIssue In Product.SubscriptionProduct.Issues
            If oCurrIssue.Issue = IssueNumber Then
                oEndIssue = oCurrIssue
            End If
        Next

        Return oEndIssue
    End Function

    ''' <summary>
    ''' Adds an InvalidSubscriptionStartIssueCodeIssue keyed to this line and returns the entry
    ''' stored under that key.
    ''' </summary>
    Private Function AddInvalidSubscriptionStartIssueCodeIssue() As InvalidSubscriptionStartIssueCodeIssue
        Dim Key As String
        Dim oIssue As InvalidSubscriptionStartIssueCodeIssue
        Key = InvalidSubscriptionStartIssueCodeIssue.GetKey(Me)
        oIssue = New InvalidSubscriptionStartIssueCodeIssue(Me, Product.ShortName)
        ValidationIssues.Add(oIssue)
        ' Once the prompt under this key has been answered it is removed. The answer is consumed,
        ' and a later call raises the prompt afresh.
        If Me.ValidationIssues(Key).Responded Then
            ValidationIssues.Remove(Key)
        End If
        Return CType(ValidationIssues(Key), InvalidSubscriptionStartIssueCodeIssue)
    End Function

    ''' <summary>
    ''' Returns False when a rule rejects the change and an issue was recorded. Returns True when
    ''' the change is allowed or, on a master change, when the status was quietly reverted. Rules
    ''' are checked in order and the first match ends the method, so inserting a rule changes which
    ''' message the user sees.
    ''' </summary>
    Public Overrides Function ValidateLineStatusCodeChange(Optional ByVal IsMasterChange As Boolean = False) As Boolean
        Dim Key As String
        Dim IsInvalidStatusChangeIssueReqd_Return As Boolean
        ' An empty status is not validated: the preserved value for this line is put back and the
        ' change is accepted.
        If LineStatusCodeString.Length = 0 Then
            LineStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber))
            Return True
        End If

        ' Any earlier status-change issue for this line is dropped first, so the rules below are
        ' evaluated fresh on each call.
        Key = InvalidStatusChangeIssue.GetKey(Me, "LineStatusCode")
        If Me.ValidationIssues.Contains(Key) Then
            Me.ValidationIssues.Remove(Key)
        End If

        ' Each branch returns Not IsInvalidStatusChangeIssueReqd. That gives False when an issue
        ' was added and True when the status was reverted for a master change.
        If StringsEqual(OrderMaster.OrderStatusCodeString, "P") AndAlso Not StringsEqual(LineStatusCodeString, "P") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "LineStatus has to be Profoma when Master status is Proforma")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf Not Me.ParentDetail.OrderLineNumber = OrderLineNumber AndAlso StringsEqual(Me.ParentDetail.LineStatusCodeString, "P") AndAlso Not StringsEqual(LineStatusCodeString, "P") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "The Line Status of a sub-product cannot be Active if the Master Product is not Active")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf Not IsNewObjectFlag AndAlso StringsEqual(CStr(GetOriginalPropertyValue("LineStatusCode")), "B") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf Not (StringInArr(LineStatusCodeString, "P", "A", "H")) Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "W") AndAlso StringsEqual(LineStatusCodeString, "P") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "Waitlisted status cannot be changed to Proforma.")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf StringInArr(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "C", "R") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf StringsEqual(LineStatusCodeString, "H") Then
            If Me.IsNewObjectFlag Then
                IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "Save the order first.")
                Return Not IsInvalidStatusChangeIssueReqd_Return
            End If
            If StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") Then
                If InvoiceNumber.Length = 0 OrElse StringsEqual(Subsystem, "INV") Then
                    If StringsEqual(Subsystem, "INV") Then
                        If StringInArr(FulfillStatusCodeString, "L", "P", "S") Then
                            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                            Return Not IsInvalidStatusChangeIssueReqd_Return
                        End If
                    Else
                        IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                        Return Not IsInvalidStatusChangeIssueReqd_Return
                    End If
                End If
            Else
                IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                Return Not IsInvalidStatusChangeIssueReqd_Return
            End If
        ElseIf StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") AndAlso Me.InvoiceNumber.Length <> 0 AndAlso Not StringsEqual(LineStatusCodeString, "H") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        ElseIf StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "H") Then
            If Not StringsEqual(LineStatusCodeString, "A") Then
                IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                Return Not IsInvalidStatusChangeIssueReqd_Return
            ElseIf StringsEqual(LineStatusCodeString, "A") AndAlso StringsEqual(Subsystem, "INV") AndAlso StringInArr(FulfillStatusCodeString, "L", "P", "S") Then
                IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                Return Not IsInvalidStatusChangeIssueReqd_Return
            End If
        ElseIf StringsEqual(Subsystem.ToUpper, "FND") AndAlso StringInArr(ProductTypeCodeString, "CASH", "MATCHING_GIFT") AndAlso StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "P") AndAlso StringsEqual(LineStatusCodeString, "A") Then
            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "CASH or MATCHING_GIFT type of Fund Product line status can only be Proforma unless Payment is made")
            Return Not IsInvalidStatusChangeIssueReqd_Return
        End If
        ' INV lines adjust their shipping state when moving A back to P, or when the preserved
        ' warehouse has WarehouseInfo.PosFlag set. In that case SetShippedOrPreshipped is called
        ' with the master's PosFlag, and lines not in the Created state then face three more
        ' rejections.
        If StringsEqual(Subsystem, "INV") Then
            If (StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "A") AndAlso StringsEqual(LineStatusCodeString, "P")) OrElse
                (OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", OrderLineNumber) <> "" AndAlso CType(Me.Product.InventoryProduct.Details.FindObject("WarehouseId", OrderMaster.PreservedOrderDetails.GetValue("WarehouseId", OrderLineNumber)), InventoriedProductInfo.InventoryProductDetail).WarehouseInfo.PosFlag) Then
                SetShippedOrPreshipped(OrderMaster.PosFlag)
                If Not Me.ObjectState = Enumerations.BusinessObjectState.Created Then
                    If Not Product.InventoryProduct.InventoriedFlag AndAlso Product.InventoryProduct.Details.Count = 0 Then
                        IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "Pre-shipped and Non Inventoried product cannot be set as Proforma.")
                        Return Not IsInvalidStatusChangeIssueReqd_Return
                    End If
                    If StringsEqual(FulfillStatusCodeString, "L") Then
                        IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "Packing slip has already been printed.")
                        Return Not IsInvalidStatusChangeIssueReqd_Return
                    End If
                    ' Sub-product lines are checked too: any INV child already at fulfillment
                    ' status L, P or S blocks the change.
                    If ComponentAlreadyCommitted() Then
                        IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "Component already been shipped or Packing slip has been printed.")
                        Return Not IsInvalidStatusChangeIssueReqd_Return
                    End If
                End If
            Else
                ' A P to A move on an INV line also updates the shipping state, without the extra
                ' rejections above.
                If StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "P") AndAlso StringsEqual(LineStatusCodeString, "A") Then
                    SetShippedOrPreshipped(OrderMaster.PosFlag)
                End If
            End If
        End If

        ' Moving from P or W to A defers to IsChangeToActiveValid, and a False result ends
        ' validation.
        If StringInArr(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "P", "W") AndAlso StringsEqual(LineStatusCodeString, "A") Then
            If Not IsChangeToActiveValid(IsMasterChange) Then Return False
        End If

        Dim oDuesSchDetail As IMembershipDuesScheduleDetail
        ' The remaining checks apply only when a P line becomes A or B.
        If StringsEqual(LineStatusCodeString, "A") OrElse StringsEqual(LineStatusCodeString, "B") Then
            If StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)), "P") Then
                ' Membership lines with a dues schedule compare AssociateMemberCount with
                ' AssociatesAllowed, but only when the schedule limits associates. For example, 3
                ' associates against an allowance of 2 raises the issue.
                If Subsystem = "MBR" AndAlso DuesScheduleId.Length > 0 Then
                    oDuesSchDetail = GetScheduleDetailForCustomer()

                    'If oDuesSchDetail is nothing, the issue would have already been added
                    If oDuesSchDetail IsNot Nothing AndAlso oDuesSchDetail.Schedule IsNot Nothing AndAlso oDuesSchDetail.Schedule.LimitAssociatesFlag AndAlso AssociateMemberCount() > oDuesSchDetail.AssociatesAllowed Then
                        IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "The number of associates on this order exceeds the maximum allowed per the dues schedule.Please review and update accordingly.")
                        Return Not IsInvalidStatusChangeIssueReqd_Return
                    End If
                End If

                ' In-kind, stock and asset fund lines skip the short-pay and parent checks
                ' entirely.
                If Subsystem = "FND" AndAlso StringInArr(ProductTypeCodeString, "INKIND", "STOCK", "ASSET") Then 'Short circuit the evaluation of other conditions
                    ' Do nothing
                Else
                    ' IsShortPayOverriden is cleared unless an override prompt is still pending
                    ' under this key. This keeps an earlier override from carrying into a new
                    ' validation.
                    Key = OverrideShortPayIssue.GetKey(Me)
                    If Not Me.ValidationIssues.Contains(Key) Then
                        Me.IsShortPayOverriden = False
                    End If

                    If Product.ZeroPriceFlag OrElse Product.IsComponentOnlyStandingProduct Then
                        ' Do not set validation for the ZeroPrice or IsComponentOnlyStanding products
                    Else
                        ' A short-pay reject, or a rate code whose short-pay procedure is ADJUST,
                        ' hands the result to IsOverrideShortPayRestrictions. Fund products do so
                        ' only when they create transactions, and other fund products fall through
                        ' to the parent check.
                        If IsShortPayReject OrElse (Not RateCodeItem Is Nothing AndAlso StringsEqual(RateCodeItem.ShortPayProcCodeString, "ADJUST")) Then
                            If (StringsEqual(Product.SubsystemString, "FND") AndAlso Product.CreateTransactionFlag) Then
                                Return IsOverrideShortPayRestrictions(IsMasterChange)
                            ElseIf StringsEqual(Product.SubsystemString, "FND") Then
                                ' Dont raise the issue if short pay reject is set, raise issue for financial component for other cases where depenency should be honoured.
                            Else
                                Return IsOverrideShortPayRestrictions(IsMasterChange)
                            End If
                        End If

                        ' A sub-line may become A or B only when its parent line is already A.
                        If OrderLineNumber <> RelatedLineNumber AndAlso Not StringsEqual(ParentDetail.LineStatusCodeString, "A") Then
                            IsInvalidStatusChangeIssueReqd_Return = IsInvalidStatusChangeIssueReqd(IsMasterChange, "")
                            Return Not IsInvalidStatusChangeIssueReqd_Return
                        End If
                    End If
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True when any related sub-product line is an INV line at fulfillment status L, P or
    ''' S. GetRelatedSubProductLines yields a comma-separated list. Blank or non-numeric entries are
    ''' skipped, as are line numbers with no matching detail.
    ''' </summary>
    Private Function ComponentAlreadyCommitted() As Boolean
        Dim retVal As Boolean
        Dim sChildLines As String
        Dim RelatedLines As String()
        Dim lineNumber As Integer
        Dim oChild As IOrderDetail

        sChildLines = GetRelatedSubProductLines()
        If Not String.IsNullOrWhiteSpace(sChildLines) Then
            RelatedLines = Split(sChildLines, ",")
            For i = 0 To RelatedLines.Length - 1
                lineNumber = -1
                If Not String.IsNullOrWhiteSpace(RelatedLines(i)) AndAlso Integer.TryParse(RelatedLines(i), lineNumber) Then
                    oChild = CType(OrderMaster.Details.FindObject("OrderLineNumber", lineNumber), IOrderDetail)
                    If Not oChild Is Nothing AndAlso StringsEqual(oChild.Subsystem, "INV") AndAlso
                        StringInArr(oChild.FulfillStatusCodeString, "L", "P", "S") Then
                        retVal = True
                        Exit For
                    End If
                End If
            Next
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Decides the short-pay outcome for ValidateLineStatusCodeChange. True lets the status change
    ''' stand or signals that it was reverted. Paths that reach the end without assigning a result
    ''' return False.
    ''' </summary>
    Private Function IsOverrideShortPayRestrictions(IsMasterChange As Boolean) As Boolean
        Dim Key As String

        '------------------------------------------------
        'To raise the issue when a web order is activated from the back office section
        '------------------------------------------------
        If Not StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") OrElse
             OrderMaster.ActivateWebOrderFromBackOffice Then

            'Leave it this way to ensure that current web order logic is not causing headaches for the back office folks.
            If Not Me.IsShortPayOverriden Then
                ' For a direct (non-master) change on an order with no PO number, an ADJUST rate
                ' code is accepted outright. Otherwise an override prompt is raised if not already
                ' present, and its answer is read when one exists.
                If Not IsMasterChange AndAlso OrderMaster.PONumber.Length = 0 Then
                    If Not RateCodeItem Is Nothing AndAlso StringsEqual(RateCodeItem.ShortPayProcCodeString, "ADJUST") Then
                        Return True
                    Else
                        Key = OverrideShortPayIssue.GetKey(Me)
                        If Not ValidationIssues.Contains(Key) Then
                            OverrideShortPayIssue.Assert(True, Me)
                        End If
                        ' Until the prompt is answered the result is False, which blocks the
                        ' status change. A Cancel response marks the line as overridden and
                        ' returns True. Any answer removes the prompt, so it is asked again on the
                        ' next call.
                        IsOverrideShortPayRestrictions = False
                        Me.IsShortPayOverriden = False
                        If ValidationIssues(Key).Responded Then
                            If ValidationIssues(Key).Response.StandardResponseValue = StandardResponseEnum.Cancel Then
                                IsOverrideShortPayRestrictions = True
                                Me.IsShortPayOverriden = True
                            End If
                            ValidationIssues.Remove(Key)
                        End If
                        Exit Function
                    End If
                Else
                    ' This branch covers master changes and orders with a PO number. When the
                    ' parent is not overridden and there is no PO number, the line's status and
                    ' date revert to the preserved values. True is returned either way.
                    If Not ParentDetail.IsShortPayOverriden AndAlso OrderMaster.PONumber.Length = 0 Then
                        LineStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber))
                        LineStatusDate = CDate(OrderMaster.PreservedOrderDetails.GetValue("LineStatusDate", OrderLineNumber))
                    End If
                    Return True
                End If
            End If
        End If

        ' Web sub-lines of type IP that are not overridden and not on an ADJUST rate code revert
        ' to the preserved status and date and return True. An ADJUST rate code leaves the result
        ' at False.
        If StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") AndAlso Not Me.IsShortPayOverriden AndAlso OrderLineNumber <> RelatedLineNumber AndAlso StringsEqual(LineTypeCodeString, "IP") Then
            If Not RateCodeItem Is Nothing AndAlso StringsEqual(RateCodeItem.ShortPayProcCodeString, "ADJUST") Then
            Else
                LineStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber))
                LineStatusDate = CDate(OrderMaster.PreservedOrderDetails.GetValue("LineStatusDate", OrderLineNumber))
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True after recording an InvalidStatusChangeIssue for a direct edit. On a master
    ''' change nothing is recorded: the line's status code and date revert to the preserved values
    ''' and the function returns its default False. The caller then accepts the reverted line.
    ''' </summary>
    Private Function IsInvalidStatusChangeIssueReqd(IsMasterChange As Boolean, IssueMessage As String) As Boolean
        Dim ToValue, FromValue As String
        ' ToValue holds the preserved status description and FromValue holds the current one. They
        ' are passed to InvalidStatusChangeIssue.Add in the order FromValue, ToValue.
        ToValue = LineStatusCode.List.Item(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)).Description
        FromValue = LineStatusCode.Description
        If Not IsMasterChange Then
            InvalidStatusChangeIssue.Add(Me, UniqueKey, "Line Status Code", FromValue, ToValue, IssueMessage)
            Return True
        Else
            LineStatusCode.Code = CStr(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber))
            LineStatusDate = CDate(OrderMaster.PreservedOrderDetails.GetValue("LineStatusDate", OrderLineNumber))
        End If
    End Function

    ''' <summary>
    ''' P lines need no date check. Otherwise the transaction date starts at the server date and is
    ''' raised to the line's sale date for FND lines. An open ADJUSTMENT financial batch for this
    ''' organization unit replaces it with the batch date. The assert then compares the result with
    ''' the GL close date, order date and invoice date.
    ''' </summary>
    Public Overrides Function ValidateAdjustment(Optional ByVal AdditionalMsg As String = Nothing) As Boolean

        Dim dt As Date
        Dim AddlMsg As String = ""
        Dim OrderSalesDate As Date = getOrderLineSalesDate()

        If LineStatusCodeString = "P" Then
            Return True
        Else
            dt = [Global].App.ServerDateTime.Date
            ' For example, a server date of the 1st and an FND sale date of the 10th give a
            ' transaction date of the 10th, while a non-FND line keeps the 1st.
            If Subsystem = "FND" AndAlso dt < OrderSalesDate Then
                dt = OrderSalesDate
            End If
        End If
        If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
            'adjustment batch date takes precedence.
            dt = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
        End If

        If Not String.IsNullOrEmpty(AdditionalMsg) Then
            AddlMsg = AdditionalMsg
        End If

        ' Assert returns True when the date is rejected, and that becomes a False result.
        If InvalidTransactionDateForAdjustmentIssue.Assert(Me, dt, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).GLCloseDate, OrderMaster.OrderDate, Me.InvoiceDate, AddlMsg) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Picks the refund transaction date as ValidateAdjustment does, with two differences. The
    ''' sale-date floor also applies when the master sets OverrideTransactionDateWithSaleDate. Both
    ''' ADJUSTMENT and REFUND batches supply their batch date.
    ''' </summary>
    Public Overrides Function ValidateRefundTXN() As Boolean
        'Issue: 5832 Added validation for Refund TXN
        Dim dt As Date
        Dim OrderSalesDate As Date = getOrderLineSalesDate()

        If LineStatusCodeString = "P" Then
            Return True
        Else
            dt = [Global].App.ServerDateTime.Date

            If Subsystem = "FND" OrElse Me.OrderMaster.OverrideTransactionDateWithSaleDate Then
                If dt < OrderSalesDate Then
                    dt = OrderSalesDate
                End If
            End If
            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                ([Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Or _
                 [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "REFUND") Then
                'adjustment batch date takes precedence.
                dt = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
            End If

        End If

        ' Confirmation is needed for MTG and XBT lines whose meeting or exhibition product has a
        ' LastRefundDate before the transaction date. The prompt is keyed on the order master but
        ' read from this line's ValidationIssues. It is raised only when absent, and only a
        ' selected No response stops the refund.
        If Subsystem = "MTG" OrElse Subsystem = "XBT" Then
            Dim iss As IIssue
            If (Me.Product.MeetingProduct IsNot Nothing AndAlso Me.Product.MeetingProduct.LastRefundDate < dt) OrElse _
               (Me.Product.ExhibitionProduct IsNot Nothing AndAlso Me.Product.ExhibitionProduct.LastRefundDate < dt) Then
                iss = Me.ValidationIssues(AllowRefundAfterLastDateConfirmationIssue.GetKey(Me.OrderMaster))
                If iss Is Nothing Then
                    AllowRefundAfterLastDateConfirmationIssue.Assert(True, Me.OrderMaster, "The Last Refund Date for the product is less than the current date. Do you want to continue?")
                    iss = Me.ValidationIssues(AllowRefundAfterLastDateConfirmationIssue.GetKey(Me.OrderMaster))
                End If

                If iss IsNot Nothing AndAlso iss.Responses.SelectedResponse IsNot Nothing Then
                    If iss.Responses.SelectedResponse.Value = iss.Responses(StandardResponseEnum.No).Value Then
                        Return False
                    End If
                End If
            End If
        End If

        ' All dates are truncated to whole days before the assert, so a time of day on any of them
        ' does not affect the comparison. True from the assert means the refund is refused.
        If InvalidTransactionDateForRefundIssue.Assert( _
            Me, dt.Date, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).GLCloseDate.Date, OrderSalesDate.Date, OrderMaster.OrderDate.Date, Me.InvoiceDate.Date) Then

            Return False
        Else
            Return True
        End If
    End Function

#End Region

End Class
End Namespace

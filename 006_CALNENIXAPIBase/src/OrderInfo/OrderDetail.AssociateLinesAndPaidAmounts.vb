#Region "Directives"
Imports System.Text
Imports CALNENIX.API.Core
Imports Microsoft.VisualBasic
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.AccountingInfo

#End Region

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail


#Region " Business Methods "

#Region " Properties "

    ''' <summary>
    ''' Get the total of Badge Amount that are Used or have been Paid.
    ''' </summary>
    ''' <param name="PaidBadges"></param>
    ''' <returns></returns>
    ''' <remarks>TFS#11234</remarks>
    Private Function GetTotalUsed(ByVal PaidBadges As Boolean) As Integer
        Dim blnPaidBadges = True
        Dim intTotalBadgeQty As Int32 = 0
        For Each oBadge As CALNENIX.API.OrderInfo.IOrderDetailBadge In Badges
            If oBadge.ObjectState = BusinessObjectState.Cancelled OrElse oBadge.ObjectState = BusinessObjectState.MarkedForDelete Then
                Continue For
            Else

                ' When PaidBadges is False this branch does nothing, and control falls through to
                ' count unpaid badges below. When True, only paid badges are counted, and the loop
                ' moves on before the unpaid count.
                If PaidBadges = False Then
                ElseIf PaidBadges = blnPaidBadges Then
                    If oBadge.PaidFlag = True Then

                        intTotalBadgeQty += 1
                    End If
                    Continue For
                Else
                    Continue For
                End If

                If oBadge.PaidFlag = False Then
                    intTotalBadgeQty += 1
                End If
            End If
        Next
        Return intTotalBadgeQty
    End Function

#Region " Computed Properties "

    Private Function GetDistinctPaymentScheduleCount() As Integer
        Dim arlDueDate As New ArrayList 'TFS#14681
        For Each objPaySchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In PaymentSchedules
            ' ArrayList.Contains compares boxed dates by value, so three schedules where two share
            ' a due date give a count of 2.
            If Not arlDueDate.Contains(objPaySchedule.DueDate) Then
                arlDueDate.Add(objPaySchedule.DueDate)
            End If
        Next
        Return arlDueDate.Count
    End Function
    Private Sub SetFundRelatedReadOnly()
        ' With no product id the read-only states are left unchanged. With a product id but no
        ' product loaded, all four fields are locked.
        If ProductId > 0 Then
            MyBase.ReadOnly("Fund") = If(Product Is Nothing, True, If(Product.FundExclusiveFlag = False, False, True)) 'FND
            MyBase.ReadOnly("Campaign") = If(Product Is Nothing, True, If(Product.CampaignExclusiveFlag = False, False, True)) 'CAM
            MyBase.ReadOnly("Appeal") = If(Product Is Nothing, True, If(Product.AppealExclusiveFlag = False, False, True))  'APP
            ' AutoPayMethodCode is locked only for FND lines whose product type is in this list,
            ' and it stays editable for other subsystems.
            Me.ReadOnly("AutoPayMethodCode") = If(Product Is Nothing, True, If(StringsEqual(Subsystem, "FND"), If(StringInArr(Product.ProductTypeCodeString, New String() {"CASH", "ASSET", "STOCK", "MEMO", "PLANNEDGIVING"}), True, False), False))
        End If
    End Sub

    ''' <summary>
    ''' Indicates whether the confirmation letter is printed for this order detail.
    ''' </summary>
    Public Overrides ReadOnly Property IsConfirmationPrinted() As Boolean
        Get
            ' Date.MinValue stands for no confirmation date.
            Return Not MyBase.ConfirmationDate = Date.MinValue
        End Get
    End Property

    ''' <summary>
    ''' Set confirmation date for related meeting lines.
    ''' </summary>
    ''' <param name="NewDate"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''     11/03/2005	Created
    '''     04/18/2007  Issue 1895.  If the meeting is expired, the related
    '''     meeting lines' confirmation date should not be updated.
    ''' </history>
    Public Overrides Sub SetConfirmationDateForMeetingLine(ByVal NewDate As Date)
        Dim aryOrderLineList() As String = OrderMaster.GetRelatedLineNos(OrderLineNumber).Split(",")
        Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail

        For i As Integer = 0 To aryOrderLineList.Length - 1
            objOrderDetail = CType(OrderMaster.Details.FindObject("OrderLineNumber", CInt(aryOrderLineList(i))), CALNENIX.API.OrderInfo.IOrderDetail)

            If StringsEqual(objOrderDetail.LineStatusCodeString, "A") _
                AndAlso StringsEqual(objOrderDetail.Subsystem, "MTG") _
                AndAlso objOrderDetail.ConfirmationDate <> NewDate _
                AndAlso Not IsMeetingExpired Then

                ' The field is unlocked only for the assignment, and it is always left read-only
                ' afterwards.
                objOrderDetail.ReadOnly("ConfirmationDate") = False
                objOrderDetail.ConfirmationDate = NewDate
                objOrderDetail.ReadOnly("ConfirmationDate") = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Indicates whether this meeting line has expired.
    ''' </summary>
    Public Overrides ReadOnly Property IsMeetingExpired() As Boolean
        Get

            If MyBase.Product IsNot Nothing AndAlso MyBase.Product.MeetingProduct IsNot Nothing Then
                ' An end date equal to the server time is not yet expired. A line without a
                ' meeting product never expires.
                If MyBase.Product.MeetingProduct.EndDate < [Global].App.ServerDateTime Then
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Get Paid Amount for Payment Master Form
    ''' </summary>
    Public Overrides Property PaidAmount() As Decimal
        Get
            ' The total is rebuilt only for loaded lines with transactions. In any other state the
            ' last stored value is returned, and that includes a value assigned through the
            ' setter.
            If ObjectState = BusinessObjectState.OldWithChanges OrElse ObjectState = BusinessObjectState.Old Then
                If OrderMaster.Transactions.Count > 0 Then
                    _PaidAmount = 0
                    For Each oARTransaction As CALNENIX.API.AccountingInfo.IARTransaction In OrderTransactions
                        ' Types 1, 2 and 3 always count. Type 9 counts only when it carries a
                        ' receipt number above zero. Every other type is skipped.
                        If Not StringInArr(oARTransaction.TransactionTypeCodeString, New String() {"1", "2", "3"}) AndAlso Not (StringInArr(oARTransaction.TransactionTypeCodeString, New String() {"9"}) And oARTransaction.ReceiptNumber > 0) Then
                            Continue For
                        End If
                        If OrderMaster.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.BaseValue Then
                            _PaidAmount += oARTransaction.BaseAmount
                        Else
                            _PaidAmount += oARTransaction.ActualAmount
                        End If
                    Next
                End If

            End If

            ' The stored total is returned negated, and this applies to a value from the setter as
            ' well.
            Return _PaidAmount * -1

        End Get
        Set(ByVal Value As Decimal)
            _PaidAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Paid Amount includes the cancelled & Reversed artransaction's paid amount.
    ''' Used by Cash Receipting while changing the pay methods.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property PaidAmountInclDefReceipts() As Decimal
        Get

            If ObjectState = BusinessObjectState.OldWithChanges OrElse ObjectState = BusinessObjectState.Old Then
                If OrderMaster.Transactions.Count > 0 Then
                    _PaidAmountInclDefReceipts = 0
                    For Each oARTransaction As CALNENIX.API.AccountingInfo.IARTransaction In OrderTransactions

                        ' Unlike PaidAmount, every type here, 1 to 3 as well as 9, needs a receipt
                        ' number above zero, and the base amount is used whatever the display
                        ' mode.
                        If StringInArr(oARTransaction.TransactionTypeCodeString, New String() {"1", "2", "3", "9"}) AndAlso oARTransaction.ReceiptNumber > 0 Then
                            _PaidAmountInclDefReceipts += oARTransaction.BaseAmount
                        End If
                    Next
                End If

            End If

            Return _PaidAmountInclDefReceipts * -1

        End Get
    End Property

    ''' <summary>
    ''' Sale Amount : The total transaction amount that are paid on the receipts.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>TFS#10910.Changed the calculation not to send the refunds on the order to the displayed amount.</remarks>
    Public Overrides ReadOnly Property DisplaySaleAmount() As Decimal
        Get
            ' A new line, or an order without transactions, shows the extended amount instead.
            If IsNewObjectFlag OrElse OrderMaster.Transactions.Count = 0 Then
                Return DisplayExtendedAmount
            End If

            ' Only the first type 4 transaction is returned, and any later ones are ignored. When
            ' there is none, the sale amount is 0.
            For Each oARTransaction As CALNENIX.API.AccountingInfo.IARTransaction In OrderTransactions
                If StringsEqual(oARTransaction.TransactionTypeCodeString, "4") Then
                    If OrderMaster.AmountDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.BaseValue Then
                        Return oARTransaction.BaseAmount
                    Else
                        Return oARTransaction.ActualAmount
                    End If

                End If
            Next
            Return 0

        End Get
    End Property

    ''' <summary>
    ''' The total of transaction amount without taxes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>TFS#10910.The total transaction amount includes TaxReversal type.</remarks>
    Public Overrides ReadOnly Property TotalTxnAmount() As Decimal
        Get
            Dim dblTranAmount As Decimal = 0.0

            If Not IsNewObjectFlag Then
                If OrderTransactions.Count > 0 Then
                    ' Every transaction type is added with no filter, including tax reversals. A
                    ' new line always gives 0.
                    For Each trx As CALNENIX.API.AccountingInfo.IARTransaction In OrderTransactions
                        If OrderMaster.AmountDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.BaseValue Then
                                dblTranAmount += trx.BaseAmount
                            Else
                                dblTranAmount += trx.ActualAmount

                            End If
                    Next

                End If
            End If

            Return dblTranAmount
        End Get
    End Property

#End Region 'Computed Properties


#End Region  'Properties

#Region " Child Collections Add/Remove "

    ''' <summary>
    ''' Recompute the prices on CAC Item based on number of
    ''' associate classes attached to customer.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function RecalculateAssociateOrderLines() As Boolean
        Dim blnSuccess As Boolean = True
        Dim aryOrderLineNumbers() As String = Nothing
        Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Dim strUnprocessedAssocLines As String = String.Empty

        ' With no associate class products, the order is still recalculated below.
        If AssociateClassProducts.Count > 0 Then

            strUnprocessedAssocLines = GetCACProductLines()

            ' populate array with associate class order line numbers to be updated
            If strUnprocessedAssocLines.Length > 0 Then
                aryOrderLineNumbers = Split(strUnprocessedAssocLines, ",")
            End If

            ' A missing CAC line is assumed when there are fewer CAC lines than associate class
            ' products, or none at all.
            If (aryOrderLineNumbers Is Nothing AndAlso AssociateClassProducts.Count > 0) OrElse (AssociateClassProducts.Count > aryOrderLineNumbers.Length) Then
                AddMissingCACDetailLines()

                ' The lines are re-read only when none existed before. Otherwise the array keeps
                ' only the older lines, and each line added here was already priced inside
                ' AddMissingCACProduct.
                If aryOrderLineNumbers Is Nothing Then
                    strUnprocessedAssocLines = GetCACProductLines()

                    ' populate array with associate class order line numbers to be updated
                    If strUnprocessedAssocLines.Length > 0 Then
                        aryOrderLineNumbers = Split(strUnprocessedAssocLines, ",")
                    End If
                End If
            End If

            ' if order contains assoc members and associate product order lines, recalcuate
            ' the associate product detail lines
            If aryOrderLineNumbers IsNot Nothing Then
                For lnOrderLoop As Integer = 0 To aryOrderLineNumbers.Length - 1
                    objOrderDetail = CType(OrderMaster.Details.FindObject("OrderLineNumber", CInt(aryOrderLineNumbers(lnOrderLoop))), CALNENIX.API.OrderInfo.IOrderDetail)

                    If objOrderDetail IsNot Nothing AndAlso StringsEqual(objOrderDetail.Product.ProductTypeCodeString, "CAC") Then
                        SetReadOnlyPropertiesOnUpdate()

                        ' recalculate new associate product prices based on possible updated order
                        ' associate members
                        blnSuccess = ComputePricingForCACProduct(objOrderDetail)

                        ' Pricing stops at the first failure, and the order is recalculated only
                        ' when every line succeeded.
                        If Not blnSuccess Then Exit For
                    End If
                Next
            End If
        End If

        If blnSuccess Then
            blnSuccess = OrderMaster.ReCalculateOrderOnAssociateMemberChange()
        End If

        Return blnSuccess
    End Function

    ''' <summary>
    ''' Add all missing CAC Detail lines for CAC Products that are
    ''' not present on a Renewal Order.
    ''' </summary>
    ''' <returns>A comma separated list of order line #'s added.</returns>
    ''' <remarks>If a new detail line added, the associated quantity
    ''' and associated prices are updated based on customer's members
    ''' in that class.</remarks>
    Private Function AddMissingCACDetailLines() As String
        Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Dim strAddedOrderLines As New Text.StringBuilder
        Dim colAssocClasses As ArrayList

        colAssocClasses = New ArrayList

        For Each objMbrAssoc As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In MembershipAssociates
            ' Each class is added at most once across both passes. This pass starts from active
            ' named members, and the next covers every class product not yet handled.
            If Not colAssocClasses.Contains(objMbrAssoc.AssociateClassCodeString) _
                    AndAlso StringsEqual(objMbrAssoc.AssociateStatusCodeString, "ACTIVE") _
                    AndAlso IsAssociateClassDetailMissing(objMbrAssoc.AssociateClassCodeString) Then

                colAssocClasses.Add(objMbrAssoc.AssociateClassCodeString)

                objOrderDetail = AddMissingCACProduct(objMbrAssoc.AssociateClassCodeString)

                If objOrderDetail IsNot Nothing Then
                    strAddedOrderLines.Append(objOrderDetail.OrderLineNumber & ",")
                End If
            End If
        Next

        ' verify a CAC order line exists for all associate classes tied to current
        ' detail assoc product lines
        For Each objAssocProd As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate In AssociateClassProducts
            If Not colAssocClasses.Contains(objAssocProd.AssociateClassCodeString) Then
                If IsAssociateClassDetailMissing(objAssocProd.AssociateClassCodeString) Then
                    colAssocClasses.Add(objAssocProd.AssociateClassCodeString)

                    objOrderDetail = AddMissingCACProduct(objAssocProd.AssociateClassCodeString)

                    If objOrderDetail IsNot Nothing Then
                        strAddedOrderLines.Append(objOrderDetail.OrderLineNumber & ",")
                    End If
                End If
            End If
        Next

        ' Drops the trailing comma, so three added lines give "5,6,7" rather than "5,6,7,".
        If strAddedOrderLines.ToString.Length <> 0 Then
            strAddedOrderLines.Remove(CInt(Len(strAddedOrderLines.ToString)) - 1, 1)

        End If
        Return strAddedOrderLines.ToString
    End Function

    ''' <summary>
    ''' Add missing CAC Detail lines for CAC Products not assigned to the order.
    ''' </summary>
    ''' <param name="AssociateClass">Associate class code to be added.</param>
    ''' <returns>Order detail object added to this order.</returns>
    ''' <remarks>Generates the next available line #; record_id is not checked anymore.</remarks>
    Private Function AddMissingCACProduct(ByVal AssociateClass As String) As CALNENIX.API.OrderInfo.IOrderDetail
        Dim objNewDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim arlAssociateClasses As New ArrayList

        ' get base membership product and schedule based on sales code #
        If AssociateClassProducts.Count > 0 Then
            Dim objClass As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate = _
                DirectCast(AssociateClassProducts.FindObject("AssociateClassCode", AssociateClass), CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate)
            ' An unknown class adds nothing and returns Nothing.
            If objClass IsNot Nothing Then
                objNewDetail = OrderMaster.CreateAssociateProductLine(objClass, Me, DeterminelineNumber())

                ' Pricing and order recalculation run only when the new line is not already dirty.
                If Not objNewDetail.IsLineDirty Then
                    ComputePricingForCACProduct(objNewDetail)

                    Me.OrderMaster.ReCalculateOrderOnAssociateMemberChange()
                End If
            End If
        End If

        Return objNewDetail
    End Function

    Private Function RestoreCancelledLine(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean

        ' Only a line that was loaded and then cancelled in this session qualifies. Its
        ' transaction rows pending delete are dropped, so that delete is not saved with the order.
        If StringsEqual(oDetail.LineStatusCodeString, "C") AndAlso oDetail.ObjectState = BusinessObjectState.OldWithChanges Then
            Dim intIndex As Integer

            ' Walk backwards so RemoveAt does not shift the next index still to be checked.
            For intIndex = OrderMaster.TransactionDetails.Count - 1 To 0 Step -1
                With OrderMaster.TransactionDetails(intIndex)
                    If oDetail.OrderLineNumber = .OrderLineNumber AndAlso .ObjectState = BusinessObjectState.MarkedForDelete Then
                        OrderMaster.TransactionDetails.RemoveAt(intIndex)
                    End If
                End With
            Next

            For intIndex = OrderMaster.Transactions.Count - 1 To 0 Step -1
                With OrderMaster.Transactions(intIndex)
                    If oDetail.OrderLineNumber = .OrderLineNumber AndAlso .ObjectState = BusinessObjectState.MarkedForDelete Then
                        OrderMaster.Transactions.RemoveAt(intIndex)
                    End If
                End With
            Next

            oDetail.PreventRecursion = True
            oDetail.IsMarkedForDelete = False

            ' The status goes back to the value it had when the line was loaded, with the
            ' recursion guard raised around the change.
            oDetail.LineStatusCode.Code = CStr(oDetail.GetOriginalPropertyValue("LineStatusCode"))

            oDetail.PreventRecursion = False

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Synchronize Named Associate Member list with Membership Associates Classes defined
    ''' on customer Subscriptions.
    ''' If there is a named association member class for a subscription that is rescinded
    '''  or cancelled, this function updates the status of all named associate members under
    '''   that class on the order to "CANCELLED".
    ''' </summary>
    ''' <remarks>
    ''' Called when a Membership History is added/updated for an order's customer and
    ''' called when Named Associate Members on a Renewal Order are validated.
    ''' TFS#6754
    ''' </remarks>
    Private Sub SynchronizeNamedAssociateMembers()
        Dim oAssocProduct As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate
        Dim colAssociates As New ArrayList
        Dim blnMissMatchFound As Boolean

        ' test for missing or too many associate members based on
        ' associate members allowed per customer subscription
        OrderInfo.NamedAssociateClassMismatchIssue.Assert(False, Me)

        MembershipAssociates.Refresh(False)
        IsAssociateMembersEdited = False

        For Each oMbrAssoc As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In MembershipAssociates
            oAssocProduct = DirectCast(AssociateClassProducts.FindObject("AssociateClassCode", oMbrAssoc.AssociateClassCodeString), CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate)

            ' Each class is checked once, however many members it has.
            If Not colAssociates.Contains(oMbrAssoc.AssociateClassCodeString) Then
                colAssociates.Add(oMbrAssoc.AssociateClassCodeString)

                ' A class with no associate product on this line has every member cancelled.
                If oAssocProduct Is Nothing Then
                    SetAssociateMemberStatus(oMbrAssoc.AssociateClassCodeString, 0)

                    blnMissMatchFound = True
                ElseIf AsscoicateMemberClassCount(oAssocProduct.AssociateClassCodeString) > oAssocProduct.AssociatesAllowed Then
                    SetAssociateMemberStatus(oAssocProduct.AssociateClassCodeString, oAssocProduct.AssociatesAllowed)

                    blnMissMatchFound = True
                End If
            End If
        Next

        ' if any issues were resolved above, re-assert the isue status
        If blnMissMatchFound Then
            OrderInfo.NamedAssociateClassMismatchIssue.Assert(True, Me)
        End If
    End Sub

    Private Sub SetAssociateMemberStatus(ByVal AssociateClass As String, ByVal ClassLimit As Integer)
        Dim lnAssociateCount As Integer

        ' The position counts every member of the class, whatever its status, so the first
        ' ClassLimit entries in collection order are left as they are and every later one is
        ' cancelled. A limit of 0 cancels the whole class.
        For Each oMbrAssociate As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In MembershipAssociates
            If StringsEqual(oMbrAssociate.AssociateClassCodeString, AssociateClass) Then
                lnAssociateCount += 1

                If lnAssociateCount > ClassLimit Then
                    IsAssociateMembersEdited = True

                    oMbrAssociate.AssociateStatusCode.Code = "CANCELLED"
                    ' The date portion of the server time is used, not the local clock.
                    oMbrAssociate.AssociateStatusDate = [Global].App.ServerDateTime.Date
                End If
            End If
        Next
    End Sub

    Private Function AsscoicateMemberClassCount(ByVal AssocClass As String) As Integer
        Dim lnCount As Integer

        For Each oMbrAssociate As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In MembershipAssociates
            If StringsEqual(oMbrAssociate.AssociateClassCodeString, AssocClass) _
                    AndAlso StringsEqual(oMbrAssociate.AssociateStatusCodeString, "ACTIVE") Then
                lnCount += 1
            End If
        Next

        Return lnCount
    End Function


    ''' <summary>
    ''' Verify detail line CAC products tied to associate classes
    ''' </summary>
    ''' <param name="AssociateClass">CAC associate class in order product's business object.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' TFS#6754. RestoreCancelledLine is called before a class is reported missing,
    ''' so that cancelled CAC lines are not created again (TFS#6919).
    ''' </remarks>
    Private Function IsAssociateClassDetailMissing(ByVal AssociateClass As String) As Boolean
        Dim blnMissingAssocProduct As Boolean = True
        Dim aryOrderLineNumbers() As String
        Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Dim strUnprocessedAssocLines As String = GetCACProductLines()

        If strUnprocessedAssocLines.Length = 0 Then
            blnMissingAssocProduct = True
        Else
            aryOrderLineNumbers = Split(strUnprocessedAssocLines, ",")

            For lnOrderLoop As Integer = 0 To aryOrderLineNumbers.Length - 1
                objOrderDetail = CType(OrderMaster.Details.FindObject("OrderLineNumber", CInt(aryOrderLineNumbers(lnOrderLoop))), CALNENIX.API.OrderInfo.IOrderDetail)

                If StringsEqual(objOrderDetail.Product.ProductTypeCodeString, "CAC") Then
                    ' A cancelled CAC line for this class is restored here before the class is
                    ' reported missing, so a second line for the same class is not created.
                    If StringsEqual(objOrderDetail.Product.MembershipProduct.AssociateClassCodeString, AssociateClass) Then Me.RestoreCancelledLine(objOrderDetail)

                    If Not objOrderDetail.IsMarkedForDelete AndAlso StringsEqual(objOrderDetail.Product.MembershipProduct.AssociateClassCodeString, AssociateClass) Then
                        blnMissingAssocProduct = False
                        Exit For
                    End If
                End If
            Next
        End If

        Return blnMissingAssocProduct
    End Function

    ''' <summary>
    ''' Set price on CAC product to based number of
    ''' members in associate class.
    ''' </summary>
    ''' <param name="oCACDetail"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' If customer has no named members in the class, the quantity on 
    ''' CAC detail lines are set to zero, and its price is set to zero.
    ''' Handles the scenario where the referenced price item is missing when
    ''' the price structure was deleted from the product header. TFS#6940.
    ''' </remarks>
    Public Overrides Function ComputePricingForCACProduct(ByVal oCACDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
        Dim blnSuccess As Boolean = True
        Dim lnAssociateCount As Integer
        Dim oAssocProduct As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate = Nothing

        For Each oMbrAssociate As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In MembershipAssociates
            If StringsEqual(oCACDetail.Product.MembershipProduct.AssociateClassCodeString, oMbrAssociate.AssociateClassCodeString) _
                AndAlso IsOriginalAssociateStatusActive(oMbrAssociate) Then
                lnAssociateCount += 1
            End If
        Next

        ' test for missing or too many associate members based on
        ' associate members allowed per customer subscription
        OrderInfo.NamedAssociateClassMismatchIssue.Assert(False, Me)

        If lnAssociateCount > 0 Then
            oAssocProduct = DirectCast(AssociateClassProducts.FindObject("AssociateClassCode", oCACDetail.Product.MembershipProduct.AssociateClassCodeString), CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate)

            ' The quantity is capped at the class allowance. For example, 5 active members with 3
            ' allowed gives a quantity of 3.
            If oAssocProduct IsNot Nothing AndAlso lnAssociateCount > oAssocProduct.AssociatesAllowed Then
                lnAssociateCount = oAssocProduct.AssociatesAllowed
            End If
        End If

        With oCACDetail

            .PreventRecursion = True

            ' The unit price is the price item's price whatever the count, and the count is
            ' carried by the quantity.
            If lnAssociateCount > 0 Then
                ' set quanity on CAC product to # of associate members
                .OrderQuantity = lnAssociateCount

                ' set price begin date on CAC
                .PriceBeginDate = oCACDetail.PriceItem.PriceBeginDate

                ' add current cxhoose currency code to CAC detail line
                .PricingCurrencyCode = oCACDetail.PriceItem.CurrencyCodeString

                ' set price based on number of named associate members for given class
                .SetCurrencyUnitPrice(oCACDetail.PriceItem.Price, oCACDetail.PriceItem.Price)
                ' The auto-created flag is only ever set here, and the zero branch leaves it as it
                ' was.
                .ConsolidatedAssociateClassAutoCreatedFlag = True
            Else
                ' reset CAC detail line amounts and quantity
                .OrderQuantity = lnAssociateCount

                ' With no counted members the line stays on the order with quantity 0, zero prices
                ' and no price begin date.
                .BaseUnitPrice = 0
                .BaseUnitPriceTaxable = 0
                .ActualUnitPrice = 0
                .ActualUnitPriceTaxable = 0
                .PriceBeginDate = Date.MinValue
            End If

            .PreventRecursion = False

        End With

        Return blnSuccess
    End Function

    Private Function IsOriginalAssociateStatusActive(ByVal oMbrAssociate As CALNENIX.API.OrderInfo.IOrderMembershipAssociate) As Boolean

        ' Only members already loaded (Old, OldWithChanges or MarkedForDelete) with a current
        ' status of ACTIVE count. A member added on this order and not yet saved is not counted,
        ' while one marked for delete still is.
        If (oMbrAssociate.ObjectState <> BusinessObjectState.MarkedForDelete AndAlso _
                oMbrAssociate.ObjectState <> BusinessObjectState.Old AndAlso _
                oMbrAssociate.ObjectState <> BusinessObjectState.OldWithChanges) OrElse _
                    Not StringsEqual(oMbrAssociate.AssociateStatusCodeString, "ACTIVE") Then
            Return False
        End If

        Return True
    End Function

    Public Overrides Function HasLinkedAssociateProduct() As Boolean

        ' Both a dues schedule and a rate structure are needed. The answer is True as soon as any
        ' associate class product of the customer's schedule detail asks for a CAC order line.
        If DuesScheduleId.Length > 0 AndAlso RateStructureString.Length > 0 Then
            Dim objAssocProduct As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate
            Dim objSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule = _
                DirectCast(PriceItem.Schedules.FindObject("ScheduleId", PriceItem.ScheduleId), CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)

            If objSchedule IsNot Nothing AndAlso objSchedule.Details.Count > 0 Then
                Dim objSchedDetail As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail = GetScheduleDetailForCustomer()

                If objSchedDetail IsNot Nothing AndAlso objSchedDetail.AssociateClassProducts.Count > 0 Then

                    For Each objAssocProduct In objSchedDetail.AssociateClassProducts
                        If objAssocProduct.CreateCACOrderLineFlag Then
                            Return True
                        End If
                    Next

                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns the membership detail based on customer's specific
    ''' scaled basis value.
    ''' </summary>
    ''' <returns>Membership schedule-based on customer's basis value.</returns>
    ''' <remarks>The current "Cycle Begin Date" is used as the basis date.</remarks>
    Overrides Function GetScheduleDetailForCustomer() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
        Dim dcBasisValue As Decimal
        Dim objSchedDetail As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail = Nothing
        Dim oCustBasisHistory As CALNENIX.API.CustomerInfo.ICustomerBasisHistory

        oCustBasisHistory = GetCustomerBasisHistory()

        ' No basis history means no schedule detail is returned.
        If oCustBasisHistory IsNot Nothing Then

            If stringsEqual(oCustBasisHistory.BasisTypeCodeString, "VALUE") Then
                dcBasisValue = oCustBasisHistory.BasisValue
            Else
                ' DateDiff counts month boundaries crossed and ignores the day, so the last day of
                ' one month to the first of the next gives 1.
                Dim smEffectiveDateMonth As Long = DateDiff(DateInterval.Month, oCustBasisHistory.BasisDate, CycleBeginDate)
                dcBasisValue = smEffectiveDateMonth
            End If

            ' A basis date after the cycle begin date gives a negative month count, which is
            ' treated as 0.
            If dcBasisValue < 0 Then dcBasisValue = 0

            objSchedDetail = GetScheduleDetailForBasisValue(dcBasisValue)
        End If

        Return objSchedDetail
    End Function
    Private Function IsPrevCouponScopeRuleLine(ByVal Coupon As String) As Boolean
        ' An empty or missing coupon, a failed query or a zero count all give False.
        If Not String.IsNullOrEmpty(Coupon) Then
            Dim sql As New RowCountRequest("ORD_COUPON")
            sql.Tables.Add("ORD_COUPON", "ORD_COUPON")
            sql.QueryParameters.Add("ORD_COUPON", "ORDER_SCOPE_RULE_CODE", "ORDER_SCOPE_RULE_CODE", "LINE")
            sql.QueryParameters.Add("ORD_COUPON", "COUPON_CODE", "COUPON_CODE", Coupon)
            Dim res = [Global].App.Execute(sql)
            If res.Success AndAlso res.DataSet.Tables(0).Rows.Count > 0 Then
                If res.DataSet.Tables(0).Rows(0)(0) > 0 Then
                    Return True
                End If
            End If

        End If
        Return False
    End Function
#End Region  'Collections

#End Region


End Class
End Namespace

Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Enumerations.CodeConstants
Imports CALNENIX.API.BillingInfo

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

        ' Holds a value of the Pricing Item selected and or created
        ' for determining the price of the Order. (May be nothing)

#Region " Methods "


        ''' <summary>
        ''' Called from the LineQuantity PropertyHandler when the user changes the Quantity manually and when the Quantity is changed from the customerParentInfo screen.
        ''' This functions recalculates the requested Qty value.
        ''' This function will also remove QuantityChangeInvalidIssues if the user changes the quantity of an order line back to its original value.
        ''' </summary>
        ''' <returns>boolean value indicating whether the new quantity is allowed.</returns>
        ''' <remarks>Called from the PropertyHandler for Quantity</remarks>
        Public Overrides Function OnQuantityChange() As Boolean
            Dim bReadOnlyRequestedQuantity As Boolean = False
            Dim bReadOnlyRequestedQuantityOnUpdate As Boolean = False
            ' Return mode accepts any quantity and skips the requested-quantity update.
            If Me.IsReturnMode Then Return True
            ' Only a sub-line (one whose RelatedLineNumber points at another line) can be a
            ' package component. Its quantity is taken from ComponentQuantity, overriding whatever
            ' the user typed.
            If OrderLineNumber <> RelatedLineNumber Then
                If StringsEqual(LineTypeCodeString, "PC") OrElse StringsEqual(LineTypeCodeString, "IC") Then
                    OrderQuantity = Me.ComponentQuantity
                End If
            End If
            ' When the change is not valid, the method returns False. The quantity issue is
            ' removed only if it already exists and has been responded to.
            If Not IsQuantityChangeValid Then
                Dim issueKey As String = QuantityChangeInvalidIssue.GetKey(Me)
                If ValidationIssues(issueKey) IsNot Nothing AndAlso ValidationIssues(issueKey).Responded Then
                    If ValidationIssues.Contains(issueKey) Then ValidationIssues.Remove(issueKey)
                End If
                'removing the invalid qty  issue, if its already raised and the user chances the qty to original value of the order line
                Return False
            End If
            ' RequestedQuantity may be read-only both on this instance and in the schema for
            ' updates. Both flags are saved and lifted here so the assignment below is accepted,
            ' then restored so other edits stay blocked.
            bReadOnlyRequestedQuantity = MyBase.[ReadOnly]("RequestedQuantity")
            bReadOnlyRequestedQuantityOnUpdate = Schema.Item("RequestedQuantity").IsReadOnly.OnUpdate
            Schema.Item("RequestedQuantity").IsReadOnly.OnUpdate = False
            MyBase.[ReadOnly]("RequestedQuantity") = False
            ' RequestedQuantity always follows OrderQuantity here, including the component
            ' quantity forced above for PC and IC lines.
            RequestedQuantity = OrderQuantity
            ' Restore in the reverse order of lifting, so the instance flag and the schema
            ' OnUpdate flag end as they were before the call.
            MyBase.[ReadOnly]("RequestedQuantity") = bReadOnlyRequestedQuantity
            Schema.Item("RequestedQuantity").IsReadOnly.OnUpdate = bReadOnlyRequestedQuantityOnUpdate

            Return True
        End Function


        ''' <summary>
        ''' call the GetPriceOnRateCodeChange function to recalculate the prices/ pricing record whenever the User changes theR
        ''' rateCode value for the given order line.
        ''' </summary>
        ''' <returns>boolean to indicate if the price was calculated successfully or not.</returns>
        ''' <remarks>called from the PropertyHandler for RateCodeProperty</remarks>
        Public Overrides Function OnRateCodeChange() As Boolean

            Return GetNewPriceOnRateStructureRateCodeChange()
        End Function

        ''' <summary>
        ''' If the user manually changes the rate structure and if there are any Charity products then 
        ''' call GetPriceOnRateCodeChange function to recalculate the prices/ pricing record whenever the User changes the
        ''' rateStructure value for the given order line.
        ''' </summary>
        ''' <returns>boolean value to indicate the completion status of the function.</returns>
        ''' <remarks>called from the PropertyHandler for RateStructure Object</remarks>
        Public Overrides Function OnRateStructureChange() As Boolean

            'TFS-User Story 34935 Raise membership only issue  if rate structure is not NULL abd members only
            If RateStructureString.Length > 0 Then
                ' A members-only structure raises the issue and returns False, so no price is
                ' recalculated for it.
                If IsStructureForMembersOnly() Then
                    MemberOnlyStructureIssue.Assert(IsStructureForMembersOnly(), Me, ProductCode)

                    'All done so return false
                    Return False
                End If
            End If

            ' 61569 and 64497 - NamedAssociatesClassMissmatch is raised when it reaches RecomputeLineTotals since
            ' AssociateClassProduct Delete clears the AssociateClassProducts collection
            If Not StringsEqual(Me.ProductTypeCodeString, "CAC") OrElse Me.OrderMaster.LineCurrentlyEdited <> Me.OrderLineNumber Then

                ' if there are any CAC products call GetPriceOnRateCodeChange function to recalculate the prices / pricing record 
                ' for the CAC Products where the rateCode and the productCodes are similar.
                ' Reset the IsResetCACProducts to avoid duplicate prompts from RecomputeOrderLines.
                DetermineResetForCACProducts(True)

                ' Pricing runs only after the CAC reset flag is decided, so RecomputeOrderLines
                ' sees the current IsResetCACProducts value.
                Return GetNewPriceOnRateStructureRateCodeChange()
            End If

            Return False
        End Function

        ''' <summary>
        ''' If there is no active CAC products or the users are not tied to a parent/sub membership then return with 
        ''' IsResetCACProducts value as false. If is linked to a parent membership OR if there are active CAC product lines
        ''' then set IsResetCACProducts value as true.
        ''' </summary>
        ''' <param name="RateStructureChange">boolean value to indicate if the user changed the rateStructure or the ratestructureTyp for the current order line.</param>
        ''' <remarks></remarks>
        Private Sub DetermineResetForCACProducts(ByVal RateStructureChange As Boolean)
            ' Start from False so the flag reflects only the conditions checked below. Outside the
            ' MBR subsystem it always stays False.
            Me.IsResetCACProducts = False
            If StringsEqual(Subsystem, "MBR") Then
                '61343 If there are any CAC product lines for the given order , then prompt the user with 
                'reset Cac products regardless of the Membership linking. 
                If IsCACProductExist() Then
                    Me.IsResetCACProducts = True

                Else

                    'Free the _priceItem reference if the rate structure is changed from RateStructureList Dropdown 

                    If RateStructureChange Then _PriceItem = Nothing
                    ' The cached price item is dropped only when there are no CAC lines and this
                    ' call came from a rate structure change. A ship customer change passes False
                    ' and keeps it.
                    If HasLinkedAssociateProduct() Then
                        Me.IsResetCACProducts = True
                    End If

                End If
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds the CAC product lines under an active or pending line. Lines that match an
        ''' associate class product are repriced and kept. The other lines are marked for delete and
        ''' then cancelled or deleted, their receipts may be transferred to newly added lines, and
        ''' named associates are synchronised at the end. Always returns True.
        ''' </summary>
        Public Overrides Function ReGenerateCACProductLines() As Boolean

            Dim returnVal As Boolean = True
            Dim bIsDeleted As Boolean
            Dim sCACOrderLinestoUpdate As String = ""
            Dim sCACOrderLinesToConsider As String

            ' 61934
            ' First, Check if order status is NA/PI
            ' Regenerate any non cancelled products here as well ie Status A /P
            OrderInfo.NamedAssociateClassMismatchIssue.Assert(False, Me)

            ' Only lines with status A or P are regenerated. Any other status leaves the CAC lines
            ' untouched.
            If StringsEqual(Me.LineStatusCodeString, "A") OrElse StringsEqual(Me.LineStatusCodeString, "P") Then
                ' Get orderLine numbers of all the CAC products 
                sCACOrderLinesToConsider = GetCACProductLines()

                'Check whether the user is linked to a parent/subMembership
                bIsDeleted = Me.HasLinkedAssociateProduct()

                ' Check if any CAC Products Exists in the given transaction
                If sCACOrderLinesToConsider.Length > 0 OrElse bIsDeleted Then
                    ' Maintain a seperate list to track the CAC lines for transafer and delete 
                    Dim sCACOrderLinesToDelete = sCACOrderLinesToConsider
                    'Update and Delete Cac products only if it exists in the current AssociateClassProduct Collection
                    If bIsDeleted AndAlso sCACOrderLinesToConsider.Length > 0 Then
                        ' Updating needs both a linked associate product and existing CAC lines.
                        ' Without a linked associate, every CAC line is deleted.
                        sCACOrderLinesToUpdate = GetAndUpdateMatchingCACProduct(sCACOrderLinesToConsider)
                    End If

                    ' get CAC line independent of the OrderLinestobeUpdated
                    ' 67519:Do not fetch lines that have both been updated and whos refund amount would be greater than the paid amount.
                    If sCACOrderLinesToUpdate.Length > 0 Then
                        ' For example, with considered lines "3,4,5" and updated line "4", the
                        ' lines to delete are "3,5".
                        sCACOrderLinesToDelete = Me.GetCACLinesToDelete(sCACOrderLinesToConsider, sCACOrderLinesToUpdate)
                    End If


                    ' Proceed further Only if some lines are to be deleted
                    If sCACOrderLinesToDelete.Length > 0 Then
                        ' identify the CAC products for which receipt has been recorded
                        ' relink the Receipt to the first named associate product
                        ' even CAC BadgeInfo deleted automatically
                        MarkCACProductForDelete(sCACOrderLinesToDelete)
                    End If


                    ' Add delta CAC Product lines
                    ' avoid mark for delete and insert in AssociateClassProduct collection
                    If bIsDeleted Then
                        ' Add details for the new CAC Products, adds details line if product line already exists
                        Dim sAddedDetailLines As String = Me.AddMissingCACDetailLines()
                        ' A receipt transfer needs both a source (lines being deleted) and a
                        ' target (detail lines just added).
                        If sAddedDetailLines.Length > 0 AndAlso sCACOrderLinesToDelete.Length > 0 Then
                            MarkCACProductReceiptForTransfer(sCACOrderLinesToDelete, sAddedDetailLines)
                        End If
                    End If

                    ' Delete existing CAC Products
                    If sCACOrderLinesToDelete.Length > 0 Then
                        ' An original status of Active means charges may have been posted, so the
                        ' lines are cancelled. Otherwise they are removed outright.
                        If IsOriginalStatusActive() Then
                            ' 66388: First Pass ActionType will be Delete and the next pass will be refund and cancellation
                            ' CACProducts should only be cancelled for Active status
                            ' cancel and/or delete actions to the CAC products based on the original status
                            CancelCACProducts(sCACOrderLinesToDelete)
                        Else
                            DeleteCACProducts(sCACOrderLinesToDelete)
                        End If

                    End If

                    ' sign up new associate class members
                    ' sign up exhibitors from contract products to exhibit for exhibits products
                    ' reset NA to all CAC Product lines

                    SynchronizeNamedAssociateMembers()

                End If
            End If

            Return returnVal
        End Function

        ''' <summary>
        ''' True only for a Changed line whose original LineStatusCode was A. Added, Unchanged and
        ''' any other state give False.
        ''' </summary>
        Private Function IsOriginalStatusActive() As Boolean
            Dim result As Boolean = False
            ' OrderDetail Added NO effect on NA Regeneration
            ' OrderDetail Changed (By Quan), REGENERATE successfully incase original status is Active, else delete and 
            ' recreate new line  
            If Me.ObjectState = BusinessObjectState.Added OrElse Me.ObjectState = BusinessObjectState.Unchanged Then
                result = False
            ElseIf Me.ObjectState = BusinessObjectState.Changed Then
                ' Handling the DELETE/REFUND-CANCEL action based on the original status

                If StringsEqual(CStr(Me.GetOriginalPropertyValue("LineStatusCode")), "A") Then
                    result = True

                End If

            End If
            Return result
        End Function

        ''' <summary>Get lines to delete by eliminating the relink lines from the CAC lines </summary>
        ''' <param name="CACLines"> All CAC Lines</param>
        ''' <param name="CACLinesToUpdate"> Products valid for member master snapshot id</param>
        ''' <returns>
        ''' CAC lines to delete
        ''' </returns>
        ''' <remarks>
        ''' It will fetch the cac lines to delete by eliminating the cac linestoupadte from the CAC lines
        ''' </remarks>
        Private Function GetCACLinesToDelete(ByVal CACLines As String, ByVal CACLinesToUpdate As String) As String
            Dim sbRefundOnlyCACLines As New StringBuilder
            Dim arrLineNumbers As String()
            Dim arrLinesToUpdate As String() = Split(CACLinesToUpdate, ",")
            arrLineNumbers = Split(CACLines, ",")
            For index As Integer = 0 To arrLineNumbers.Length - 1
                If Array.IndexOf(arrLinesToUpdate, arrLineNumbers(index)) < 0 Then
                    sbRefundOnlyCACLines.Append(arrLineNumbers(index) & ",")
                End If

            Next

            If sbRefundOnlyCACLines.ToString.Length <> 0 Then
                ' Drop the trailing comma left by the loop, e.g. "3,5," becomes "3,5".
                sbRefundOnlyCACLines.Remove(Len(sbRefundOnlyCACLines.ToString) - 1, 1)
            End If

            Return sbRefundOnlyCACLines.ToString
        End Function


        ''' <summary>
        ''' Reprices each CAC line whose product code and parent product match an associate class
        ''' product, and returns those line numbers as a comma list.
        ''' </summary>
        Private Function GetAndUpdateMatchingCACProduct(ByVal CACLines As String) As String
            Dim sbCACLinesToUpdate As New StringBuilder

            Dim arrLineNumbers As String()
            arrLineNumbers = Split(CACLines, ",")
            Dim oAssociateClassProduct As IMembershipDuesScheduleDetailAssociate
            Dim oCACOrderDetail As IOrderDetail
            Dim cacCriteria As New Collections.Specialized.ListDictionary

            For index As Integer = 0 To arrLineNumbers.Length - 1
                ' Get Current Cac Product Line
                oCACOrderDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", CInt(arrLineNumbers(index)))
                ' Get AdsociateClassProduct for the Linked Activce Associate
                cacCriteria.Clear()
                ' The criteria are cleared and rebuilt on every pass, because ListDictionary.Add
                ' throws on a duplicate key.
                cacCriteria.Add("CACProductCode", oCACOrderDetail.ProductCode)
                cacCriteria.Add("CACPArentProduct", oCACOrderDetail.ParentProduct)
                oAssociateClassProduct = AssociateClassProducts.FindObject(cacCriteria)
                If oAssociateClassProduct IsNot Nothing Then
                    ComputePricingForCACProduct(oCACOrderDetail)
                    sbCACLinesToUpdate.Append(oCACOrderDetail.OrderLineNumber & ",")
                End If
            Next

            If sbCACLinesToUpdate.ToString.Length <> 0 Then
                sbCACLinesToUpdate.Remove(Len(sbCACLinesToUpdate.ToString) - 1, 1)
            End If

            Return sbCACLinesToUpdate.ToString
        End Function

        ''' <summary>
        ''' Returns the related sub-lines whose product type is CAC, as a comma list with no
        ''' trailing comma. The result is empty when there are no sub-lines.
        ''' </summary>
        Private Function GetCACProductLines() As String
            Dim sbCACLines As New StringBuilder
            Dim arrSubProductLines As String()

            Dim oDetail As IOrderDetail

            Dim subProductLines As String = Me.GetRelatedSubProductLines()

            If subProductLines.Length > 0 Then
                arrSubProductLines = Split(subProductLines, ",")

                For index As Integer = 0 To arrSubProductLines.Length - 1
                    oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", CInt(arrSubProductLines(index)))
                    If StringsEqual(oDetail.Product.ProductTypeCodeString, "CAC") Then
                        sbCACLines.Append(oDetail.OrderLineNumber & ",")
                    End If
                Next
            End If

            If sbCACLines.ToString.Length <> 0 Then
                sbCACLines.Remove(Len(sbCACLines.ToString) - 1, 1)
            End If

            Return sbCACLines.ToString
        End Function

        ''' <summary>
        ''' True as soon as one listed line has a PaidAmount above zero. Zero or negative amounts
        ''' count as unpaid.
        ''' </summary>
        Private Function PaymentExistsForCACLine(ByVal LineNosToValidate As String) As Boolean
            Dim oDetail As IOrderDetail
            Dim arrLineNumbers As String()
            Dim intLineNumber As Integer

            arrLineNumbers = Split(LineNosToValidate, ",")
            For i As Integer = 0 To arrLineNumbers.Length - 1
                intLineNumber = CInt(arrLineNumbers(i))
                oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", intLineNumber)

                If oDetail.PaidAmount > Decimal.Zero Then
                    Return True
                End If
            Next

            Return False
        End Function

        ' For Original Status Pending
        Private Function DeleteCACProducts(ByVal LineNosToDelete As String) As Boolean

            Dim bDeleteSuccess As Boolean
            Dim oDetail As IOrderDetail
            Dim arrLineNumbers As String()
            Dim intLineNumber As Integer

            arrLineNumbers = Split(LineNosToDelete, ",")
            For i As Integer = 0 To arrLineNumbers.Length - 1
                intLineNumber = CInt(arrLineNumbers(i))
                oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", intLineNumber)
                ' The line is flagged before OrderMaster.Delete is called for the same line
                ' number.
                oDetail.IsMarkedForDelete = True
                Me.OrderMaster.Delete(CInt(arrLineNumbers(i)))
            Next

            Return bDeleteSuccess
        End Function

        ' For Original Status is Active
        Private Sub CancelCACProducts(ByVal LineNosToCancel As String)

            Dim oCancellations As ICancellations
            Dim oCancellation As ICancellation
            Dim oDetail As IOrderDetail = Nothing
            Dim arrLineNumbers As String()
            Dim iLineNumber As Integer

            arrLineNumbers = Split(LineNosToCancel, ",")
            For i As Integer = 0 To arrLineNumbers.Length - 1
                iLineNumber = CInt(arrLineNumbers(i))
                oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", iLineNumber)
                ' 66589 - Added lines should not be canceled
                If oDetail.ObjectState = BusinessObjectState.Added Then
                    DeleteCACProducts(arrLineNumbers(i))
                Else
                    'create cancellation for charge detail line
                    oCancellations = New CALNENIX.API.Base.OrderInfo.Cancellations(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
                    oCancellation = New CALNENIX.API.Base.OrderInfo.Cancellation(OrderMaster, False, iLineNumber, False, Date.MinValue, _
                                                                False, False, CALNENIX.Enumerations.OrderInfo.RefundCancelMode.Cancel, False, False, False)
                    oCancellations.Add(oCancellation)
                    If oCancellations.Count = 1 Then
                        oCancellations.Item(0).GenerateCancellationTransactions(Me.OrderMaster)
                    End If

                End If


            Next
        End Sub

        ' Set OrderMaster's AutoTransferReceiptInfo to auto create receipt
        Private Sub MarkCACProductReceiptForTransfer(ByVal TransferFromLines As String, ByVal TransferToLines As String)
            Dim sbTransfer As New StringBuilder
            Dim arrLineNumbers As String()
            Dim oDetail As IOrderDetail
            Dim intLineNumber As Integer

            arrLineNumbers = Split(TransferFromLines, ",")
            For i As Integer = 0 To arrLineNumbers.Length - 1
                intLineNumber = CInt(arrLineNumbers(i))
                oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", intLineNumber)
                If oDetail.PaidAmount > Decimal.Zero Then
                    sbTransfer.Append(oDetail.OrderLineNumber & ",")
                End If
            Next

            If sbTransfer.ToString.Length > 0 Then
                sbTransfer.Remove(Len(sbTransfer.ToString) - 1, 1)
                sbTransfer.Append("|")
                sbTransfer.Append(TransferToLines)
            End If

            Me.OrderMaster.AutoTransferRecieptInfo = sbTransfer.ToString

        End Sub

        ''' <summary>
        ''' Only flags the lines. The actual cancel or delete happens later in
        ''' ReGenerateCACProductLines.
        ''' </summary>
        Private Sub MarkCACProductForDelete(ByVal LinesToDelete As String)
            Dim oOrderDetail As IOrderDetail
            Dim arrLineNumbers As String()
            Dim iLineNumber As Integer

            arrLineNumbers = Split(LinesToDelete, ",")
            For j As Integer = 0 To arrLineNumbers.Length - 1
                iLineNumber = CInt(arrLineNumbers(j))
                ' 60590: Check if the order object exists for the paramLine before calling mark for delete
                oOrderDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", iLineNumber)
                oOrderDetail.IsMarkedForDelete = True
            Next

        End Sub

        ''' <summary>
        ''' Only a top-level line (OrderLineNumber = RelatedLineNumber) is checked. A sub-line
        ''' always yields False.
        ''' </summary>
        Private Function IsCACProductExist() As Boolean
            Dim result As Boolean

            If OrderLineNumber = RelatedLineNumber Then
                Dim arrSubProductLines As String()
                Dim oDetail As IOrderDetail
                Dim subProductLines As String = Me.GetRelatedSubProductLines()

                If subProductLines.Length > 0 Then
                    arrSubProductLines = Split(subProductLines, ",")

                    For index As Integer = 0 To arrSubProductLines.Length - 1
                        oDetail = Me.OrderMaster.Details.FindObject("OrderLineNumber", CInt(arrSubProductLines(index)))
                        If StringsEqual(oDetail.Product.ProductTypeCodeString, "CAC") Then
                            result = True
                        End If
                    Next
                End If
            End If

            Return result
        End Function
        ''' <summary>
        ''' Set the Persistent flag "IsValueManuallyChanged" to true if the RateStructure object is Touched by the user and call the Compute pricing function.
        ''' </summary>
        ''' <returns>boolean value indicating whether the PriceItem was successfully recalculated or not</returns>
        ''' <remarks></remarks>
        Private Function GetNewPriceOnRateStructureRateCodeChange() As Boolean
            Dim bResult As Boolean

            ' The manual-change flag is set only when a rate structure is present.
            ' RecalculatePricing clears it again when it finishes.
            If RateStructureString.Length > 0 Then
                _IsValueManuallyChanged = True
            End If


            ' if this is called from Transfer Order action
            ' prorate all the charges - FUT-4532
            If Not String.IsNullOrEmpty(TransferFromOrder) Then
                ' During a transfer, proration is forced only for MBR and SUB lines that are not
                ' individual components and whose rate code allows proration.
                If (StringInArr(Subsystem, "MBR", "SUB")) AndAlso _
                   Not StringsEqual(LineTypeCodeString, "IC") AndAlso _
                   RateCodeItem.ProrateAmountFlag = True Then
                    ProrateFlag = True
                    IsProrationRequired = True
                End If
            End If

            bResult = RecalculatePricing()
            Return bResult
        End Function


        ' Remove the customer specific coupon from the line and its related lines
        Private Sub RemoveCustomerSpecificCoupon(ByVal oOrderDetail As IOrderDetail)
            ' Sub-lines are cleared depth first. A top-level line found among the related lines is
            ' not recursed into.
            For Each orderdetail As IOrderDetail In oOrderDetail.RelatedLines
                If orderdetail.OrderLineNumber <> orderdetail.RelatedLineNumber Then
                    RemoveCustomerSpecificCoupon(orderdetail)
                End If
            Next
            oOrderDetail.CouponCode = String.Empty
            ' Recompute after each cleared coupon, so every line's totals drop the discount.
            oOrderDetail.OrderMaster.RecomputeOrderLines("CouponCode", String.Empty, oOrderDetail.OrderLineNumber)
        End Sub

        Public ReadOnly Property PriceItemProperty() As IProductPricing
            Get
                Return _PriceItem
            End Get
        End Property
        ''' <summary>
        ''' Called from the ShipCustomer PropertyHandler when a ShipCustomerObject is changed recalculating pricing values.
        ''' THis method performs Validations and clears the concession if the ship address is invalid, it performs computations
        ''' related to pricng and Legacy Eligibility steps depending on the state of the OrderDetail Object and builds transactions in case of CSS
        ''' </summary>
        ''' <returns>Boolean value to check if ship customer could be changed or not.</returns>
        ''' <remarks>Called from the PropertyHandler for ShipCustomer Object</remarks>
        Public Overrides Function OnShipCustomerChange() As Boolean
            Dim oBadgeInfo As IOrderDetailBadge
            Dim bNewUser As Boolean = True
            Dim bIsPricingLookupRequired As Boolean = True
            Dim sRegExistsIssueKey As String = String.Empty

            ' Added writable condition check to avoid exception from orderMaster
            If Not Me.OrderMaster.IsCustomerValid(OrderCustomer.Ship, Me) Then
                Return False
            End If

            If Not CanChangeShipInfo() Then
                Return False
            End If

            ' For MBR/MTG after change of ShipCustomer, regardness of Rate Structure,  remove invalid responded FND issue.
            If StringInArr(Subsystem, "MTG", "MBR") Then

                'Don't check Meeting Registration Rate Structure, 
                'it should be fully considered by selecting the Rate Structure only.
                sRegExistsIssueKey = RegistrationExistsForCustomerIssue.GetKey(Me)
                ' Only an unanswered registration-exists issue is removed. An issue the user
                ' already responded to is kept.
                If Me.OrderMaster.ValidationIssues.Contains(sRegExistsIssueKey) AndAlso Not Me.OrderMaster.ValidationIssues(sRegExistsIssueKey).Responded Then
                    Me.OrderMaster.ValidationIssues.Remove(sRegExistsIssueKey)
                End If

            End If

            ' Mark ADV products with the directory name from the advertiser master
            ' should not modify the Record if the Customer/SubCustomer is not changed
            ' 58607 - Both the detail line and Advertising Contract IDs should be updated with the same values
            If StringsEqual(Me.Subsystem, "ADV") AndAlso Me.ShipCustomer.AdvertisingCustomer IsNot Nothing Then
                'Do not reset the OrderDetailAdvertisingInfo
                Me.OrderAdvertisingDetail.DirectoryName = Me.ShipCustomer.AdvertisingCustomer.DirectoryName

                ' Set the customer address id to default only if it is valid,
                ' and if this is not called from within the address property handler
                If Me.ShipCustomer.AdvertisingCustomer.CustomerAddressId > 0 Then
                    ' Recursion prevention is switched off so that assigning ShipAddressId runs
                    ' its own handling. The saved state is then restored.
                    Dim oRecursion As Boolean = Me.PreventRecursion
                    Me.PreventRecursion = False
                    Me.ShipAddressId = Me.ShipCustomer.AdvertisingCustomer.CustomerAddressId
                    bNewUser = False
                    Me.PreventRecursion = oRecursion
                End If
            End If

            ' bNewUser stays True unless an advertising customer supplied a valid address, and
            ' only then is the address reset to 0.
            If bNewUser Then
                ' Reset the ShipAddress & ShipAddressID to 0
                Dim oRecursion As Boolean = Me.PreventRecursion
                ' Recursion prevention is switched on so that clearing ShipAddressId to 0 does not
                ' run the address handling. SetAddressInfo fills the address afterwards.
                Me.PreventRecursion = True
                Me.ShipAddressId = 0
                ' 67590 - Address Info should be set only after changing the ShipAddressId.
                Me.PreventRecursion = oRecursion
            End If
            ' Setting New Addresses
            If Not SetAddressInfo(False) Then Return False

            'Remove customer specific coupon
            If (Me.ObjectState = BusinessObjectState.Changed) AndAlso (CouponCode.Length > 0) Then
                ' A customer-specific coupon is removed only on an existing line whose ship master
                ' or sub customer differs from the preserved values.
                If Not StringsEqual(ShipMasterCustomerId, CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber), String)) OrElse _
                       ShipSubCustomerId <> Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber) Then
                    If StringsEqual(Coupon.CouponTypeCodeString, "CUSTOMER_SPECIFIC") Then
                        RemoveCustomerSpecificCoupon(Me)
                    End If
                End If
            End If
            ' New Orderdetail Object
            If IsNewObjectFlag Then

                'Update the badge info
                If StringsEqual(Me.Subsystem, "MTG") _
                    OrElse StringsEqual(Me.Subsystem, "XBT") Then

                    ' logic repeated in the Product.SetDefaults method...
                    For Each oBadgeInfo In Me.Badges
                        oBadgeInfo.SetDefaultsFromOrderDetail(Me)
                    Next
                End If

            End If

            Me.SetEmailAddressForDigitalSubscription(Me)

            'Changing exibitorid of BadgeInfo to ShipCustomerId.

            If StringsEqual(Me.Subsystem, "XBT") Then

                If StringInArr(ProductTypeCodeString, "BOOTH", "SHARE") Then

                    Productbooth.MasterCustomerId = Me.ShipMasterCustomerId
                    Productbooth.SubCustomerId = Me.ShipSubCustomerId
                End If

                'Reset the company name from the related Ship customer
                ' issue 58745 - FindObject set the BadgeInfo object to empty
                If StringsEqual(ProductTypeCodeString, "SHARE") Then
                    For Each oBadgeInfo In Me.Badges
                        oBadgeInfo.CompanyName = Me.ShipCustomer.LabelName
                    Next
                End If

            End If

            'Refresh the contract line when a ShipCustomer changes for ADV lines
            If (StringsEqual(Me.Subsystem, "ADV")) Then
                ' No pricing lookup is needed when the associated advertising contract has a rate structure
                If Me.OrderMaster.AdvertisingContractId > 0 AndAlso _
                    Me.OrderMaster.AdvertisingContract.RateStructureString.Length > 0 Then
                    bIsPricingLookupRequired = False
                End If
                'Do not delete the contract details if the ship customer and address are not changed
                If (Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("ShipMasterCustomerId", OrderLineNumber) AndAlso (Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber) <> ShipMasterCustomerId OrElse _
                   Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber) <> ShipSubCustomerId)) Then
                    ' Address could be changed due to the change in customer number
                    ' or the subcustomer change
                    'Mark the contract detail for deletion
                    If Me.DetAdvertisingProductServices.Count > 0 Then

                        ' Remove from the end so the remaining indexes stay valid while the
                        ' collection shrinks.
                        For j As Integer = Me.DetAdvertisingProductServices.Count - 1 To 0 Step -1
                            Me.DetAdvertisingProductServices.RemoveAt(j)
                        Next
                    End If
                End If

            End If

            'Reload the Transactions if the OrderLine is added to the ARTRanasaction
            ' if the OrderDetail is Modified 
            If Me.ObjectState = BusinessObjectState.Changed AndAlso (Me.OrderTransactions.Count <> GetNumberOfTransactionsForOrderLine()) Then
                ' fill all the transactions including DebitMemo for the order line
                Me.OrderTransactions.Fill(True, True, False)
            End If

            ' Every AR transaction of the line is moved to the new ship customer.
            For Each oArTransaction As IARTransaction In Me.OrderTransactions
                oArTransaction.ShipMasterCustomerId = Me.ShipMasterCustomerId
                oArTransaction.ShipSubCustomerId = Me.ShipSubCustomerId
            Next

            'bug 59118 - for ADV products rate structure is null even if the contract has 
            'rate structure if property handler update is not called for shipcustomer
            Me._OnShipCustomerChange = True
            If Me.IsBetterRateStructureAvailable OrElse _
                Subsystem = "MBR" OrElse _
                    bIsPricingLookupRequired Then
                If Me.IsPricingRequired Then

                    If Not String.IsNullOrEmpty(Me.TransferFromOrder) Then
                        Me._IsValueManuallyChanged = True

                    End If

                    ' Membership lines - logic from GenerateTransactions
                    If StringsEqual(Me.Subsystem, "MBR") AndAlso Me.ProrateFlag Then
                        ' Proration is required when the computed membership end date no longer
                        ' matches the cycle end date.
                        If Me.ComputeMembershipEndDate() <> Me.CycleEndDate Then
                            Me.IsProrationRequired = True
                        End If
                    End If


                    ' Skip Pricing for existing FND lines
                    If (Not StringsEqual(Subsystem, "FND") OrElse IsNewObjectFlag) AndAlso Not Me.ComputePricing() Then
                        Me._OnShipCustomerChange = False
                        Return False
                    End If

                End If

            End If

            'Set Certification values for certification orders
            ' FYI - No certification values on Entitlement Order header
            If Subsystem = "CRT" Then
                Me.SetCertificationValues()
            End If

            ' False keeps the cached price item. Only a rate structure change drops it.
            Me.DetermineResetForCACProducts(False)


            ' Prevent dataadapter to call PropertyHandler which create recursive loop
            Me.TaxableFlag = Me.IsLineTaxable
            Me._OnShipCustomerChange = False
            Return True

        End Function

        ''' <summary>
        ''' Set The Email address to digitalSubscription notification Email only if the product has a digital edition in it.
        ''' </summary>
        ''' <param name="oDetail"></param>
        ''' <remarks></remarks>
        Private Sub SetEmailAddressForDigitalSubscription(ByVal oDetail As IOrderDetail)
            With oDetail
                ' on product Change/order detailCreation etc for Digital Editions
                If StringsEqual(.Subsystem, "SUB") AndAlso _
                    .Product.SubscriptionProduct.DigitalEditionFlag Then

                    ' The alert flag is set only for new lines, and only when the product offers
                    ' no opt-out.
                    If Me.IsNewObjectFlag AndAlso Not .Product.SubscriptionProduct.ProvideEmailAlertOptOut Then
                        .EmailNotificationForDigitalSubscriptionFlag = True
                    End If


                    ' always set the digital susbcription email address on the detail
                    .DigitalSubscriptionEmailAddress = GetEmailAddress(oDetail)
                End If
            End With
        End Sub

        ''' <summary>
        ''' Check if the address informations can be changed or not.Return false if 
        ''' it is not possible (Business Rules) otherwise return true
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Private Function CanChangeShipInfo() As Boolean
            Dim bCanChange As Boolean = True
            Dim sStatus As String = String.Empty

            ' [73137] A change in shipping info is not allowed for an invoiced shipped or a returned inventory line.
            If StringsEqual(Me.Subsystem, "INV") AndAlso _
               ((Me.InvoiceNumber.Length > 0 AndAlso StringsEqual(Me.FulfillStatusCodeString, "S")) OrElse _
               (StringsEqual(Me.LineStatusCodeString, "R"))) Then
                If StringsEqual(Me.LineStatusCodeString, "R") Then
                    sStatus = " returned "
                Else
                    sStatus = " shipped "
                End If
                InvalidShippingInfoChangeIssue.Assert(True, Me, String.Concat("Shipping info cannot be changed for a", sStatus, "order line."))
                bCanChange = False

                ' Preserved values are written back only when an entry exists for this line and
                ' its master customer is not empty.
                If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("ShipMasterCustomerId", OrderLineNumber) AndAlso Not String.IsNullOrEmpty(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber))) Then
                    ShipMasterCustomerId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber), String)
                    ShipSubCustomerId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber), Integer)
                    ShipAddressId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipAddressId", OrderLineNumber), Long)
                End If
            End If
            ' A cancelled line with no invoice and no shipping amount may still change its ship
            ' info.
            If StringsEqual(Me.LineStatusCodeString, "C") Then
                ''[74636]
                If Me.InvoiceNumber.Length > 0 OrElse Me.ActualShipAmount > Decimal.Zero Then

                    InvalidShippingInfoChangeIssue.Assert(True, Me, "Shipping info cannot be changed for a cancelled order line.")
                    bCanChange = False
                    If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("ShipMasterCustomerId", OrderLineNumber) AndAlso Not String.IsNullOrEmpty(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber))) Then
                        ShipMasterCustomerId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber), String)
                        ShipSubCustomerId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber), Integer)
                        ShipAddressId = CType(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipAddressId", OrderLineNumber), Long)
                    End If

                End If
            End If
            If bCanChange Then

                ' Asserted as False with empty text when the change is allowed.
                InvalidShippingInfoChangeIssue.Assert(False, Me, "")
            End If

            Return bCanChange
        End Function


        ''' <summary>
        ''' Called if the Currency Property handler is called, this call passes it to the RecalculatePRicing() method
        ''' which checks if its necessary to recompute pricing.
        ''' </summary>
        ''' <returns>Boolean value, to check if the Pricing can be recalculated successfully.</returns>
        ''' <remarks>Called from the Propertyhandler for Currency Object</remarks>
        Public Overrides Function OnCurrencyChange() As Boolean
            ' A currency change always counts as manual. RecalculatePricing resets the flag to
            ' False before it returns.
            Me._IsValueManuallyChanged = True 'changed property for OnCurrency change
            Return RecalculatePricing()
        End Function

        ''' <summary>
        ''' Checks the conditions whether the IsPricingRequired property returns a true value, if it does then it goes ahead and 
        ''' computes the pricing else if the subsystem is MemberShip and the LineType is IndividualComponent then it 
        ''' sets the beginEndDates to CycleStart and CycleEndDate respectively and calls resetmemberShipDate and SetDescription method.
        ''' </summary>
        ''' <returns>Boolean value.</returns>
        ''' <remarks>Call by the Currency and RateCode property change.</remarks>
        Private Function RecalculatePricing() As Boolean
            ' Pricing runs when it is required, or for an uninvoiced direct-price-update line
            ' whose product allows direct price updates and whose current pricing record is zero.
            If Me.IsPricingRequired OrElse (Me.InvoiceNumber.Length = 0 AndAlso Me.IsDirectPriceUpdate _
                           AndAlso Me.Product.DirectPriceUpdateFlag _
                           AndAlso Me.GetPricingRecord().Price = Decimal.Zero) Then

                ' Get New PricingItem and set Price, List Price etc and also create a pricing record
                ' Calls to ComputePricing should be performed only if pricing should apply for this line.
                ' If pricing apply then ComputerPricing.
                Me._IsValueManuallyChanged = True

                If Not ComputePricing() Then
                    Return False
                End If
            ElseIf Subsystem = "MBR" AndAlso StringsEqual(LineTypeCodeString, "IC") Then
                'For membership individual components
                EnableBeginEndDates()
                ResetMembershipDate()
                SetDescription()
            End If
            ' Cleared on every successful path, so a later property change is not treated as
            ' manual.
            Me._IsValueManuallyChanged = False

            Return True
        End Function

        Public Overrides ReadOnly Property IndentedProductCode() As String
            Get
                ' default is 2 spaces, so a Level 1 component (level 2 row) will be indented 3 spaces
                Const leadInSpace As Integer = 3

                Dim s As String = ProductCode & " / " & Description
                ' For example, LineLevel 3 gives n = 2, i.e. 6 spaces. LineLevel 0 or 1 gives no
                ' indent.
                Dim n As Integer = Math.Max(CInt(LineLevel) - 1, 0)

                Return ("".PadLeft(n * leadInSpace, " "c) & s)
            End Get
        End Property

        Public Overrides ReadOnly Property LineAndFulfillStatusCode() As String
            Get
                Return LineStatusCode.Description & " / " & FulfillStatusCode.Description
            End Get
        End Property

#End Region

    End Class

End Namespace

' Removes an order line together with the lines related to it, after vetting all of them, then
' rebuilds the order's rate-structure qualification, recomputes amounts and payment schedules and
' takes a new snapshot of the order. Delete drives the flow: GetRelatedLineNos collects the
' comma-separated line numbers, CanDeleteLines checks every one before anything is removed, and
' RefreshQualifications, RemoveProductQualifiedStructureForCustomer and ResetRateStructureOnDelete
' restore rate structures before ReCalculateOrderOnDelete recomputes totals. The preserved
' snapshot (PreservedOrderDetails and _PreservedOrderMaster) is shared state:
' RecalculatePaymentSchedule, IsValueChanged and ResetRateStructureOnDelete compare current values
' against it, so PreserveData is called again after each successful change. The other helpers
' decide whether a property change needs an order update, check rate code changes on replacement
' issue lines and apply coupon changes.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SystemInfo
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo


    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

        'BSD-11053, used to identify that if any proforma order line is deleted and its unposted transactions need to be updated with OrderLocked Far


#Region "Methods"
        ''' <summary>
        ''' Returns True without changing anything when the line number is not in Details or yields
        ''' no related lines. Returns False when a validation issue is asserted or the recalculation
        ''' fails. Deletion is all-or-nothing across the related lines, because CanDeleteLines
        ''' checks them all before the first RemoveAt.
        ''' </summary>
        Public Overrides Function Delete(OrderLineNumber As Integer) As Boolean
            Dim intManualPriceLineNumber As Integer
            Dim intRowCounter As Integer
            Dim blnResult As Boolean = True
            Dim arrLineNumbers() As String
            Dim RequalifyStructureFlag As Boolean
            Dim RequalifyStructureSearch As Boolean
            Dim strLineTypeCode As String = ""
            Dim strStrType As String = ""
            Dim intLineLevel As Integer = 0
            Dim strQualificationMode As String = ""
            Dim oDetail As IOrderDetail
            Dim oParentDetail As IOrderDetail
            Dim oPackagesProduct As IProducts

            'BSD-13526: Locked Currency Undo was not happening correctly for delete
            Dim strStructureBeforeDeleting As String = String.Empty

            ' Details is searched by OrderLineNumber rather than by index, because line numbers
            ' are not positions in the collection.
            oDetail = CType(Details.FindObject("OrderLineNumber", OrderLineNumber), IOrderDetail)
            If oDetail Is Nothing Then Return True

            ' A CAC product line can only be deleted once it is already marked for delete;
            ' otherwise an issue is asserted and nothing is removed.
            If oDetail.Product IsNot Nothing AndAlso oDetail.Product.ProductTypeCodeString = "CAC" AndAlso Not oDetail.IsMarkedForDelete Then
                InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.CAC_Line)
                Return False
            End If

            'BSD-15645: Shared function to validate the packages
            If (oDetail.PackageProductId > 0) Then

                ' For a package line, RelatedLineNumber points to the parent line. If no line has
                ' that number, oParentDetail stays Nothing and only the product lookup below
                ' applies.
                oParentDetail = CType(Details.FindObject("OrderLineNumber", oDetail.RelatedLineNumber), IOrderDetail)

                If (Not oParentDetail Is Nothing) Then
                    ' Only lines below the top level (LineLevel > 1) are protected here, and only
                    ' when the parent is a PCK product of type P whose selection type is FIXED.
                    If (oDetail.LineLevel > 1) Then
                        If (oParentDetail.Subsystem = "PCK") AndAlso
                           (oParentDetail.ProductTypeCodeString = "P") AndAlso
                           (oParentDetail.Product.PackageSelectionTypeCodeString = "FIXED") Then

                            InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.FixedPackageLine)
                            Return False

                        End If

                    End If
                End If

                ' The package product is loaded by its id through a read-only collection, so the
                ' FIXED check also covers lines whose parent line was not found.
                oPackagesProduct = CType(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), IProducts)
                oPackagesProduct.Filter.Add("ProductId", oDetail.PackageProductId)

                oPackagesProduct.Fill()

                ' This product-based check is skipped only when a parent line exists and belongs
                ' to the MTG subsystem.
                If oParentDetail Is Nothing OrElse StringsEqual(oParentDetail.Subsystem, "MTG") = False Then
                    If oPackagesProduct.Count > 0 AndAlso oPackagesProduct(0) IsNot Nothing Then
                        If (oPackagesProduct(0).SubsystemString = "PCK") AndAlso
                           (oPackagesProduct(0).ProductTypeCodeString = "P") AndAlso
                           (oPackagesProduct(0).PackageSelectionTypeCodeString = "FIXED") Then
                            InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.FixedPackageLine)
                            Return False

                        End If
                    End If
                End If
            End If
            ' The line's shipping-charge flag is copied before the line is removed, because the
            ' detail object is gone after the delete loop.
            _IsProformaINVLineDeletedAndNeedsFarTxnUpdate = oDetail.IsDistributedShipChargesNeedProcessing

            ' The locked currency is captured here because ReCalculateOrderOnDelete compares
            ' against it after the lines and their currency context have changed.
            _LockedCurrencyBeforeDelete = LockedCurrency

            ' Yields the target line plus all of its descendants as a comma-separated string, for
            ' example "1,2,4,3". The variable is later reused to carry a ship master customer id.
            strLineTypeCode = GetRelatedLineNos(OrderLineNumber)
            ' An empty string means the line could not be resolved, which is treated as a
            ' successful no-op.
            If strLineTypeCode.Length = 0 Then Return True

            ' blnResult records that the order has neither a ship nor a bill master customer. It
            ' only widens the requalification condition below and does not make Delete fail.
            If ShipMasterCustomerId.Length = 0 AndAlso BillMasterCustomerId.Length = 0 Then
                blnResult = False
            End If
            If CanDeleteLines(strLineTypeCode) Then
                ' The loop runs backwards so the target line, which always comes first in the
                ' string, is removed after its descendants.
                arrLineNumbers = Strings.Split(strLineTypeCode, ",", , CompareMethod.Binary)
                For intRowCounter = arrLineNumbers.Length - 1 To 0 Step -1
                    ' Each number in the string came from Details, so FindObject is expected to
                    ' find it. CInt would throw if the string contained a non-numeric entry.
                    oDetail = CType(Details.FindObject("OrderLineNumber", CInt(arrLineNumbers(intRowCounter))), IOrderDetail)
                    ' capture Ship master customer id and ship sub customer id before it is deleted - Primary reason for this is for Bill only Member. it will have its -
                    ' BILL< SUB2> always but primary prod qualification in the group may produce first structure with some other customer. In this case if we do delete and undo
                    ' resetting of the structure to the  undone records will work correctly
                    ' saving the ship cust and sub and also qualification mode to apply it after undoing the structures in case there were different primary structures before delete and after delete
                    If oDetail.IsProductQualifiedForBetterPrice Then
                        ' Rate-structure state is captured only for lines that qualified the order
                        ' for a better price. If several such lines are removed, the values from
                        ' the last one processed are kept, which is the one nearest the front of
                        ' the string.
                        strStructureBeforeDeleting = RateStructureString
                        ' From here on, strLineTypeCode holds the ship master customer id and
                        ' intLineLevel holds the ship sub customer id, and both are passed to
                        ' ResetRateStructureOnDelete.
                        strStrType = RateStucturePriorToProductQualification
                        strLineTypeCode = oDetail.ShipMasterCustomerId
                        intLineLevel = oDetail.ShipSubCustomerId
                        strQualificationMode = oDetail.RateStructureQualificationMode
                        'removing the product qualified structure for the customer- if it fails undo for the same
                        ' check to see if the qualification is within the same customer for the sub order so that it creates a change in the structure correctly
                        If Not StringsEqual(RateStructureString, RateStucturePriorToProductQualification) AndAlso
                            (blnResult = False OrElse
                                ((oDetail.ShipMasterCustomerId = ShipMasterCustomerId AndAlso oDetail.ShipSubCustomerId = ShipSubCustomerId) OrElse
                                 Utilities.StringsEqual(strQualificationMode, "BILL"))) AndAlso
                            Not SortPriority(RateStructureString) = SortPriority(RateStucturePriorToProductQualification) Then
                            ' The search path is taken when the current structure differs from the
                            ' one before qualification, the sort priorities differ, and the line
                            ' shares the order's ship customer, the order has no customers, or the
                            ' mode is BILL. That path drops the qualified structure instead of
                            ' refreshing qualifications.
                            RequalifyStructureSearch = True
                        Else
                            ' In every other case the qualifications are refreshed and only the
                            ' per-line reset runs.
                            RequalifyStructureFlag = True
                        End If
                    End If
                    ' Child objects of the detail are deleted before the detail itself leaves
                    ' Details.
                    oDetail.DeleteDetailChildren()
                    intManualPriceLineNumber = oDetail.OrderLineNumber
                    ' Scans from the end and stops at the first matching line number, so exactly
                    ' one entry is removed for each line number in the list.
                    For intCounter = Details.Count - 1 To 0 Step -1
                        If intManualPriceLineNumber = Details.Item(intCounter).OrderLineNumber Then
                            Details.RemoveAt(intCounter)
                            Exit For
                        End If
                    Next

                Next
            Else
                Return False
            End If

            ' RefreshQualifications rebuilds QualifiedRateStructures from scratch, so it is
            ' skipped on the search path, where the list is trimmed directly instead.
            If Not RequalifyStructureSearch Then
                RefreshQualifications()
            End If
            If RequalifyStructureSearch Then
                ' On the search path the now-unqualified structure is removed from the list, and
                ' the order falls back to the structure it had before product qualification.
                RemoveProductQualifiedStructureForCustomer(RateStructureString)
                RateStructure.Code = RateStucturePriorToProductQualification
                RequalifyStructureFlag = True
            End If
            If RequalifyStructureFlag Then
                ' Receives the pre-qualification structure, the deleted line's ship customer, sub
                ' customer and qualification mode, and the order structure captured before
                ' deletion.
                ResetRateStructureOnDelete(strStrType, strLineTypeCode, intLineLevel, strQualificationMode, strStructureBeforeDeleting)
            End If

            ' When lines remain, amounts are recomputed, and a failed recomputation makes Delete
            ' return False.
            If Details.Count > 0 Then
                If ReCalculateOrderOnDelete() = False Then
                    Return False
                End If
            Else
                ' With no lines left, only the currency is reset to the customer's currency, and
                ' the owning collection raises ListChanged so that bound lists see the empty
                ' order.
                CurrencyCode.Code = GetCustomerCurrency()
                If Me.Container IsNot Nothing Then
                    CType(Me.Container, BusinessObjectCollection).RaiseListChanged()
                End If
            End If


            ' IsDataPreserved is cleared before PreserveData, so the preserved values reflect the
            ' order after the delete and later comparisons start from here.
            IsDataPreserved = False
            PreserveData()
            Return True
        End Function

        ''' <summary>
        ''' A locked order currency is kept as it is; otherwise the customer's currency is returned.
        ''' The detail argument does not affect the result.
        ''' </summary>
        Private Function GetCurrencyCodeAfterDelete(oDetail As IOrderDetail) As String
            If IsOrderCurrencyLocked = True Then
                Return CurrencyCodeString
            Else
                'Get the currency code of the customer in ship complete mode
                Return GetCustomerCurrency()
            End If
        End Function

        ''' <summary>
        ''' Lines whose current structure has a lower SortPriority than RateStructureToSet and whose
        ''' preserved structure equals strStructureBeforeDelete are switched to the order's current
        ''' RateStructureString. In BILL mode this applies to every such line; otherwise only to
        ''' lines shipped to the same master and sub customer as the deleted line.
        ''' </summary>
        Private Sub ResetRateStructureOnDelete(ByVal RateStructureToSet As String, strShipCustomer As String, intShipSubCustomer As Integer,
                                               strQualificationMode As String, strStructureBeforeDelete As String)
            Dim introwCounter As Integer
            Dim strRateStruct As String

            For introwCounter = 0 To Details.Count - 1
                With Details.Item(introwCounter)

                    strRateStruct = .RateStructureString

                    ' Lines with no rate structure, or already on RateStructureToSet, are left
                    ' untouched.
                    If strRateStruct.Length > 0 Then
                        If Not StringsEqual(strRateStruct, RateStructureToSet) Then
                            If SortPriority(strRateStruct) < SortPriority(RateStructureToSet) AndAlso
                                PreservedOrderDetails.GetValue("RateStructure", .OrderLineNumber) = strStructureBeforeDelete Then
                                If StringsEqual(strQualificationMode, "BILL") Then
                                    .RateStructure.Code = RateStructureString
                                Else
                                    If StringsEqual(.ShipMasterCustomerId, strShipCustomer) AndAlso
                                      .ShipSubCustomerId = intShipSubCustomer Then
                                        .RateStructure.Code = RateStructureString
                                    End If
                                End If
                            End If
                        End If
                    End If

                End With

            Next
        End Sub

        ''' <summary>
        ''' Uses the order's own date to decide which rate structures currently qualify.
        ''' </summary>
        Private Sub RefreshQualifications()
            RefreshQualifications(OrderDate)
        End Sub

        Private Sub RefreshQualifications(ByVal OrderDateValue As DateTime)
            Dim strQualifiedStructure As String
            Dim oTempDetail As IOrderDetail
            Dim introwCounter As Integer


            ' The list is cleared first, so each call rebuilds qualifications instead of merging
            ' them with old ones.
            QualifiedRateStructures = Nothing
            Dim oOrderDefaultStructure As New OrderDefaultStructure
            If Not (ShipToCustomer Is Nothing OrElse BillToCustomer Is Nothing) Then
                ' Qualification uses both the ship-to and the bill-to customer. If either is
                ' missing, blank ids with sub id 0 are passed, which yields the structures
                ' available without a customer.
                QualifiedRateStructures = oOrderDefaultStructure.GetRateStructuresForCustomer(BusinessContext.OrgId, BusinessContext.OrgUnitId, ShipToCustomer.MasterCustomerId,
                                                                ShipToCustomer.SubCustomerId, BillToCustomer.MasterCustomerId,
                                                                BillToCustomer.SubCustomerId, OrderDateValue)
            Else
                'No customer association added at the order level.
                QualifiedRateStructures = oOrderDefaultStructure.GetRateStructuresForCustomer(BusinessContext.OrgId, BusinessContext.OrgUnitId, String.Empty, 0,
                    String.Empty, 0, OrderDateValue)
            End If

            For introwCounter = 0 To Details.Count - 1
                oTempDetail = Details.Item(introwCounter)
                ' Only MBR lines count, and PK and IC line types and CAC products are excluded,
                ' because only those lines can carry structures that qualify the whole order.
                If oTempDetail.Subsystem = "MBR" AndAlso Not Utilities.StringsEqual(oTempDetail.LineTypeCodeString, "PK") AndAlso
                    Not Utilities.StringsEqual(oTempDetail.LineTypeCodeString, "IC") AndAlso Not Utilities.StringsEqual(oTempDetail.Product.ProductTypeCodeString, "CAC") Then
                    If oTempDetail.ShipMasterCustomerId.Length > 0 Then
                        oTempDetail.DetailQualifiedRateStructures = Nothing
                        ' Lines that have a ship customer have their own qualified list rebuilt.
                        ' Lines without one keep whatever list they already hold.
                        oTempDetail.SetQualifiedStructuresForCustomer()
                    End If
                    strQualifiedStructure = oTempDetail.GetQualifiedStructure()
                    If strQualifiedStructure.Length > 0 Then
                        ' A line's list replaces the order list when it has more entries or when
                        ' its qualified structure has a lower SortPriority than the order's
                        ' structure. For example, an order list of 2 entries is replaced by a line
                        ' list of 3.
                        If oTempDetail.DetailQualifiedRateStructures.Count > QualifiedRateStructures.Count OrElse
                            SortPriority(strQualifiedStructure) < SortPriority(RateStructureString) Then
                            QualifiedRateStructures = oTempDetail.DetailQualifiedRateStructures
                        End If
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Removes only the first entry whose text matches. The loop ends right after RemoveAt
        ''' because the shifted indices and the fixed upper bound would no longer line up.
        ''' </summary>
        Private Sub RemoveProductQualifiedStructureForCustomer(ByVal RateStructureToRemove As String)
            Dim introwCounter As Integer

            'removing the matched product qualified structure for the customer 
            For introwCounter = 0 To QualifiedRateStructures.Count - 1
                If RateStructureToRemove = QualifiedRateStructures.Item(introwCounter).ToString Then
                    QualifiedRateStructures.RemoveAt(introwCounter)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Checks, in this order, the paid amount, processed lines with existing transactions, INV
        ''' lines with fulfil status S, invoiced lines and cancelled lines. The first failure
        ''' asserts its issue and stops, so lines later in the list are not checked.
        ''' </summary>
        Private Function CanDeleteLines(ByVal strLineNosForDelete As String) As Boolean
            Dim oDetail As IOrderDetail
            Dim intRowCount As Integer
            Dim arrLineNumbers() As String

            ' Every entry must be a number that exists in Details, because oDetail is used without
            ' a Nothing check.
            arrLineNumbers = Strings.Split(strLineNosForDelete, ",", , CompareMethod.Binary)
            For intRowCount = 0 To arrLineNumbers.Length - 1
                oDetail = CType(Details.FindObject("OrderLineNumber", CInt(arrLineNumbers(intRowCount))), IOrderDetail)
                'Checking for paid amounts
                If oDetail.PaidAmount > 0 Then
                    InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.AlreadyPaid)
                    Return False
                End If

                'checking for existing transactions and statuses
                If oDetail.ObjectState = BusinessObjectState.ClonesProcessed OrElse oDetail.ObjectState = BusinessObjectState.UpdatesProcessed Then
                    If IsTransactionExists(oDetail.OrderLineNumber) Then
                        InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.ExistingTransactions)
                        Return False
                    End If
                End If
                If StringsEqual(oDetail.Subsystem, "INV") AndAlso StringsEqual(oDetail.FulfillStatusCodeString, "S") Then
                    ' Force-shipped and invoiced lines can still be removed once they are marked
                    ' for delete.
                    If oDetail.ObjectState <> BusinessObjectState.MarkedForDelete Then
                        InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.ForceShipped)
                        Return False
                    End If
                End If
                If oDetail.InvoiceNumber.Length <> 0 Then
                    If oDetail.ObjectState <> BusinessObjectState.MarkedForDelete Then
                        InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.AlreadyInvoiced)
                        Return False
                    End If
                End If

                If StringsEqual(oDetail.LineStatusCodeString, "C") Then
                    InvalidOrderDetailDeleteIssue.Assert(True, oDetail, InvalidDeleteIssue.AlreadyCancelled)
                    Return False
                End If

                ' Each line that passes every check has its default delete issue asserted as
                ' False.
                InvalidOrderDetailDeleteIssue.Assert(False, oDetail, InvalidDeleteIssue.DefaultIssue)
            Next
            Return True
        End Function

        ''' <summary>
        ''' A line counts as having a transaction when it has one of type 1 or 2, or a posted one of
        ''' type 3. All other transactions on the line are skipped through Continue For.
        ''' </summary>
        Private Function IsTransactionExists(ByVal OrderLineNumber As Integer) As Boolean
            Dim rowCount As Short
            Dim blnExists As Boolean = False

            For rowCount = 0 To Transactions.Count - 1
                If Transactions.Item(rowCount).OrderLineNumber = OrderLineNumber Then
                    If Not StringsEqual(Transactions.Item(rowCount).TransactionTypeCodeString, "1") AndAlso
                        Not StringsEqual(Transactions.Item(rowCount).TransactionTypeCodeString, "2") AndAlso
                        Not (StringsEqual(Transactions.Item(rowCount).TransactionTypeCodeString, "3") AndAlso
                             Transactions.Item(rowCount).PostedFlag = True) Then
                        Continue For
                    End If
                    blnExists = True

                    ' The first qualifying transaction settles the answer, so the scan stops
                    ' there.
                    Exit For
                End If
            Next



            Return blnExists
        End Function

        ''' <summary>
        ''' When the currency locked before the delete is not empty and the current currency differs
        ''' both from LockedCurrency and from the customer's currency, only the currency is switched
        ''' back to the customer's, and amounts are not recomputed.
        ''' </summary>
        Public Overrides Function ReCalculateOrderOnDelete() As Boolean

            If Not StringsEqual(LockedCurrency, CurrencyCodeString) AndAlso
                Not StringsEqual(CurrencyCodeString, GetCustomerCurrency()) AndAlso
               Not String.IsNullOrEmpty(_LockedCurrencyBeforeDelete) Then
                CurrencyCode.Code = GetCustomerCurrency()
                Return True
            End If

            ' If computing the amounts fails, the whole order change is rolled back through
            ' UndoOrderChange before False is returned.
            If Not ComputeAmountForDetails(True) Then
                'Most likely something went wrong in the discount calculation and it was not able to compute the discount.
                UndoOrderChange("")
                Return False
            End If

            'Recalculate the payment and deposit breaks
            RecalculatePaymentSchedule()
            ' The snapshot is retaken after the payment schedules are adjusted, so later change
            ' detection compares against the recomputed amounts.
            IsDataPreserved = False
            PreserveData()

            Return True
        End Function

        ''' <summary>
        ''' Runs the same amount, payment schedule and snapshot sequence as
        ''' ReCalculateOrderOnDelete, but without the locked-currency check.
        ''' </summary>
        Public Overrides Function ReCalculateOrderOnAssociateMemberChange() As Boolean

            If Not ComputeAmountForDetails(True) Then
                'Most likely something went wrong in the discount calculation and it was not able to compute the discount.
                UndoOrderChange("")
                Return False
            End If

            'Recalculate the payment and deposit breaks
            RecalculatePaymentSchedule()

            IsDataPreserved = False
            PreserveData()

            Return True
        End Function


        Private Function ReValidateRateStructureForOrder() As Boolean

            Return True

        End Function

        ''' <summary>
        ''' Applies a coupon change to one line and then recomputes the whole order. Either
        ''' computation failing rolls the order change back and returns False.
        ''' </summary>
        Private Function ChangeCouponCode(ByVal OrderLineNo As Integer) As Boolean

            Dim oDetail As IOrderDetail

            oDetail = CType(Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)
            If Not oDetail.ComputeCouponAmount() Then
                UndoOrderChange("")
                Return False
            End If

            If Not ComputeAmountForDetails(True) Then
                'Most likely something went wrong in the discount calculation and it was not able to compute the discount.
                UndoOrderChange("")
                Return False
            End If

            RecalculatePaymentSchedule()

            'if all lines are 0 valued make the order status to active
            If StringsEqual(OrderStatusCodeString, "P") AndAlso oDetail.LineStatusCodeString = "P" AndAlso oDetail.BaseTotalAmount = 0 AndAlso oDetail.IsMainLine Then
                Dim oldPreventRecursionValueMaster As Boolean = _PreventRecursion
                Dim oldPreventRecursionValue As Boolean = oDetail.PreventRecursion
                ' PreventRecursion is raised on both the order and the line while the status codes
                ' are set, and the previous values are restored afterwards, so any caller that had
                ' already set the flags keeps them.
                _PreventRecursion = True
                oDetail.PreventRecursion = True
                OrderStatusCode.Code = "A"
                oDetail.LineStatusCode.Code = "A"

                oDetail.PreventRecursion = oldPreventRecursionValue
                _PreventRecursion = oldPreventRecursionValueMaster
            End If

            IsDataPreserved = False
            PreserveData()
            Return True
        End Function

        ''' <summary>
        ''' When at least one SQLValidationIssue exists, every other issue is removed; when there is
        ''' none, the collection is left as it is.
        ''' </summary>
        Private Sub ClearApplicationIssues()
            Dim i As Short
            Dim blnhasSQLIssue As Boolean = False

            For i = Me.ValidationIssues.Count - 1 To 0 Step -1
                If TypeOf ValidationIssues.Item(i) Is SQLValidationIssue Then
                    blnhasSQLIssue = True
                    Exit For
                End If
            Next

            If blnhasSQLIssue Then
                ' Iterates from the end, so removing an issue does not shift the items still to be
                ' visited.
                For i = Me.ValidationIssues.Count - 1 To 0 Step -1
                    If Not TypeOf ValidationIssues.Item(i) Is SQLValidationIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(i).Key)
                    End If
                Next

            End If

        End Sub
        Public Overrides Sub RecalculatePaymentSchedule()
            Dim i As Short

            ' With no preserved snapshot, a line's dirty flag is the only sign of change, so only
            ' dirty lines are checked.
            If _PreservedOrderDetails Is Nothing Then
                For i = 0 To Details.Count - 1
                    With Details.Item(i)
                        'If order amount got changed then only we need to
                        'validate the payment schedule. Otherwise skip the record.
                        If .IsDirty Then
                            .PreventRecursion = True
                            ' A zero total or an already IMMEDIATE frequency leaves nothing to
                            ' schedule, so the frequency is forced to IMMEDIATE and the schedule
                            ' is removed.
                            If .BaseTotalAmount = 0 OrElse StringsEqual(.PayFrequencyCodeString, "IMMEDIATE") Then
                                .PayFrequencyCode.Code = "IMMEDIATE"
                                .RemovePaymentSchedule()
                            Else
                                .ValidateAndUpdatePaymentSchedule()
                            End If
                        End If
                    End With
                Next
            Else
                For i = 0 To Details.Count - 1
                    With Details.Item(i)
                        ' With a snapshot, lines that were not preserved are skipped. Preserved
                        ' lines are handled when their actual total changed or, for MBR and SUB
                        ' lines, when the date part of either cycle date moved.
                        If _PreservedOrderDetails.ContainsKey("ActualTotalAmount", .OrderLineNumber) Then
                            'BSD-1983:
                            'This needs to be verified before null cycle date issue is fixed.
                            If .ActualTotalAmount <> _PreservedOrderDetails.GetValue("ActualTotalAmount", .OrderLineNumber) OrElse
                               (StringInArr(.Subsystem, {"MBR", "SUB"}) AndAlso
                                Not (.CycleBeginDate.Date = CDate(_PreservedOrderDetails.GetValue("CycleBeginDate", .OrderLineNumber)).Date AndAlso
                                     .CycleEndDate.Date = CDate(_PreservedOrderDetails.GetValue("CycleEndDate", .OrderLineNumber)).Date)) Then
                                .PreventRecursion = True
                                ' The schedule is dropped when the amount is now zero or the
                                ' frequency has just been switched to IMMEDIATE from something
                                ' else; otherwise the existing schedule is validated and updated.
                                If .ActualTotalAmount = 0 OrElse (Not StringsEqual(CStr(_PreservedOrderDetails.GetValue("PayFrequencyCode", .OrderLineNumber)), "IMMEDIATE") AndAlso StringsEqual(.PayFrequencyCodeString, "IMMEDIATE")) Then
                                    .PayFrequencyCode.Code = "IMMEDIATE"
                                    .RemovePaymentSchedule()
                                Else
                                    .ValidateAndUpdatePaymentSchedule()
                                End If
                            End If
                        End If
                    End With
                Next
            End If

        End Sub
        ''' <summary>
        ''' A positive OrderLineNo compares a detail property, and zero or less compares an order
        ''' property; in both cases the new value is checked against the preserved one. Code values
        ''' are compared by their Code string, so a Code object holding "A" equals a preserved "A".
        ''' </summary>
        Private Function IsValueChanged(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal OrderLineNo As Integer) As Boolean

            Dim EventArgOldValue As Object = Nothing
            Dim oDetail As IOrderDetail
            Dim oPropertyInfo As PropertyInfo
            Dim EventArgNewValue As Object = Nothing
            oPropertyInfo = Nothing
            oDetail = Nothing

            EventArgNewValue = PropertyValue
            If OrderLineNo > 0 Then
                oDetail = CType(Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)
                ' A property that is not in the detail schema is reported as changed, so callers
                ' go on to process it.
                If Not oDetail.Schema.Contains(PropertyName) Then Return True
                ' When nothing has been preserved yet, a snapshot is taken and this property is
                ' seeded with the row's original column value, so the comparison is against the
                ' value loaded from the source row and not against the edited one.
                If _PreservedOrderMaster Is Nothing OrElse PreservedOrderDetails.Count() = 0 Then
                    IsDataPreserved = False
                    PreserveData()
                    Dim col As String = oDetail.Schema.GetPropertyToColumnMap().Item(PropertyName)
                    If col IsNot Nothing Then
                        PreservedOrderDetails.SetValue(PropertyName, OrderLineNo, oDetail.Schema.ValueProperties.Column(col).GetOriginalColumnValue(oDetail.SourceRow))
                    End If
                End If
                oPropertyInfo = oDetail.Schema.Item(PropertyName)
                EventArgOldValue = PreservedOrderDetails.GetValue(PropertyName, OrderLineNo)
                If oPropertyInfo.IsValueType() Then
                    If oPropertyInfo.PropertyType() = PropertyTypeEnum.Code Then
                        If TypeOf PropertyValue Is Code Then
                            EventArgNewValue = DirectCast(PropertyValue, Code).Code
                        Else
                            EventArgNewValue = PropertyValue
                        End If
                    Else
                        EventArgNewValue = PropertyValue
                    End If
                End If
            Else
                ' Without a master snapshot, any order-level value counts as changed.
                If _PreservedOrderMaster Is Nothing Then Return True
                EventArgOldValue = _PreservedOrderMaster.GetValue(PropertyName, OrderLineNo)
                oPropertyInfo = Schema.Item(PropertyName)
                If oPropertyInfo.IsValueType() AndAlso oPropertyInfo.PropertyType() = PropertyTypeEnum.Code Then
                    If TypeOf PropertyValue Is Code Then
                        EventArgNewValue = DirectCast(PropertyValue, Code).Code
                    End If
                End If
            End If

            ' With both sides as Object, this equality is resolved at run time.
            If EventArgOldValue = EventArgNewValue Then
                Return False
            Else
                Return True
            End If

        End Function

        ''' <summary>
        ''' Decides whether a property change on oDetail needs the order to be updated, where
        ''' OrderLineNo is the line the user actually edited. Some cases also set manual-override
        ''' flags on the line as a side effect.
        ''' </summary>
        Private Function IsUpdateRequiredForDetail(ByVal oDetail As IOrderDetail, ByVal PropertyName As String, ByVal OrderLineNo As Integer) As Boolean
            Dim blnOrderUpdate As Boolean = False

            With oDetail
                'Skip the updates for Ship Address ID/Ship Customer/Sub_customer
                If StringsEqual(.LineTypeCodeString, "PK") AndAlso
                    StringInArr(PropertyName.ToUpper, {"SHIPADDRESSID", "SHIPMASTERCUSTOMERID", "SHIPSUBCUSTOMERID"}) Then
                    ' PK lines ignore ship address and ship customer changes.
                    Return blnOrderUpdate
                End If
                'Need to update direct unit discounts for the line directly. For other lines
                'need to update this during validation of detail.
                Select Case PropertyName
                    ' Discount and ship amount changes only set manual flags and return False, so
                    ' the line keeps its manual value instead of triggering an order update.
                    Case "BaseUnitDiscount"
                        'The changed property is of type decimal!!!!
                        .IsDiscountManuallyChanged = True
                        .ManualDiscountOverrideFlag = True
                    Case "BaseShipAmount"
                        .ManualShipFlag = True
                    Case "BaseUnitPrice"
                        .IsDirectPriceUpdate = .Product.DirectPriceUpdateFlag
                        ' A price change updates the order for FND lines or for the edited line
                        ' itself; other lines only pick up the direct-price flag from their
                        ' product.
                        If StringsEqual(oDetail.Subsystem.ToUpper(), "FND") OrElse .OrderLineNumber = OrderLineNo Then
                            blnOrderUpdate = True
                        End If
                    Case "CycleBeginDate", "CycleEndDate"
                        ' Cycle date changes update the order for the edited line, or for an MBR
                        ' line under an MBR parent.
                        If .OrderLineNumber = OrderLineNo Then
                            blnOrderUpdate = True
                        ElseIf StringsEqual(oDetail.ParentDetail.Subsystem, "MBR") AndAlso
                            StringsEqual(oDetail.Subsystem, "MBR") Then
                            blnOrderUpdate = True
                        End If
                    Case "DuesScheduleId"
                        blnOrderUpdate = False
                    Case "RateStructure", "RateCode"
                        'DNG-2258:Dont run qualification, if rate struc change is on additional user line.
                        If OrderLineNo <> .OrderLineNumber AndAlso .IsReplacementIssueOrderLine Then
                            blnOrderUpdate = False
                        Else
                            blnOrderUpdate = True
                        End If

                    Case Else
                        blnOrderUpdate = True
                End Select
            End With

            Return blnOrderUpdate

        End Function

        ''' <summary>
        ''' Returns True when neither the structure nor the code changed. Otherwise a replacement
        ''' issue line is refused unless its rate code has audit type RI.
        ''' </summary>
        Private Function ValidateRateCodeChange(ByVal RateStructure As String, ByVal RateCode As String, ByVal NewRateStructure As String, ByVal NewRateCode As String, ByVal OrderLineNo As Integer) As Boolean
            Dim strKey As String

            'BSD-9905: We don't need to perform this check if rate code/code structure didn't change
            If StringsEqual(RateStructure, NewRateStructure) AndAlso StringsEqual(RateCode, NewRateCode) Then
                Return True
            End If

            Dim oDetail As IOrderDetail = Nothing
            oDetail = CType(Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)

            'Check if the Rate code change is actually belongs to the reinstatement.
            strKey = InvalidRateCodeIssue.GetKey(oDetail)
            If oDetail.IsReplacementIssueOrderLine AndAlso Not StringsEqual(oDetail.RateCodeItem.AuditTypeCodeString, "RI") Then
                ' The issue is asserted only when it is not already present, so repeated edits do
                ' not add it twice.
                If Not ValidationIssues.Contains(strKey) Then
                    InvalidRateCodeIssue.Assert(True, oDetail)
                End If
                Return False
            End If

            ' A change that is accepted clears any issue left from an earlier refused change.
            If ValidationIssues.Contains(strKey) Then
                InvalidRateCodeIssue.Assert(False, oDetail)
            End If
            Return True

        End Function

        ''' <summary>
        ''' Builds a comma-separated list of ParentLineNo and all its descendants, in depth-first
        ''' order. The two Static locals keep their values across the recursive calls and are reset
        ''' only when the last direct child of the top-level line has been visited.
        ''' </summary>
        Public Overrides Function GetRelatedLineNos(ByVal ParentLineNo As Integer) As String
            Dim rowcount As Integer
            Dim arrdetail() As IBusinessObject
            Dim oDetail As IOrderDetail = Nothing
            Dim strLineNumber As String = ""

            ' Static locals in an instance method are kept per object, so one object cannot run
            ' two of these searches at once.
            Static strChildrenLineNumbers As String = ""
            Static intParentLineLastChildLineNo As Integer = 0

            Dim blnNewRecord As Boolean

            'NOTE: Sort on OrderLineNo is required for the method to work - used by ReCalculateSchedule method
            Details.Sort("OrderLineNumber", ListSortDirection.Ascending)

            arrdetail = Details.FindAll("RelatedLineNumber", ParentLineNo)
            ' During recursion, a line with no children adds nothing and returns an empty string.
            If arrdetail.Length = 0 AndAlso intParentLineLastChildLineNo <> 0 Then Return String.Empty

            If intParentLineLastChildLineNo = 0 Then ' it means a new recursive search starts for children
                If arrdetail.Length > 0 Then
                    For rowcount = 0 To arrdetail.Length - 1
                        oDetail = CType(arrdetail(rowcount), IOrderDetail)
                        ' When the parent is listed among its own children, it is not added to the
                        ' front, because the loop below adds it.
                        If oDetail.OrderLineNumber = ParentLineNo Then
                            blnNewRecord = True
                            Exit For
                        End If
                    Next
                    If blnNewRecord = False Then
                        oDetail = CType(Details.FindObject("OrderLineNumber", ParentLineNo), IOrderDetail)
                        strChildrenLineNumbers = strChildrenLineNumbers & oDetail.OrderLineNumber & ","
                    End If
                    ' Records the last direct child, such as 3 in the example, so the final string
                    ' is only cut once that child has been visited.
                    intParentLineLastChildLineNo = CType(arrdetail(arrdetail.Length - 1), IOrderDetail).OrderLineNumber
                Else
                    ' A line with no children returns its own number. A line number that does not
                    ' exist returns the empty strLineNumber.
                    oDetail = CType(Details.FindObject("OrderLineNumber", ParentLineNo), IOrderDetail)
                    If Not oDetail Is Nothing Then
                        Return oDetail.OrderLineNumber
                    End If
                End If
            End If

            For rowcount = 0 To arrdetail.Length - 1
                oDetail = CType(arrdetail(rowcount), IOrderDetail)
                strChildrenLineNumbers = strChildrenLineNumbers & oDetail.OrderLineNumber & ","
                If ParentLineNo <> oDetail.OrderLineNumber Then
                    ' Nested calls append to the shared string, and their own return value is
                    ' ignored.
                    GetRelatedLineNos(oDetail.OrderLineNumber)
                End If
                If intParentLineLastChildLineNo = oDetail.OrderLineNumber Then
                    'Length of returning string
                    strLineNumber = strChildrenLineNumbers.Remove(Len(strChildrenLineNumbers.ToString()) - 1, 1)
                    strChildrenLineNumbers = ""
                    intParentLineLastChildLineNo = 0
                End If
            Next
            Return strLineNumber
        End Function

#End Region

    End Class
End Namespace

Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Class Member Declarations "
#End Region


    ''' <summary>
    ''' Validates if pricing is defined for the proposed rate structure and rate code on the passed order line
    ''' </summary>
    ''' <param name="LineNumber">Line Number.</param>
    ''' <param name="ProposedRateStructure">The value to be set.</param>
    ''' <param name="ProposedRateCode">The rate code</param>
    ''' <returns>Boolean indicating success/failure</returns>
    ''' <remarks></remarks>
    Private Function IsPricingDefinedForProposedRateChange(ByVal LineNumber As Integer, _
                                              ByVal ProposedRateStructure As String, _
                                              ByVal ProposedRateCode As String) As Boolean

        Dim oDtl As IOrderDetail = Nothing
        IsPricingDefinedForProposedRateChange = True

        oDtl = Me.Details.FindObject("OrderLineNumber", LineNumber)

        Dim oPricing As IProductPricing
        ' With no rate code, the price is looked up by rate structure alone, and the WEB order
        ' method selects the web price. Returns False only when no price is found.
        If ProposedRateCode.Length = 0 Then
            oPricing = oDtl.Product.PricingList.GetPrice(ProposedRateStructure, Me.OrderDate, Me.CurrencyCodeString, Me.OrderMethodCodeString = "WEB")
        Else
            oPricing = oDtl.Product.PricingList.GetPrice(ProposedRateStructure, ProposedRateCode, Me.OrderDate, Me.CurrencyCodeString, False)
        End If

        If oPricing Is Nothing Then
            IsPricingDefinedForProposedRateChange = False
        End If

    End Function

    ''' <summary>
    ''' Determines if on changes to a property on OrderMaster are to be cascaded. 
    ''' By default its Yes for all updates except LineStatusCode where prop change
    ''' occurs in recursive manner and unvalid lines should not be
    ''' cascaded
    ''' </summary>
    ''' <param name="LineNumber">Line</param>
    ''' <param name="PropertyName">Property</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function GetLinesToRecompute(ByVal LineNumber As Integer, _
                                             ByVal PropertyName As String) As String

        Dim sbLineNosToRecompute As New System.Text.StringBuilder
        Dim sbLineNosWithNoCascades As New System.Text.StringBuilder
        Dim sbCascadeLineNumbers As New System.Text.StringBuilder
        Dim oDtl As IOrderDetail = Nothing

        ' Reset on entry so that lines chosen by an earlier call are never removed again.
        _RateCodePackageLineToRemove = String.Empty

        Dim sArray() As String
        oDtl = Me.Details.FindObject("OrderLineNumber", LineNumber)

        If PropertyName = "RateStructure" OrElse PropertyName = "RateCode" Then

            ' A positive line number limits the change to that line's related lines. Otherwise
            ' every valid line takes the header's rate structure.
            If LineNumber > 0 Then
                If oDtl.IsLineValid Then
                    sbLineNosToRecompute.Append(Me.GetRelatedLineNos(LineNumber))
                    'Check if the proposed rate change is priced
                    If Me.IsPricingDefinedForProposedRateChange(LineNumber, oDtl.RateStructureString, oDtl.RateCodeString) Then
                        ' The removal check is given the preserved, pre-change rate structure and
                        ' rate code, not the new values just set on the line.
                        sbLineNosWithNoCascades.Append(Me.GetRateCodePackageComponentLinesToRemove(LineNumber, CType(Me.PreservedOrderDetails.GetValue("RateStructure", LineNumber), String), CType(Me.PreservedOrderDetails.GetValue("RateCode", LineNumber), String)))
                    End If
                End If
            Else
                For x As Integer = 0 To Me.Details.Count - 1
                    With Me.Details(x)
                        If .IsLineValid Then
                            ' InStr returns 0 when the text is not found, and 0 compares equal to
                            ' False. So the pricing check runs only for lines whose number is not
                            ' already in the no-cascade list.
                            If InStr(sbLineNosWithNoCascades.ToString, .OrderLineNumber.ToString.PadLeft(3, "0")) = False Then
                                ' For a header-level change, pricing is checked against the header
                                ' rate structure with no rate code. Removal is then based on the
                                ' line's own current rate values.
                                If Me.IsPricingDefinedForProposedRateChange(.OrderLineNumber, Me.RateStructureString, "") = True Then
                                    sbLineNosWithNoCascades.Append(Me.GetRateCodePackageComponentLinesToRemove(.OrderLineNumber, .RateStructureString, .RateCodeString))
                                End If
                            End If
                            sbLineNosToRecompute.Append(Me.Details(x).OrderLineNumber & ",")
                        End If
                    End With
                Next
                If sbLineNosToRecompute.Length > 0 Then
                    ' Drops the trailing comma. For example, "1,2,3," becomes "1,2,3".
                    sbLineNosToRecompute = sbLineNosToRecompute.Remove(Len(sbLineNosToRecompute.ToString) - 1, 1)
                End If
            End If

            If sbLineNosWithNoCascades.Length > 0 Then
                sbLineNosWithNoCascades = sbLineNosWithNoCascades.Remove(Len(sbLineNosWithNoCascades.ToString) - 1, 1)

                sArray = sbLineNosToRecompute.ToString.Split(",")
                For j As Integer = 0 To sArray.Length - 1
                    If InStr(sbLineNosWithNoCascades.ToString, sArray(j).ToString.PadLeft(3, "0")) = False Then
                        sbCascadeLineNumbers.Append(sArray(j) & ",")
                    End If
                Next
                sbCascadeLineNumbers = sbCascadeLineNumbers.Remove(Len(sbCascadeLineNumbers.ToString) - 1, 1)
            Else
                ' With nothing excluded, the recompute list is used unchanged.
                sbCascadeLineNumbers = sbLineNosToRecompute
            End If
        Else            'All other properties on the order header
            If LineNumber > 0 Then
                If oDtl.IsLineValid Then
                    sbCascadeLineNumbers.Append(GetRelatedLineNos(LineNumber))
                End If
            Else
                For y As Integer = 0 To Me.Details.Count - 1
                    If Me.Details(y).IsLineValid Then
                        sbCascadeLineNumbers.Append(String.Concat(Me.Details(y).OrderLineNumber, ","))
                    End If
                Next
                If sbCascadeLineNumbers.Length > 0 Then
                    sbCascadeLineNumbers = sbCascadeLineNumbers.Remove(Len(sbCascadeLineNumbers.ToString) - 1, 1)
                End If
            End If
        End If
        ' Saved for RecomputeOrderLines, which removes these package components before it
        ' recomputes amounts.
        _RateCodePackageLineToRemove = sbLineNosWithNoCascades.ToString

        Return sbCascadeLineNumbers.ToString
    End Function

    ''' <summary>
    ''' This method would cascade the changes made to the OrderMaster Property to all its Details lines ,which can possibly 
    ''' be changed by the same property in all of the Order Detail lines 
    ''' </summary>
    ''' <param name="PropertyName">String designating the property which was changed on the order</param>
    ''' <param name="PropertyValue">Value of the property which was changed on the order</param>
    ''' <param name="OrderLineNo">The order lineNumber for which the change was made.</param>
    ''' <returns>True if the changes are cascaded with no error else False</returns>
    ''' <remarks></remarks>
    Public Overrides Function RecomputeOrderLines(ByVal PropertyName As String, ByVal PropertyValue As Object, Optional ByVal OrderLineNo As Integer = Nothing) As Boolean
        Dim LinesToProcess As String = ""
        Dim IsUpdateRequired As Boolean
        Dim aLines() As String = Nothing

        Dim mainPackageId As Long

        Try

            ' Ship and bill sub customer changes always go through, even when IsValueChanged
            ' reports no change. When none of these conditions holds, the function returns its
            ' default False.
            If _ResetValue OrElse Me.IsValueChanged(PropertyName, PropertyValue, OrderLineNo) OrElse _
               StringsEqual(PropertyName.ToUpper, "SHIPSUBCUSTOMERID") OrElse _
               StringsEqual(PropertyName.ToUpper, "BILLSUBCUSTOMERID") Then

                ''CHG0033619 - To fix Property name issues
                ''We don't want to raise the PropertyChanged Event when  the value stays the same
                ''Setting the Boolean Resetvalue true reveals the hidden Bug but 
                ''the Property name issues could not be fixed since the underlying framework would set the Resetvalue to false in property set.
                _ResetValue = False

                If PropertyName = "CouponCode" Then
                    ' Coupon changes bypass line selection and the cascade loop completely. The
                    ' result depends only on ChangeCouponCode.
                    Return IIf(ChangeCouponCode(OrderLineNo), True, False)
                End If

                'Get a string of lines to recompute based on the change being made
                LinesToProcess = GetLinesToRecompute(OrderLineNo, PropertyName)

                'Issue 5990
                If StringsEqual(PropertyName, "OrderQuantity") Then
                    Dim oDetail As IOrderDetail = Me.Details.FindObject("OrderLineNumber", OrderLineNo)
                    ' A quantity change on an INV line in return mode is limited to the edited
                    ' line and does not reach its related lines.
                    If (Not oDetail Is Nothing) AndAlso oDetail.IsReturnMode AndAlso StringsEqual(oDetail.Subsystem, "INV") Then
                        LinesToProcess = OrderLineNo
                    End If
                End If

                ' Optional Nothing for an Integer is 0, so this block runs only for a change made
                ' on a specific line.
                If OrderLineNo <> Nothing Then
                    If StringsEqual(PropertyName, "RateStructure") OrElse StringsEqual(PropertyName, "RateCode") Then
                        Dim oDetail As IOrderDetail = Me.Details.FindObject("OrderLineNumber", OrderLineNo)
                        If Not oDetail Is Nothing Then
                            'CHG0045605 don't throw confirmation or raise flag when the rate is back to os from override.
                            Dim IsRadeOverrideFlagReadonly As Boolean = oDetail.ReadOnly("ManualRateOverrideFlag")
                            ' The override flag may be read-only. It is unlocked to be set here
                            ' and then given back its earlier read-only state.
                            oDetail.ReadOnly("ManualRateOverrideFlag") = False

                            If StringsEqual(PropertyName, "RateStructure") Then
                                ' The flag is raised only while the line's rate differs from the
                                ' preserved value. Changing the rate back to the preserved value
                                ' clears it.
                                oDetail.ManualRateOverrideFlag = Not StringsEqual(CType(PreservedOrderDetails.GetValue("RateStructure", OrderLineNo), String), oDetail.RateStructureString)
                            ElseIf StringsEqual(PropertyName, "RateCode") Then
                                oDetail.ManualRateOverrideFlag = Not StringsEqual(CType(PreservedOrderDetails.GetValue("RateCode", OrderLineNo), String), oDetail.RateCodeString)
                            End If

                            'CHG0045605 if the rate is back from OR to original, don't raise flag.
                            oDetail.ReadOnly("ManualRateOverrideFlag") = IsRadeOverrideFlagReadonly
                        End If
                    End If
                End If

                If LinesToProcess.Length > 0 Then
                    aLines = Split(LinesToProcess, ",")
                Else         'No Lines to recompute, Undo the change
                    'Responsible for raising a PropertyChanged Event
                    Me.IsDataPreserved = False
                    Me.PreserveData()

                    Return False
                End If
                'Get OrderLineNumber first and remove the delimter and split the string into array
                'the array will contain the order line which user is editing
                If OrderLineNo = 0 Then
                    ' Marks a header-level change. The ShipMasterCustomerId early return below
                    ' relies on this flag. A line-level change clears it, and so does the
                    ' successful path at the end.
                    _IsOrderMasterChange = True
                    Me.LineCurrentlyEdited = Nothing
                Else
                    _IsOrderMasterChange = False
                    Me.LineCurrentlyEdited = OrderLineNo
                End If
                ' A non-zero Length counts as True, so removal runs only when lines were
                ' collected.
                If _RateCodePackageLineToRemove.Length Then
                    If RemoveRateCodePackageComponents(_RateCodePackageLineToRemove) = False Then
                        UndoOrderChange(LinesToProcess)
                        Return False
                    End If
                End If
                ' Cleared after removal so that the later check, just before amounts are computed,
                ' does not remove the same lines a second time.
                _RateCodePackageLineToRemove = String.Empty

                For x As Integer = 0 To Me.Details.Count - 1
                    Dim oDetail As IOrderDetail = Me.Details(x)
                    ' Prices are recalculated only on lines other than the one being edited that
                    ' have no invoice number yet.
                    oDetail.CanRecalculatePrice = IIf(oDetail.OrderLineNumber <> Me.LineCurrentlyEdited _
                                                  AndAlso String.IsNullOrEmpty(oDetail.InvoiceNumber), True, False)

                    IsUpdateRequired = IIf(oDetail.IsLineValid _
                                            AndAlso IsRecomputeRequired(oDetail.OrderLineNumber, aLines), True, False)

                    If IsUpdateRequired AndAlso StringsEqual(oDetail.Subsystem, "XBT") _
                        AndAlso StringsEqual(oDetail.ProductTypeCodeString, "SHARE") _
                        AndAlso oDetail.OrderLineNumber <> OrderLineNo AndAlso OrderLineNo <> 0 Then

                        If Not StringsEqual(PropertyName, "ShipMasterCustomerId") Then
                            If Not StringsEqual(PropertyName, "ShipSubCustomerId") Then
                                If Not StringsEqual(PropertyName, "ShipAddressId") Then
                                    ' For any property other than the three ship-to fields, this
                                    ' jump leaves IsUpdateRequired True, so the share line is
                                    ' recomputed like any other line.
                                    GoTo skip
                                End If
                            End If
                        End If

                        ' Share lines follow their booth only when they were already in step:
                        ' before the change, the share line and its related line had the same ship
                        ' master and sub customer. A share line that had its own ship-to keeps it,
                        ' and IsUpdateRequired is set to False.
                        IsUpdateRequired = IIf(Not StringsEqual(CType(Me.PreservedOrderDetails.GetValue("ShipMasterCustomerId", oDetail.OrderLineNumber), String), CType(Me.PreservedOrderDetails.GetValue("ShipMasterCustomerId", oDetail.RelatedLineNumber), String)) _
                                            OrElse Me.PreservedOrderDetails.GetValue("ShipSubCustomerId", oDetail.OrderLineNumber) <> Me.PreservedOrderDetails.GetValue("ShipSubCustomerId", oDetail.RelatedLineNumber), False, True)
                    End If
skip:
                    If IsUpdateRequired Then

                        '***************************************************************************
                        ' FORCE Additional ACTIVATION              
                        '***************************************************************************
                        If StringsEqual(oDetail.LineTypeCodeString, "PK") AndAlso StringsEqual(PropertyName.ToUpper, "LINESTATUSCODE") Then
                            If Not oDetail.OnLineStatusChange() Then
                                UndoOrderChange(LinesToProcess)
                                Return False
                            End If
                        End If

                        '***************************************************************************
                        ' Reinstate Adjustment Amount
                        '***************************************************************************
                        oDetail.IsAdjustment = False


                        ' mainPackageId keeps its value across iterations and stays 0 until a PK
                        ' line is met. PC lines therefore match only a package line processed
                        ' earlier in this loop.
                        If StringsEqual(oDetail.LineTypeCodeString, "PK") AndAlso StringsEqual(PropertyName, "ProductDiscountId") Then
                            mainPackageId = oDetail.ProductId
                        End If

                        ' If either A.) the discount change is on a parent package and on one of its child lines or 
                        '    B.) any other change (which requires cascading) is made
                        ' then, update everything in our list
                        If (StringsEqual(oDetail.LineTypeCodeString, "PC") AndAlso StringsEqual(PropertyName, "ProductDiscountId") AndAlso (oDetail.PackageProductId = mainPackageId)) OrElse IsUpdateRequiredForDetail(Me.Details(x), PropertyName, OrderLineNo) Then

                            oDetail.SetPropertyAccess(False)
                            ' For a ship-via change spread over several lines, INV lines are
                            ' skipped when they are shipped and invoiced, fulfilment is pending,
                            ' or the line status is C or R.
                            If StringsEqual(PropertyName, "ShipViaCode") AndAlso oDetail.RelatedLineNumber <> oDetail.OrderLineNumber AndAlso aLines.Length > 1 Then
                                If StringsEqual(oDetail.Subsystem, "INV") Then
                                    If oDetail.InvoiceNumber.Length > 0 AndAlso StringsEqual(oDetail.FulfillStatusCodeString, "S") Then
                                        Continue For
                                    ElseIf StringsEqual(oDetail.FulfillStatusCodeString, "P") Then
                                        Continue For
                                    ElseIf StringsEqual(oDetail.LineStatusCodeString, "C") Then
                                        Continue For
                                    ElseIf StringsEqual(oDetail.LineStatusCodeString, "R") Then
                                        Continue For
                                    End If
                                End If
                            Else
                                ' A    'only set to TRUE for the current orderline
                                ' B    'only set to FALSE for all other orderlines
                                If StringsEqual(PropertyName, "MarketCode") AndAlso (oDetail.OrderLineNumber = OrderLineNo) Then
                                    MarketCodeAppliedOnOrderline = True
                                ElseIf StringsEqual(PropertyName, "MarketCode") AndAlso (oDetail.OrderLineNumber <> OrderLineNo) Then
                                    MarketCodeAppliedOnOrderline = False
                                End If
                            End If

                            If Not UpdateChangesToDetail(oDetail.OrderLineNumber, PropertyName, PropertyValue) Then
                                UndoOrderChange(LinesToProcess)
                                Return False
                            End If
                        End If

                        ' For discount and agency unit discount changes, the loop stops after the
                        ' first line that needed an update, other than a package line and its
                        ' component lines.
                        If StringsEqual(PropertyName, "ProductDiscountId") AndAlso Not (StringsEqual(oDetail.LineTypeCodeString, "PK") OrElse (StringsEqual(oDetail.LineTypeCodeString, "PC") AndAlso oDetail.PackageProductId = mainPackageId)) Then
                            Exit For
                        ElseIf StringsEqual(PropertyName, "AgencyUnitDiscount") Then
                            Exit For
                        End If
                    End If
                Next

                oList = New Hashtable


                ' A ship master customer change made on one line returns here. CAC reprocessing,
                ' amount computation and re-preserving are all skipped.
                If StringsEqual(PropertyName, "ShipMasterCustomerId") Then
                    If Not _IsOrderMasterChange Then
                        Return True
                    End If
                End If

                If Me.Details.Count > 0 Then

                    ' CHG0033133-TIOS Transaction Conflict
                    ' Reprocess CAC products before amount calculation on the lines.

                    If IsReProcessCACProductsRequired() Then
                        If Not ReProcessCACProducts() Then
                            UndoOrderChange(LinesToProcess)
                            Return False
                        End If
                    End If

                    If _RateCodePackageLineToRemove.Length Then
                        If RemoveRateCodePackageComponents(_RateCodePackageLineToRemove) = False Then
                            UndoOrderChange(LinesToProcess)
                            Return False
                        End If
                    End If
                    _RateCodePackageLineToRemove = String.Empty

                    'Calculate the amount for details
                    If ComputeAmountForDetails(Not StrComp("ActualCouponAmount", PropertyName, CompareMethod.Binary) = 0) = False Then
                        UndoOrderChange(LinesToProcess)
                        Return False
                    End If


                    If StringsEqual(PropertyName, "BaseAdjustment") Then
                        ChangeStatusOnAdjustment(OrderLineNo)
                    End If

                    'Responsible for raising a PropertyChanged Event

                    Me.IsDataPreserved = False
                    ' Setting IsDataPreserved to False first forces PreserveData to take a new
                    ' snapshot, which later changes are compared against.
                    Me.PreserveData()

                End If

                _IsOrderMasterChange = False
                Return True

            End If

        Catch ex As System.SystemException
            'only if an unexpected error occur will the transaction be cancelled
            Me.ValidationIssues.Add(New IssueBase(Me, "", IssueSeverityEnum.Error, Me, False, "Unexpected error encountered, your current change will be reset."))
            ' Only a SystemException is caught. After the change is undone, the function falls
            ' through and returns its default False.
            UndoOrderChange(LinesToProcess)
            Me.ClearApplicationIssues()
        End Try

    End Function

    Private Function UpdateBoothProductToShareProduct(ByVal OrderLineNumber As Integer) As Boolean

        Dim oParams As New System.Collections.Specialized.ListDictionary
        Dim oBOs() As IBusinessObject
        oParams.Add("ProductTypeCodeString", "SHARE")
        oParams.Add("RelatedLineNumber", OrderLineNumber)
        ' Selects the SHARE lines whose related line is the given line, so that booth changes
        ' reach each of them.
        oBOs = Me.Details.FindAll(oParams)


        'Find for any new child Details that may have been created
        For Each oBO As IOrderDetail In oBOs
            If StringsEqual(oBO.ProductTypeCodeString, "SHARE") Then
                Me.CopyBoothInformationToShareBooth(oBO)
            End If
        Next
    End Function

    ''' <summary>
    ''' Copies the parent booth's layout and pricing onto a share booth. The customer ids come from
    ''' the share line's own ship-to, not from the parent. Nothing is done when either line or
    ''' either booth is missing.
    ''' </summary>
    Private Function CopyBoothInformationToShareBooth(ByVal oDetail As IOrderDetail) As Boolean
        If Not oDetail Is Nothing AndAlso StringsEqual(oDetail.ProductTypeCodeString, "SHARE") Then
            Dim oParentDetail As IOrderDetail = oDetail.ParentDetail
            If oParentDetail IsNot Nothing AndAlso oParentDetail.Productbooth IsNot Nothing AndAlso oDetail.Productbooth IsNot Nothing Then
                oDetail.Productbooth.Location = oParentDetail.Productbooth.Location
                oDetail.Productbooth.BoothNumber = oParentDetail.Productbooth.BoothNumber
                oDetail.Productbooth.BoothTypeCode.Code = oParentDetail.Productbooth.BoothTypeCode.Code
                oDetail.Productbooth.Length = oParentDetail.Productbooth.Length
                oDetail.Productbooth.Width = oParentDetail.Productbooth.Width
                oDetail.Productbooth.AdjustmentSquareUnits = oParentDetail.Productbooth.AdjustmentSquareUnits
                oDetail.Productbooth.SquareUnits = oParentDetail.Productbooth.SquareUnits
                oDetail.Productbooth.MasterCustomerId = oDetail.ShipMasterCustomerId
                oDetail.Productbooth.SubCustomerId = oDetail.ShipSubCustomerId
                oDetail.Productbooth.FreeBadges = oParentDetail.Productbooth.FreeBadges
                oDetail.Productbooth.BoothPricingCode.Code = oParentDetail.Productbooth.BoothPricingCode.Code
                oDetail.Productbooth.BoothRateLinkFlag = oParentDetail.Productbooth.BoothRateLinkFlag
            End If
        End If
    End Function

    ''' <summary>
    ''' Determines if any product, whose ECAC code is updated, with Reprice = 'Y' 
    ''' exists. 
    ''' </summary>
    ''' <returns> True if CAC products to be reprocessed exist. Else false. </returns>
    ''' <remarks>
    ''' 10/2/2007  NEW CHG0025653 - Switch CAC Product
    ''' </remarks>
    Private Function IsReProcessCACProductsRequired() As Boolean
        For Each orderDetail As IOrderDetail In Details
            If orderDetail.IsResetCACProducts Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' CHG0033133-TIOS Transaction Conflict
    ''' Determines if there exist any CAC products, whose 
    ''' Reprice = 'Y', and reprocesses them.
    ''' </summary>
    ''' <returns>
    ''' True if there were no CAC products to be
    ''' reprocessed or if they were reprocessed successfully. False
    ''' if CAC products, to be reprocessed, exist but an error occurs
    ''' on reprocessing them.
    ''' </returns>
    ''' <remarks>
    ''' 10/3/2007  NEW CHG0025653 - Switch CAC Product
    ''' </remarks>
    Private Function ReProcessCACProducts() As Boolean
        Dim update As Boolean = True
        Dim CACProductsList As New ArrayList()

        'build an ArrayList of CAC products to be reprocessed
        For Each orderDetail As IOrderDetail In Details
            If orderDetail.IsResetCACProducts Then
                If StringsEqual(orderDetail.LineStatusCodeString, "A") Then
                    Dim key As String
                    ' When this parameter is "N", every active line asks for confirmation. A No
                    ' answer clears that line's flag and stops with False. If there is no response
                    ' yet, the line is still queued.
                    If Global.App.ApplicationRuntimeParameters.RecalculateNamedAssociateDues = "N" Then
                        RecalculateAssociateProductConfirmationIssue.Assert(True, Me)
                        key = RecalculateAssociateProductConfirmationIssue.GetKey(Me)
                        If Me.ValidationIssues.Item(key).Responded Then
                            If Me.ValidationIssues.Item(key).Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                                update = False
                            End If
                            Me.ValidationIssues.Remove(key)
                        End If
                    End If
                    If Not update Then
                        orderDetail.IsResetCACProducts = False
                        Return False
                    End If
                End If
                CACProductsList.Add(orderDetail)
            End If
        Next

        'regenerate the CAC product lines
        For i As Integer = 0 To CACProductsList.Count - 1
            Dim oDetail As IOrderDetail = CType(CACProductsList(i), IOrderDetail)
            ' The flag is cleared before regeneration so that IsReProcessCACProductsRequired no
            ' longer reports this line. Regeneration stops at the first failure, and lines after
            ' it keep their flag.
            oDetail.IsResetCACProducts = False
            If Not oDetail.ReGenerateCACProductLines() Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Changes the status of Order Master and Order Details.
    ''' </summary>
    ''' <remarks>
    ''' Method checks for status update on the specified orderline.
    ''' Checks the following conditions:
    ''' If the order master status is pending and payments (paidAmount) are paid on any order line
    ''' changes the status to 'A' - Active. And activates the zero priced orderlines.
    ''' If the order master status is pending and all order lines are pending and bases total amount is 0.00
    ''' changes the order master status to 'Active'.
    ''' If the order master status is active and has order line which is pending and baseTotalAmount is 0.00
    ''' changes the order line status to 'Active'.  
    ''' </remarks>
    Private Sub ChangeStatusOnAdjustment(ByVal OrderLineNo As Integer)
        Dim oDtl As IOrderDetail = Me.Details.FindObject("OrderLineNumber", OrderLineNo)

        If OrderLineNo > 0 Then
            If oDtl.PaidAmount > 0 AndAlso StringsEqual(Me.OrderStatusCodeString, "P") Then
                Me.OrderStatusCode.Code = "A"
                ActivateZeroPricedLines(oDtl)
            Else
                If StringsEqual(Me.OrderStatusCodeString, "P") AndAlso oDtl.BaseTotalAmount = 0 AndAlso _
                    StringsEqual(oDtl.LineStatusCodeString, "P") Then
                    ' PreventRecursion is held only while the header status is set, so that change
                    ' does not start another cascade.
                    _PreventRecursion = True
                    Me.OrderStatusCode.Code = "A"
                    _PreventRecursion = False
                End If
                If StringsEqual(Me.OrderStatusCodeString, "A") Then
                    If oDtl.BaseTotalAmount = 0 AndAlso StringsEqual(oDtl.LineStatusCodeString, "P") Then
                        oDtl.LineStatusCode.Code = "A"
                    ElseIf Not StringsEqual(oDtl.LineStatusCodeString, "B") AndAlso oDtl.PaidAmount >= oDtl.BaseTotalAmount Then
                        oDtl.LineStatusCode.Code = "A"
                        ActivateZeroPricedLines(oDtl)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When master line status is being changed from PENDING to Active
    ''' this method activates the zero priced lines
    ''' also if any related line of the specified master line 
    ''' </summary>
    ''' <param name="oMainLine">Specified main line.</param>
    Private Sub ActivateZeroPricedLines(ByVal oMainLine As IOrderDetail)
        Dim oRel As IOrderDetail
        For Each oRel In oMainLine.RelatedLines
            If StringsEqual(oRel.LineStatusCodeString, "P") Then          'Pending
                If oRel.BaseTotalAmount = 0 OrElse (oRel.Product.DirectPriceUpdateFlag AndAlso Not oRel.IsShortPayReject) Then
                    ' A line below level 1 is activated only when its parent is already active. A
                    ' parent activated earlier in this same loop therefore lets its children
                    ' follow.
                    If oRel.LineLevel > 1 AndAlso Not StringsEqual(oRel.ParentDetail.LineStatusCodeString, "A") Then
                        Continue For
                    End If
                    ' Recursion is suppressed around the status set so the related line does not
                    ' cascade back into this order.
                    oRel.PreventRecursion = True
                    oRel.LineStatusCode.Code = "A"
                    oRel.PreventRecursion = False
                End If
            End If
        Next
    End Sub

    '''*****************************************************************************
    ''' <summary>
    ''' This method checks if the passed line Number is to be recomputed.
    ''' </summary>
    ''' <param name="LineNumber">Lines needed to be checked</param>
    ''' <param name="LineNosToRecompute">Array of Lines to Recompute</param>
    '''*****************************************************************************
    Private Function IsRecomputeRequired(ByVal LineNumber As String, _
                                         ByVal LineNosToRecompute() As String) As Boolean
        Dim blnIsToRecompute As Boolean = False

        For i As Integer = 0 To CType((LineNosToRecompute.Length - 1), Integer)
            If LineNumber = CInt(LineNosToRecompute(i)) Then
                blnIsToRecompute = True
                Exit For
            End If
        Next

        Return blnIsToRecompute
    End Function

End Class
End Namespace

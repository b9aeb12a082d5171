' Part of the order line class that sets which fields users may edit when a line is updated and
' that handles the exhibition setup for booth, share and badge lines.
' SetReadOnlyPropertiesOnUpdate walks every value property in the schema while change
' notifications are suspended. It decides each field's lock from the line's subsystem and its
' line, fulfillment and product-type codes. The exhibition methods validate badge and share
' parentage and work on the product's booth records. Whether the exhibition product enforces
' inventory decides whether a booth is booked from a shared pool of unassigned booth records or is
' the line's own record renamed in place.
Option Explicit On

Imports CALNENIX.Client.Implementation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common.Utilities

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

    Public Overrides Sub SetReadOnlyPropertiesOnUpdate()

        Me.Container.DisableNotifyPropertyChange(True)
        'turn off notify to stop the endless loop that's caused by 
        'setting the readonly status on controls..which translates into notifying
        'the field.

        For Each vp As CALNENIX.API.Core.IValuePropertyInfo In Me.Schema.ValueProperties
            ' Visual Basic Case blocks never fall through, so each field name gets only the rule
            ' of the first Case that lists it, and any field listed nowhere goes to Case Else.
            Select Case vp.Name
                Case _
                    "LineStatusReasonCode", _
                    "ShipMasterCustomerId", "ShipSubCustomerId", "ShipAddressId", "ShipAddressTypeCode", _
                    "KeyCode", "ManualDiscountFlag", "ManualDiscountOverrideFlag", "PayFrequencyCode", _
                    "AutoPayMethodCode", "BlockSalesTaxFlag", "TrackingNumber", "Comments", "CommentsOnInvoiceFlag", _
                    "Description", "RateStructure", "RateCode", "PayPriority", "CouponCode", _
                    "ExamId", "Password", "GradeCode", "AttendanceFlag", "PriceBeginDate", "PricingCurrencyCode", _
                    "InvoicePostedFlag", "ConsolidatedAssociateClassAutoCreatedFlag", "DuesScheduleId", _
                    "AgencyDiscountPercent", "AgencyUnitDiscount", "ManualAgencyDiscountFlag", _
                    "TransferPrintDigitalCode", "EmailNotificationForDigitalSubscriptionFlag",
                    "OrderQuantity"

                    ' These fields always stay editable on update, whatever the subsystem or line
                    ' status.
                    Me.ReadOnly(vp.Name) = False

                Case "RenewToCCFlag"
                    Me.EnableDisableRenewToCCFlag()

                Case "FreeShippingId", "QualifiedForFreeShipping"
                    ' A free-shipping field is editable only on an INV line whose fulfillment is
                    ' not P or S and whose line status is not C or R. For example, an INV line
                    ' with fulfillment P is locked, and a MISC line is locked whatever its
                    ' statuses.
                    Me.ReadOnly(vp.Name) = (Not StringsEqual(Me.Subsystem, "INV") OrElse _
                                            (StringsEqual(Me.Subsystem, "INV") AndAlso _
                                             (StringInArr(Me.FulfillStatusCodeString, "P", "S") OrElse _
                                              StringInArr(Me.LineStatusCodeString, "C", "R"))))

                Case "StartIssue", "StartSupplement", "EndIssue", "EndSupplement"

                    ' Issue and supplement ranges can be edited only on subscription lines, which
                    ' are those with subsystem SUB.
                    Me.ReadOnly(vp.Name) = Not (Me.Subsystem = "SUB")

                Case "LineStatusCode", "ManualShipFlag"
                    ' Once an INV line has status R, its status and manual-ship flag are frozen;
                    ' lines in any other subsystem keep them editable.
                    Me.ReadOnly(vp.Name) = (StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(Me.LineStatusCodeString, "R"))

                Case "FulfillStatusCode"
                    ' Fulfillment status is also locked on INV lines whose product type is S, even
                    ' when the line status is not R.
                    Me.ReadOnly(vp.Name) = (StringsEqual(Me.Subsystem, "INV") AndAlso (StringsEqual(Me.LineStatusCodeString, "R") OrElse StringsEqual(Me.ProductTypeCodeString, "S")))

                Case "ShipDate"
                    ' Ship date can be edited only on an INV line whose fulfillment status is P.
                    Me.ReadOnly(vp.Name) = Not (StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(Me.FulfillStatusCodeString, "P"))

                Case "BaseUnitPrice"
                    If Me.IsUnitPriceReadOnly Then
                        Me.ReadOnly(vp.Name) = True
                    Else
                        Me.ReadOnly(vp.Name) = False
                    End If

                Case "BaseUnitDiscount"
                    ' When the line has no product discount, Exit Select leaves the unit
                    ' discount's current read-only state untouched.
                    If Me.ProductDiscountId.Length = 0 Then Exit Select
                    If Me.IsUnitDiscountReadOnly Then
                        Me.ReadOnly(vp.Name) = True
                    Else
                        Me.ReadOnly(vp.Name) = False
                    End If

                    'Fix no.5 of TI-250 ,enabling multiple line items without bill-ptr
                Case "ProductDiscountId"
                    Me.ReadOnly(vp.Name) = False

                Case "CycleBeginDate", "CycleEndDate"
                    ' Both cycle dates go through the same helper, so each cycle date reaches it
                    ' once per pass.
                    Me.EnableDisableBeginAndEndDates()

                Case "BaseShipAmount"
                    ' The ship amount can be typed in only when manual shipping is set; otherwise
                    ' it stays locked.
                    If Me.ManualShipFlag Then
                        Me.ReadOnly(vp.Name) = False
                    Else
                        Me.ReadOnly(vp.Name) = True
                    End If

                Case "BinLocation", "WarehouseId"
                    If Me.Subsystem = "INV" Then
                        Me.ReadOnly(vp.Name) = False
                    Else
                        Me.ReadOnly(vp.Name) = True
                    End If

                Case "InitialBeginDate"
                    Me.ReadOnly(vp.Name) = Not (Me.Subsystem = "MBR" OrElse _
                                                Me.Subsystem = "SUB")

                Case "RecurringCode"
                    If Me.Subsystem = "MISC" Then
                        Me.ReadOnly(vp.Name) = False
                    Else
                        Me.ReadOnly(vp.Name) = True
                    End If


                Case "MarketCode", "ListCode"
                    ' Market and list codes are locked only when a key code is entered and
                    ' KeyCodeInfo resolves to an object; an empty key code keeps them editable.
                    Me.ReadOnly(vp.Name) = (Me.KeyCode.Length > 0 AndAlso Not Me.KeyCodeInfo Is Nothing)
                Case "AlwaysRenewFlag"
                    Me.ReadOnly("AlwaysRenewFlag") = Not Me.IsLineMBRZiplink
                ' Fund, Campaign and the two solicitor fields are matched by empty Case blocks, so
                ' they skip the Case Else default and keep their current state. Only Appeal runs
                ' SetFundRelatedReadOnly.
                Case "Fund"
                Case "Campaign"
                Case "SolicitorMasterCustomer"
                Case "SolicitorSubCustomer"
                Case "Appeal" 'This will cascade to campaign
                    Me.SetFundRelatedReadOnly()
                Case "ShipViaCode"
                    ' AndAlso binds tighter than OrElse here, so the field is locked when it is an
                    ' INV line with fulfillment P or S, or when the line status is C or R in any
                    ' subsystem.
                    Me.ReadOnly(vp.Name) = StringsEqual(Me.Subsystem, "INV") AndAlso StringInArr(Me.FulfillStatusCodeString, "P", "S") OrElse _
                                           StringsEqual(Me.LineStatusCodeString, "C") OrElse _
                                           StringsEqual(Me.LineStatusCodeString, "R")
                Case Else

                    ' The ToLower call makes the userdefined prefix check case-insensitive. Any
                    ' other unlisted field is locked whenever the subsystem is non-empty, so an
                    ' MBR line locks it and a line with an empty subsystem leaves it editable.
                    If vp.Name.ToLower.StartsWith("userdefined") Then
                        Me.ReadOnly(vp.Name) = False
                    Else
                        Me.ReadOnly(vp.Name) = Me.Subsystem.Length > 0
                    End If
            End Select
        Next

        Me.Container.DisableNotifyPropertyChange(False) 'reset back to false
    End Sub

#Region "Certification"

    ''' <summary>
    ''' Returns False when the line already has certification and True otherwise; it sets no values
    ''' itself.
    ''' </summary>
    Public Overrides Function SetCertificationValues() As Boolean

        If Me.IsCertificationExists Then
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Exhibition"


    ''' <summary>
    ''' The badge issue key is computed first so the same key can be used later to remove a
    ''' responded issue or a stale one.
    ''' </summary>
    Public Overrides Function SetExhibitionValues() As Boolean
        Dim bKey As String = BadgeNotLinkedToBoothIssue.GetKey(Me)
        ' A BADGES line must hang under a BOOTH or SHARE parent. If it does not, the issue is
        ' added and dropped again once it has been responded to, but the method still returns
        ' False before any dates are copied.
        If StringsEqual(ProductTypeCodeString, "BADGES") AndAlso Not StringInArr(ParentDetail.ProductTypeCodeString, "BOOTH", "SHARE") Then
            Me.ValidationIssues.Add(New BadgeNotLinkedToBoothIssue(Me, ""))
            If Me.ValidationIssues(bKey).Responded Then Me.ValidationIssues.Remove(bKey)
            Return False
        Else
            If Me.ValidationIssues.Contains(bKey) Then Me.ValidationIssues.Remove(bKey)
        End If
        ' Cycle dates always follow the exhibition product's start and end dates, so any edited
        ' line dates are overwritten on every call.
        Me.CycleBeginDate = Me.Product.ExhibitionProduct.StartDate
        Me.CycleEndDate = Me.Product.ExhibitionProduct.EndDate
        ' A pending IP line under an accepted parent, on a product without direct price updates
        ' and not related to itself, is accepted automatically only when its total amount is
        ' exactly zero.
        If Me.ParentDetail.LineStatusCodeString = "A" AndAlso Not (Me.Product.DirectPriceUpdateFlag) AndAlso Me.RelatedLineNumber <> Me.OrderLineNumber AndAlso Me.LineStatusCodeString = "P" AndAlso Me.LineTypeCodeString = "IP" Then
            If Me.BaseTotalAmount = 0 Then
                Me.LineStatusCode.Code = "A"
            End If
        End If

        If Me.ProductTypeCodeString = "BOOTH" OrElse Me.ProductTypeCodeString = "SHARE" Then
            ' An accepted booth or share line without a booth number goes back to P, unless the
            ' default XBT line status is A.
            If Me.LineStatusCodeString = "A" AndAlso Me.BoothNumber.Length = 0 AndAlso Not StringsEqual(Me.GetDefaultLineStatus("XBT"), "A") Then
                Me.LineStatusCode.Code = "P"
            End If


        End If

        ' A SHARE line must sit under a BOOTH parent. The issue is added and then removed again by
        ' its key, and the method returns False.
        If StringsEqual(Me.ProductTypeCodeString, "SHARE") AndAlso Not StringsEqual(Me.ParentDetail.ProductTypeCodeString, "BOOTH") Then
            Me.ValidationIssues.Add(New ShareBoothAddIssue(Me))
            Me.ValidationIssues.Remove(ShareBoothAddIssue.GetKey(Me))
            Return False
        End If
        Return True
    End Function

    Public Overrides Function IsBoothValid() As Boolean
        Dim isvalid As Boolean = False
        ' With inventory enforced, the booth number must match a booth record in ProductBooths. On
        ' a miss, the collection is refilled with unbooked booths from GetFilterForBooth and
        ' searched once more.
        If Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
            Dim boothProduct As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth = Me.ProductBooths.FindObject("BoothNumber", Me.BoothNumber)

            isvalid = Not boothProduct Is Nothing
            If boothProduct Is Nothing Then
                Me.ProductBooths.Fill(True, GetFilterForBooth, True)
                boothProduct = Me.ProductBooths.FindObject("BoothNumber", Me.BoothNumber)
                isvalid = Not boothProduct Is Nothing
                ' InvalidBoothIssue.Assert is passed the negation of the result, so a failed
                ' lookup is reported against this line's booth number.
                InvalidBoothIssue.Assert(Not isvalid, Me, Me.BoothNumber)
            End If
        Else
            ' Without enforced inventory, a line whose own booth already carries this number is
            ' valid only if the number occurs exactly once in Product.Booths. Two or more matches
            ' are invalid, and no matches leave the result False without raising the issue.
            If Not Me.Productbooth Is Nothing AndAlso Me.Productbooth.BoothNumber = Me.BoothNumber Then
                Dim BoothCount = Me.Product.Booths.FindAll("BoothNumber", Me.BoothNumber)
                If Not BoothCount Is Nothing AndAlso BoothCount.Length > 1 Then
                    isvalid = False
                    InvalidBoothIssue.Assert(Not isvalid, Me, Me.BoothNumber)
                ElseIf Not BoothCount Is Nothing AndAlso BoothCount.Length = 1 Then
                    isvalid = True
                End If

            Else

                ' When the number is being newly given to this line, it is valid only if no booth
                ' on the product uses it yet.
                Dim boothProduct As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth = Me.Product.Booths.FindObject("BoothNumber", Me.BoothNumber)
                isvalid = boothProduct Is Nothing
                InvalidBoothIssue.Assert(Not isvalid, Me, Me.BoothNumber)
            End If
        End If

        Return isvalid
    End Function

    ''' <summary>
    ''' Builds a filter for booth records that match this line's booth number, booth product, show
    ''' product and location. The final clause keeps only booths with no order number and no
    ''' customer, meaning booths not yet booked.
    ''' </summary>
    Private Function GetFilterForBooth() As CALNENIX.API.Core.FilterItem
        Dim boothFilter As CALNENIX.API.Core.IFilterItem
        Dim filterExpression As New System.Text.StringBuilder

        With filterExpression
            .Append("BOOTH_NO=" & CALNENIX.Common.Functions.QuoteString(Me.BoothNumber))
            .Append(" and BOOTH_PRODUCT_ID=" & Me.ProductId.ToString)
            .Append(" and PRODUCT_ID=" & Me.ShowProduct.ProductId.ToString)
            .Append(" and LOCATION=" & CALNENIX.Common.Functions.QuoteString(Me.BoothLocation))
            .Append(" and ORDER_NO is NULL and MASTER_CUSTOMER_ID is NULL")
        End With

        boothFilter = New CALNENIX.API.Core.FilterItem(filterExpression.ToString)
        Return boothFilter
    End Function

    ''' <summary>
    ''' Moves this line from its current booth to BoothNumber. When the two numbers are equal it
    ''' returns True at once; past that point it returns Visual Basic's default False.
    ''' </summary>
    Private Function SetBoothInfo(ByVal BoothNumber As String, Optional ByVal ExistingBoothNumber As String = "") As Boolean

        If BoothNumber = ExistingBoothNumber Then
            Return True
        End If
        ' The string length is used as a Boolean here, so this branch runs only when an existing
        ' booth number was passed.
        If ExistingBoothNumber.Length Then
            ' [ST-TI-3497] Reset the Exhibit Product with the existing booth number
            ExistingBoothNumber = IIf(Me.Product.ExhibitionProduct.EnforceInventoryFlag, ExistingBoothNumber, BoothNumber)
            ResetBoothProduct(ExistingBoothNumber)
        End If

        ' Giving a booth to a pending line under a pending parent on an accepted order accepts
        ' both the parent and this line.
        If Me.OrderMaster.OrderStatusCodeString = "A" AndAlso _
            Me.LineStatusCodeString = "P" AndAlso _
            Me.ParentDetail.LineStatusCodeString = "P" Then

            ParentDetail.LineStatusCode.Code = "A"
            Me.LineStatusCode.Code = "A"
        End If

        'If enforce inventory then remove proforma booth product, book it
        If Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
            ' The placeholder booth held by this order line is removed before the chosen booth is
            ' booked, so the line does not hold two booth records.
            RemoveProformaBooth()
        End If

        UpdateBoothProduct(BoothNumber)

        If Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
            'SQ of the booth has changed.
            Me.IsBoothSizeChanged = True
            ' With enforced inventory, the booth's square units may have changed, so the line is
            ' flagged and the space reduction fee is recalculated.
            CalculateSpaceReductionFee()
        End If


    End Function

    ''' <summary>
    ''' Only BOOTH lines with enforced inventory have a pool record tied to their order line number,
    ''' so it is removed only in that case.
    ''' </summary>
    Private Sub RemoveProformaBooth()
        If Me.ProductTypeCodeString = "BOOTH" AndAlso Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
            Dim eBooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth = _
                                Me.ProductBooths.FindObject("OrderLineNumber", Me.OrderLineNumber)
            If Not eBooth Is Nothing Then
                Me.ProductBooths.Remove(eBooth)
            End If
        End If
    End Sub

    Private Sub ResetBoothProduct(ByVal ExistingBoothNumber As String)
        Dim eBooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth = Me.ProductBooths.FindObject("BoothNumber", ExistingBoothNumber)
        If Not eBooth Is Nothing Then
            ' Clearing the order and customer fields returns the booth to the unbooked pool that
            ' GetFilterForBooth selects.
            If Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
                eBooth.OrderNumber = ""
                eBooth.OrderLineNumber = 0
                eBooth.MasterCustomerId = ""
                eBooth.SubCustomerId = 0
            Else
                eBooth.BoothNumber = Me.BoothNumber
            End If
        End If
    End Sub

    Private Sub UpdateBoothProduct(ByVal BoothNumber As String)
        Dim eBooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
        ' With enforced inventory, the pool record with the requested number is booked. Otherwise
        ' the line's own booth record is renamed to that number.
        If Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
            eBooth = Me.ProductBooths.FindObject("BoothNumber", BoothNumber)
        Else
            eBooth = Me.Productbooth
            eBooth.BoothNumber = BoothNumber
        End If
        With eBooth
            .OrderNumber = Me.OrderNumber
            .OrderLineNumber = Me.OrderLineNumber
            .MasterCustomerId = Me.ShipMasterCustomerId
            .SubCustomerId = Me.ShipSubCustomerId

            ' Location and dimensions are copied from the line only for a line-owned booth, and
            ' only when they are set. A zero length, for example, keeps the booth's stored length.
            If Not Me.Productbooth Is Nothing AndAlso Not Me.Product.ExhibitionProduct.EnforceInventoryFlag Then
                If Me.BoothLocation.Length > 0 Then
                    ' Code validation is switched off before the location is assigned, so a
                    ' location code is stored without being checked.
                    .Location.ValidateCode = False
                    .Location.Code = Me.BoothLocation
                End If
                If Me.BoothLength > 0 Then .Length = Me.BoothLength
                If Me.BoothWidth > 0 Then .Width = Me.BoothWidth
                If Me.BoothAdjustmentSqUnits > 0 Then .AdjustmentSquareUnits = Me.BoothAdjustmentSqUnits
            End If
            ' Square units are length times width minus the adjustment. For example, a 10 by 20
            ' booth with an adjustment of 8 gets 192.
            .SquareUnits = CType(.Length * .Width - .AdjustmentSquareUnits, Decimal)
            .FreeBadges = Me.TotalFreeBadge
        End With

    End Sub

    Public Overrides Function CreateExhibitionBoothProduct() As Boolean
        ' Only BOOTH and SHARE lines without an existing booth record get one, which keeps
        ' repeated calls from adding duplicates. All paths return True.
        If Not StringInArr(Me.ProductTypeCodeString, "BOOTH", "SHARE") OrElse Not Me.Productbooth Is Nothing Then Return True
        Dim eBooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth = Me.ProductBooths.AddNew
        With eBooth
            ' The new booth is tied to the exhibition product of the parent product, not to this
            ' line's own product.
            .ProductId = Me.Product.ParentProductInfo.ExhibitionProduct.ProductId
            .OrderNumber = Me.OrderNumber
            .OrderLineNumber = Me.OrderLineNumber
            .MasterCustomerId = Me.ShipMasterCustomerId
            .SubCustomerId = Me.ShipSubCustomerId
            .FreeBadges = Me.TotalFreeBadge
        End With
        Return True
    End Function

    Public Overrides Function CreateExhibitionCustomer() As Boolean

        ' An exhibition customer record is created only for XBT lines whose ship customer has none
        ' yet. The ship customer is then marked as an exhibitor, and the method returns True
        ' either way.
        If Me.ShipCustomer.ExhibitionCustomer Is Nothing AndAlso StringsEqual(Me.Subsystem, "XBT") Then
            Dim eCust As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer = CType(Me.ShipCustomer.Children("ExhibitionCustomer"), CALNENIX.API.ExhibitionInfo.IExhibitionCustomers).AddNew
            With eCust
                .DirectoryName = Me.ShipCustomer.LabelName
                .CustomerAddressId = Me.ShipAddressId
                With .AddressTypeCode
                    .ValidateCode = False
                    .Code = Me.ShipAddressTypeCode.Code
                End With
                ' The new exhibition customer uses the primary address.
                .UsePrimaryAddressFlag = True
            End With
            Me.ShipCustomer.ExhibitorFlag = True

        End If
        CreateExhibitionCustomer = True
    End Function

    Public Overrides Function CreateBoothFeaturedProducts() As Boolean

        'If Exhibitor Order and BOOTH product and Order Line Status is Accepted
        'then Get the Exhibitor's Products and default those products with DefaultToShowFlag On.
        'The products to be defaulted will go into AVI tabs Items Featured Products grid.
        'This will happen only if the item does not exist on the OrderExhibitorBoothProduct tab.
        If StringsEqual(Me.Subsystem, "XBT") AndAlso _
            StringsEqual(Me.ProductTypeCodeString, "BOOTH") AndAlso _
            StringsEqual(Me.LineStatusCodeString, "A") Then
            ' Products already present are found by CustomerProductId and skipped, so running this
            ' again adds no duplicates.
            For Each customerProduct As CALNENIX.API.CustomerInfo.ICustomerProduct In Me.ShipCustomer.Products
                If customerProduct.DefaultToShowsFlag Then
                    Dim oOrderExBoothProd As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct = Me.ExhibitionBoothProducts.FindObject("CustomerProductId", customerProduct.CustomerProductId)
                    If oOrderExBoothProd Is Nothing Then
                        oOrderExBoothProd = Me.ExhibitionBoothProducts.AddNew
                        With oOrderExBoothProd
                            .CustomerProductId = customerProduct.CustomerProductId
                            ' Validation is turned off on both category codes before they are set,
                            ' so the customer's codes are copied unchecked.
                            .ProductCategoryCode.ValidateCode = False
                            .ProductCategorySubcode.ValidateCode = False
                            .ProductCategoryCode.Code = customerProduct.ProductCategoryCode.Code
                            .ProductCategorySubcode.Code = customerProduct.ProductCategorySubCode.Code
                            .ProductBrandName = customerProduct.ProductBrandName
                            .DirectoryDescription = customerProduct.DirectoryDescription
                        End With
                    End If
                End If
            Next
        End If

        Return True

    End Function

#End Region

End Class
End Namespace

' Records exhibition booth changes on an order line as history rows, creates zero-priced
' replacement order lines for single subscription or membership issues, and recomputes coupon
' amounts across an order's lines. CreateBoothHistoryRecords relies on HasChangesToBooth, which
' classifies a change by comparing the booth's current values with the Original version of its
' source DataRow. It then fills a history row from either the product's booth list or those
' original values. ReplaceIssue may fetch an audit rate through GetRateWithRIAudit, builds a new
' detail numbered after the highest existing line, dates it from the fulfillment record or from
' GetStartDateForIssue, then adds it to the order and saves the container. ComputeCouponAmount
' reverts invalid coupons from the order's preserved details and pushes the first entered coupon
' onto the other lines that carry one.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Methods"
#Region "ExhibitionBoothHistory"
    ''' <summary>
    ''' A history row is added only for an active XBT line of product type BOOTH whose booth has a
    ''' change that HasChangesToBooth recognises. The result is True on every path, whether or not a
    ''' row was added.
    ''' </summary>
    Public Overrides Function CreateBoothHistoryRecords() As Boolean

        Dim CreateBoothHistory As Boolean = True
        Dim objNewHistoryExhibitionBooth As IOrderExhibitionBoothHistory = Nothing
        Dim objAllBooths As IExhibitionProductBooth = Nothing
        Dim strChangeType As String = String.Empty


        ' HasChangesToBooth is evaluated last because of AndAlso, so it runs only for qualifying
        ' lines. It fills strChangeType by reference, and that value is then stored on the new
        ' history row.
        If (Utilities.StringsEqual(Subsystem, "XBT") AndAlso Utilities.StringsEqual(ProductTypeCodeString, "BOOTH") _
            AndAlso Utilities.StringsEqual(LineStatusCodeString, "A")) _
            AndAlso (HasChangesToBooth(strChangeType)) Then

            ' The history row is created inside the detail's own ExhibitionBoothHistories
            ' collection. Its "New" check relies on this count, so after this call later changes
            ' are no longer classified as new.
            objNewHistoryExhibitionBooth = ExhibitionBoothHistories.AddNew

            With objNewHistoryExhibitionBooth
                ' Code checking is switched off on all four code-typed fields before any of them
                ' is assigned below, so the copied values are stored without being checked against
                ' their code lists.
                .BoothTypeCode.ValidateCode = False
                .NewBoothTypeCode.ValidateCode = False
                .Location.ValidateCode = False
                .NewLocation.ValidateCode = False

                .ChangeTypeCode = strChangeType

                ' We are adding new exhibition booth
                If Utilities.StringsEqual(strChangeType, "New") Then
                    .BoothNumber = Productbooth.BoothNumber
                    .BoothProductId = Productbooth.BoothProductId
                    .BoothTypeCode.Code = Productbooth.BoothTypeCodeString
                    .Location = Productbooth.Location
                    .Length = Productbooth.Length
                    .Width = Productbooth.Width
                    ' The area is derived rather than copied. For example, length 10 by width 20
                    ' with an adjustment of 50 gives 150. The update branch below copies the
                    ' stored SquareUnits instead of recomputing them.
                    .SquareUnits = (Productbooth.Length * Productbooth.Width) - Productbooth.AdjustmentSquareUnits
                    .AdjustmentSquareUnits = Productbooth.AdjustmentSquareUnits

                    ' New fields are set to null
                    .SetNull("NewLength")
                    .SetNull("NewWidth")
                    .SetNull("NewSquareUnits")
                    .SetNull("NewAdjustmentSquareUnits")

                    ' We update an existing exhibition booth...
                Else
                    ' Under inventory enforcement the "before" values come from the product booth
                    ' whose number matches OriginalBoothNumber, which is the booth held before a
                    ' switch. If no booth matches, the before fields stay unset.
                    If Product.ExhibitionProduct.EnforceInventoryFlag Then
                        objAllBooths = ProductBooths.FindObject("BoothNumber", OriginalBoothNumber)
                        If Not objAllBooths Is Nothing Then
                            .BoothNumber = objAllBooths.BoothNumber
                            .BoothProductId = objAllBooths.BoothProductId
                            .BoothTypeCode.Code = objAllBooths.BoothTypeCodeString
                            .Location.Code = objAllBooths.LocationString
                            .Length = objAllBooths.Length
                            .Width = objAllBooths.Width
                            .SquareUnits = objAllBooths.SquareUnits
                            .AdjustmentSquareUnits = objAllBooths.AdjustmentSquareUnits
                        End If
                    ElseIf Productbooth.SourceRow("booth_type_code", DataRowVersion.Original) IsNot DBNull.Value Then
                        ' These conversions expect the other original columns to hold values,
                        ' because only booth_type_code is tested for DBNull before they run.
                        .BoothNumber = CStr(Productbooth.SourceRow("booth_no", DataRowVersion.Original))
                        .BoothProductId = CLng(Productbooth.SourceRow("booth_product_id", DataRowVersion.Original))
                        .BoothTypeCode.Code = CStr(Productbooth.SourceRow("booth_type_code", DataRowVersion.Original))
                        .Location.Code = CStr(Productbooth.SourceRow("location", DataRowVersion.Original))
                        .Length = CDec(Productbooth.SourceRow("length", DataRowVersion.Original))
                        .Width = CDec(Productbooth.SourceRow("width", DataRowVersion.Original))
                        .SquareUnits = CDec(Productbooth.SourceRow("sq_units", DataRowVersion.Original))
                        .AdjustmentSquareUnits = CDec(Productbooth.SourceRow("adjustment_sq_units", DataRowVersion.Original))
                    End If

                    ' In every update case the after side reflects the booth as it is now.
                    ' NewSquareUnits is copied from the booth, not recomputed from length and
                    ' width.
                    .NewBoothNumber = Productbooth.BoothNumber
                    .NewBoothProductId = Productbooth.BoothProductId
                    .NewBoothTypeCode.Code = Productbooth.BoothTypeCodeString
                    .NewLocation = Productbooth.Location
                    .NewLength = Productbooth.Length
                    .NewWidth = Productbooth.Width
                    .NewSquareUnits = Productbooth.SquareUnits
                    .NewAdjustmentSquareUnits = Productbooth.AdjustmentSquareUnits
                End If

            End With
        End If

        Return CreateBoothHistory
    End Function

#End Region

    ''' <summary>
    ''' Determine if OrderDetail has changes that need to be maintained in the Exhibition Booth History table
    ''' </summary>
    Private Function HasChangesToBooth(ByRef strChangeType As String) As Boolean
        ' The checks below run in priority order and the first match wins. A pending line or a
        ' missing booth gives no change, then come "New", the inventory booth switch, dimensions,
        ' location, booth number, booth type and finally ship customer. When nothing matches,
        ' strChangeType keeps whatever the caller passed in.
        Dim bReturn As Boolean = False

        Dim currentBooth As IExhibitionProductBooth = Me.Productbooth


        ' Abort if the line is pending or there is no booth number
        If Utilities.StringsEqual(LineStatusCodeString, "P") OrElse currentBooth Is Nothing OrElse String.IsNullOrEmpty(currentBooth.BoothNumber) Then
            strChangeType = ""
            Return False
        End If

        ' New Booth Check
        If ExhibitionBoothHistories.Count = 0 AndAlso _
           Utilities.StringsEqual(LineStatusCodeString, "A") Then
            ' "New" applies only while the line has no history rows at all. Once one exists, every
            ' later change is classified by the checks that follow.
            strChangeType = "New"
            Return True
        End If

        ' Switch Booth Number
        If Me.BoothNumber <> Me.OriginalBoothNumber AndAlso Product.ExhibitionProduct.EnforceInventoryFlag Then
            ' This compares the detail's own BoothNumber with OriginalBoothNumber, and only under
            ' inventory enforcement. Without enforcement, a number change is caught later by
            ' comparing against the booth row's original booth_no.
            strChangeType = "Switch_Booth_Number"
            Return True
        End If

        ' Get Original Booth Info
        ' Compare dimension properties
        If (Not (currentBooth.Length = currentBooth.SourceRow.Item("length", DataRowVersion.Original))) OrElse _
               (Not (currentBooth.Width = currentBooth.SourceRow.Item("width", DataRowVersion.Original))) OrElse _
               (Not (currentBooth.AdjustmentSquareUnits = currentBooth.SourceRow.Item("adjustment_sq_units", DataRowVersion.Original))) Then

            'determine if an increase or decrease in dimensions had occurred
            If (currentBooth.SquareUnits > currentBooth.SourceRow.Item("sq_units", DataRowVersion.Original)) Then
                ' Any difference in length, width or adjustment triggers this branch, and the
                ' label then depends on sq_units. With an original of 200, a current 240 gives
                ' Size_Increase and 160 gives Size_Decrease. Turning 10x20 into 20x10 keeps 200
                ' and gives Dimension_Change.
                strChangeType = "Size_Increase"
            ElseIf currentBooth.SquareUnits < currentBooth.SourceRow.Item("sq_units", DataRowVersion.Original) Then
                strChangeType = "Size_Decrease"
            Else
                strChangeType = "Dimension_Change"
            End If

            bReturn = True

            ' Switch Location Check
        ElseIf currentBooth.Location.Code <> Functions.NVLString(currentBooth.SourceRow.Item("location", DataRowVersion.Original)) Then

            ' The location is checked only when the dimensions are unchanged. The original value
            ' passes through Functions.NVLString before the comparison.
            strChangeType = "Switch_Location"
            bReturn = True

            ' Switch Booth Check
        ElseIf currentBooth.BoothNumber <> Functions.NVLString(currentBooth.SourceRow.Item("booth_no", DataRowVersion.Original)) Then

            ' Here the booth row's current number is compared with its own original booth_no. This
            ' catches switches the earlier check skips when inventory is not enforced.
            strChangeType = "Switch_Booth_Number"
            bReturn = True

            ' Switch booth type
        ElseIf Not Utilities.StringsEqual(currentBooth.BoothTypeCodeString, Functions.NVLString(currentBooth.SourceRow.Item("booth_type_code", DataRowVersion.Original))) Then

            ' The booth type is compared with Utilities.StringsEqual, while location and booth
            ' number above use the plain <> operator.
            strChangeType = "Switch_Booth_Type"
            bReturn = True

        ElseIf Not (ShipMasterCustomerId = Functions.NVLString(currentBooth.SourceRow.Item("master_customer_id", DataRowVersion.Original))) _
        OrElse Not (ShipSubCustomerId = currentBooth.SourceRow.Item("sub_customer_id", DataRowVersion.Original)) Then

            ' The line's ship-to customer ids are compared with the master_customer_id and
            ' sub_customer_id held in the booth row's original version.
            strChangeType = "Ship_Customer_Change" 'JC-1330
            bReturn = True

        End If

        Return bReturn
    End Function


    ''' <summary>
    ''' Check whether exhibition booth is defined for specified location.
    ''' </summary>
    Private Function IsBoothDefinedForLocation(ByVal Location As String) As Boolean
        ' A fresh booth collection is filtered only by location, with no product filter, and
        ' filled from the data source. The answer is whether at least one booth row came back.
        Dim objExhibitionBooths As IExhibitionProductBooths = CType(GetCollection(CType(8, CALNENIX.Enumerations.NamespaceEnum), "ExhibitionProductBooths"), IExhibitionProductBooths)
        objExhibitionBooths.FillMode = CType(4, CALNENIX.Enumerations.CollectionFillModeEnum)
        objExhibitionBooths.Filter.Add("Location", Location)
        objExhibitionBooths.Fill()

        If objExhibitionBooths.Count > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Calls the database function udf_GetRateWithRIAuditTypeFlag with the product id, the given
    ''' rate structure, the default rate structure of the current organization and unit, and the
    ''' order date. The first row's RATE_STRUCTURE and RATE_CODE are then resolved through
    ''' ProductRates.GetRate. The result is Nothing when no row comes back.
    ''' </summary>
    Private Function GetRateWithRIAudit(ByVal SubProductID As Long, ByVal SubRateSturcture As String, ByVal ProductRates As IProductRateCodes) As IProductRateCode

        Dim ds As DataSet
        Dim getRateSet As RequestSet

        Dim objRate As IProductRateCode = Nothing
        Dim ProductRateCodes As IProductRateCodes

        ProductRateCodes = Product.RateCodes
        getRateSet = New RequestSet

        'Get RI Audit RateCode for the Subscription
        Dim RateQuery As New StringBuilder
        With RateQuery
            ' The query text is built by concatenation. String arguments pass through
            ' Functions.QuoteString, while the product id is appended as a bare number.
            .Append("SELECT *  FROM dbo.udf_GetRateWithRIAuditTypeFlag(")
            .Append(SubProductID)
            .Append(", ")
            .Append(Functions.QuoteString(SubRateSturcture))
            .Append(",")
            .Append(Functions.QuoteString(CachedApplicationData.ApplicationDataCache.DefaultRateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId).RateStructure))
            .Append(", ")
            .Append(Functions.QuoteString(Functions.InvariantDateFormat(OrderDate.Date)))
            .Append(")")

        End With
        Dim InitialRateQuery As New DataAccess.SimpleRequest("RateWithRIAudit", RateQuery.ToString(), Nothing)
        InitialRateQuery.IsUdfRequest = True
        getRateSet.Add(InitialRateQuery)
        ' fill the request set
        ds = GetDataSet(getRateSet)

        ' Only the first returned row is used, and any further rows are ignored.
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            objRate = ProductRates.GetRate(ds.Tables(0).Rows(0).Item("RATE_STRUCTURE").ToString, ds.Tables(0).Rows(0).Item("RATE_CODE").ToString)
        End If

        Return objRate

    End Function

    ''' <summary>
    ''' Works only for SUB and MBR lines. Any other subsystem returns Nothing without changes. For
    ''' MBR, SubscriptionIssueFulfillmentObject must be supplied, because it is dereferenced without
    ''' a check. The result is the new saved detail, or Nothing when the audit rate is missing or
    ''' the save fails.
    ''' </summary>
    Public Overrides Function ReplaceIssue(ByVal IssueNumberToReplace As Integer, Optional ByVal IssueSuplementNo As Integer = 0, Optional ByVal ShipVia As String = "", Optional ByVal SubscriptionIssueFulfillmentObject As ISubscriptionIssueFulfillment = Nothing) As IOrderDetail

        Dim lMaxOrderLineNumber As Integer
        Dim bHasRIAuditCode As Boolean = False
        Dim LastStartDate As Date, objInvalidIssue As InvalidSubscriptionIssue = Nothing, objCurrentSubscription As IOrderMembershipSubscription
        Dim objProductAccount As Base.ProductInfo.ProductAccount = Nothing, strProductName As String, strKey As String

        Dim objOrderDetail As IOrderDetail = Nothing
        Dim objSubProductRIAudit As IProductRateCode = Nothing
        Dim objValidationIssue As InvalidSubscriptionIssue
        Dim ProcessDate As Date

        If Utilities.StringsEqual(Subsystem, "SUB") OrElse Utilities.StringsEqual(Subsystem, "MBR") Then

            objSubProductRIAudit = Nothing
            objCurrentSubscription = Nothing
            strProductName = Product.ShortName
            ' The missing-audit-rate and missing-issue-date validation issues are both keyed with
            ' GetKey(Me), so they share one key. While either one is recorded, the other is not
            ' added, and clearing one clears the key for both.
            strKey = InvalidSubscriptionIssue.GetKey(Me)

            ' Use the financial batch date if we're in a financial batch so the accounts are extended correctly
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                ' LastStartDate is the date part of either the batch date or the server time. It
                ' later becomes the order date and invoice date, and it is the date used to look
                ' up the product account.
                ProcessDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                LastStartDate = ProcessDate.Date
            Else
                ProcessDate = App.ServerDateTime
                LastStartDate = ProcessDate.Date
            End If

            If Utilities.StringsEqual(Subsystem, "SUB") Then
                ' A SUB line reads the audit flag from its own rate code. An MBR line reads it
                ' from the membership subscription matching the fulfillment's product, using the
                ' fulfillment's rate structure and code.
                bHasRIAuditCode = RateCodeItem.IncludeInAuditFlag

            ElseIf Utilities.StringsEqual(Subsystem, "MBR") Then
                ' The FindObject result is used directly, so a membership subscription with the
                ' fulfillment's product id must exist on this line.
                objCurrentSubscription = MembershipSubscriptions.FindObject("SubProductId", SubscriptionIssueFulfillmentObject.ProductId)
                bHasRIAuditCode = objCurrentSubscription.Product.RateCodes _
                                .GetRate(SubscriptionIssueFulfillmentObject.SubRateStructureString, _
                                         SubscriptionIssueFulfillmentObject.SubRateCodeString).IncludeInAuditFlag
            End If

            ' When the rate is included in the audit, the replacement must carry the audit rate.
            ' If none is found, Nothing is returned, and a validation issue is raised when no issue
            ' with the same key is already recorded.
            If bHasRIAuditCode Then
                If Utilities.StringsEqual(Subsystem, "SUB") Then

                    objSubProductRIAudit = GetRateWithRIAudit(ProductId, RateStructureString, Product.RateCodes)


                ElseIf Utilities.StringsEqual(Subsystem, "MBR") Then
                    objSubProductRIAudit = GetRateWithRIAudit(SubscriptionIssueFulfillmentObject.ProductId, SubscriptionIssueFulfillmentObject.SubRateStructureString, objCurrentSubscription.Product.RateCodes)

                End If

                If objSubProductRIAudit Is Nothing Then
                    objInvalidIssue = New InvalidSubscriptionIssue(Me)

                    If Utilities.StringsEqual(Subsystem, "MBR") Then
                        strProductName = objCurrentSubscription.Product.ShortName
                    End If

                    objInvalidIssue.ProductName = strProductName
                    objInvalidIssue.RIAuditCodeNotDefined = True
                    If Not Me.ValidationIssues.Contains(strKey) Then
                        Me.ValidationIssues.Add(objInvalidIssue)
                    End If
                    Return Nothing
                End If
            ElseIf Me.ValidationIssues.Contains(strKey) Then
                ' When the rate is not audited, any issue already stored under this key is
                ' cleared, including one raised earlier for undefined issue dates.
                Me.ValidationIssues.Remove(strKey)
            End If

            objOrderDetail = Nothing

            'Replacing the issue
            For Each objOrderDetail In Me.OrderMaster.Details

                If lMaxOrderLineNumber < CInt(objOrderDetail.OrderLineNumber) Then
                    lMaxOrderLineNumber = CInt(objOrderDetail.OrderLineNumber)
                End If

            Next

            Dim lCurrentLineNumber As Integer = lMaxOrderLineNumber + 1
            objOrderDetail = CType(Me.OrderMaster.Details.CreateNew(), IOrderDetail)

            If Utilities.StringsEqual(Subsystem, "SUB") Then
                ' A SUB replacement starts from values copied by CopyDetailBack out of the order's
                ' preserved details. Many of those values are then overwritten below.
                CopyDetailBack(Me.OrderMaster.PreservedOrderDetails, objOrderDetail)

            ElseIf Utilities.StringsEqual(Subsystem, "MBR") Then

                If (SubscriptionIssueFulfillmentObject IsNot Nothing) Then
                    ' The account is the one effective on LastStartDate. When none exists, the
                    ' Assert raises a product account issue against the new detail, and the
                    ' account fields below are left unset.
                    objProductAccount = objCurrentSubscription.Product.Accounts.GetProductAccountForDate(LastStartDate)
                    '--Check if the product account is defined or not for the product being ordered.

                    ProductAccountInvalidIssue.Assert(objProductAccount Is Nothing, objOrderDetail, Nothing)

                    objOrderDetail.ShipMasterCustomerId = SubscriptionIssueFulfillmentObject.MasterCustomerId
                    objOrderDetail.ShipSubCustomerId = SubscriptionIssueFulfillmentObject.SubCustomerId
                    objOrderDetail.OrganizationId = SubscriptionIssueFulfillmentObject.OrganizationId
                    objOrderDetail.OrganizationUnitId = SubscriptionIssueFulfillmentObject.OrganizationUnitId
                    objOrderDetail.ParentProduct = SubscriptionIssueFulfillmentObject.ParentProduct
                    objOrderDetail.ProductCode = SubscriptionIssueFulfillmentObject.ProductCode
                    objOrderDetail.ProductId = SubscriptionIssueFulfillmentObject.ProductId
                    ' A membership replacement becomes a single SUB line of product type "I". It
                    ' is linked back to this membership line through RelatedLineNumber.
                    objOrderDetail.Subsystem = "SUB" 'Setting the corresponding source system property
                    objOrderDetail.RequestedQuantity = 1
                    objOrderDetail.PackageProductId = 0
                    objOrderDetail.ProductTypeCode = objOrderDetail.ProductTypeCode.List("I").ToCodeObject

                    objOrderDetail.ShipAddressTypeCode = SubscriptionIssueFulfillmentObject.AddressTypeCode
                    objOrderDetail.ShipAddressId = SubscriptionIssueFulfillmentObject.CustomerAddressId
                    objOrderDetail.OrderQuantity = SubscriptionIssueFulfillmentObject.FulfilledQuantity

                    objOrderDetail.RelatedLineNumber = Me.OrderLineNumber

                    objOrderDetail.Xrate = Me.Xrate
                    objOrderDetail.XrateDate = Me.XrateDate
                    objOrderDetail.PricingCurrencyCode = Me.PricingCurrencyCode
                    objOrderDetail.PriceBeginDate = Me.PriceBeginDate
                    objOrderDetail.LineTypeCodeString = Me.LineTypeCodeString

                    If objProductAccount IsNot Nothing Then
                        objOrderDetail.AccountBeginDate = objProductAccount.EffectiveBeginDate
                        objOrderDetail.ARAccount = objProductAccount.ARAccountString
                        objOrderDetail.PplAccount = objProductAccount.PplAccountString
                        objOrderDetail.PayFrequencyCodeString = "IMMEDIATE"
                        If (Me.AutoPayMethodCodeString = "NONE") Then
                            objOrderDetail.AutoPayMethodCodeString = "NONE"
                        End If
                        objOrderDetail.DueDate = Me.DueDate
                    End If
                    objOrderDetail.RevenueDistributionBeginDate = Me.RevenueDistributionBeginDate
                    objOrderDetail.InitialBeginDate = Me.InitialBeginDate


                    ' The subscription's ship-via code is kept only when a shipping account is
                    ' defined for it under SUB. Otherwise it is cleared.
                    If objCurrentSubscription.ShipViaCodeString.Length > 0 AndAlso IsShippingAccountDefinedForShipVia(objCurrentSubscription.ShipViaCodeString, _
                        objCurrentSubscription.ShipViaCodeString, "SUB") Then
                        objOrderDetail.ShipViaCodeString = objCurrentSubscription.ShipViaCodeString
                    Else
                        objOrderDetail.ShipViaCodeString = String.Empty
                    End If

                End If
            End If

            ' PreventRecursion stays True through all the assignments below and is reset just
            ' before the line is added to the order. SetPropertyAccess(False) is applied to this
            ' detail, not to the new one.
            objOrderDetail.PreventRecursion = True
            SetPropertyAccess(False)

            objOrderDetail.OrderLineNumber = lCurrentLineNumber
            objOrderDetail.LineStatusCode.Code = "A"

            ' A LineStatusDate still at the default Date value is replaced with the server's
            ' current date.
            If (objOrderDetail.LineStatusDate = New Date) Then objOrderDetail.LineStatusDate = ServerDateTime.Date

            objOrderDetail.LineStatusReasonCode = objOrderDetail.LineStatusReasonCode.List("REPLACEMENT").ToCodeObject

            ' This compares this line's Subsystem, so MBR replacements skip the block and keep the
            ' ship-via set above. An explicit ShipVia is used only when a shipping account exists
            ' for it, otherwise an empty code is set. With no ShipVia argument, this line's own
            ' ship-via is copied.
            If Subsystem = "SUB" Then
                If (ShipVia.Length > 0) Then
                    If IsShippingAccountDefinedForShipVia(ShipVia, ShipVia, Subsystem) Then
                        objOrderDetail.ShipViaCode = objOrderDetail.ShipViaCode.List(ShipVia).ToCodeObject
                    Else
                        objOrderDetail.ShipViaCode = objOrderDetail.ShipViaCode.List(String.Empty).ToCodeObject()
                    End If
                Else

                    objOrderDetail.ShipViaCodeString = ShipViaCodeString

                End If
            End If

            objOrderDetail.OrderDate = LastStartDate
            ' Each replacement gets a fresh invoice number from App.NextNumber rather than reusing
            ' this line's number.
            objOrderDetail.InvoiceNumber = CStr(App.NextNumber("ORDER_DETAIL", "INVOICE_NO"))
            objOrderDetail.InvoiceDate = LastStartDate

            objOrderDetail.LineLevel = CInt(Me.LineLevel + 1)

            ' A replacement covers exactly one issue and one supplement, so the start and end
            ' values are equal.
            objOrderDetail.StartIssue = IssueNumberToReplace
            objOrderDetail.EndIssue = IssueNumberToReplace

            objOrderDetail.StartSupplement = IssueSuplementNo

            objOrderDetail.EndSupplement = IssueSuplementNo

            objOrderDetail.VATCategoryCode = objOrderDetail.VATCategoryCode.List(String.Empty).ToCodeObject

            objOrderDetail.Batch = String.Empty
            objOrderDetail.MarketCode = String.Empty
            objOrderDetail.KeyCode = String.Empty
            objOrderDetail.ListCode = String.Empty

            objOrderDetail.CurrencyCode = Me.OrderMaster.CurrencyCodeString

            If SubscriptionIssueFulfillmentObject IsNot Nothing Then
                ' With a fulfillment record, its issue dates are used directly. Otherwise the
                ' cycle runs from this issue's date to the day before the next issue. For example,
                ' if issue 6 starts on the 15th, issue 5's cycle ends on the 14th. When no next
                ' issue exists, CycleEndDate is left unset.
                objOrderDetail.CycleBeginDate = SubscriptionIssueFulfillmentObject.IssueInfo.IssueDate
                objOrderDetail.CycleEndDate = SubscriptionIssueFulfillmentObject.IssueInfo.IssueEndDate
            Else
                objOrderDetail.CycleBeginDate = GetStartDateForIssue(IssueNumberToReplace)
                Dim dtNextIssueDate As Date = GetStartDateForIssue(IssueNumberToReplace + 1)
                If dtNextIssueDate <> New Date Then objOrderDetail.CycleEndDate = DateAdd("d", -1, dtNextIssueDate)
            End If

            strKey = InvalidSubscriptionIssue.GetKey(Me)

            ' A begin date still at the default Date value means the issue is not defined. A new
            ' issue is recorded, but it is dropped at once if the stored entry is already marked
            ' as responded. When a date is found, any issue under this key is cleared.
            If objOrderDetail.CycleBeginDate = New Date Then

                objValidationIssue = New InvalidSubscriptionIssue(Me)
                objValidationIssue.IssuesNotDefined = True

                If Not Me.ValidationIssues.Contains(strKey) Then
                    Me.ValidationIssues.Add(objValidationIssue)

                    If Me.ValidationIssues.Item(strKey).Responded Then
                        Me.ValidationIssues.Remove(strKey)
                    End If
                End If
            ElseIf Me.ValidationIssues.Contains(strKey) Then
                Me.ValidationIssues.Remove(strKey)
            End If

            ' The description uses this line's product short name, even for MBR replacements,
            ' followed by the two cycle dates in their default string form.
            objOrderDetail.Description = Product.ShortName & " " & objOrderDetail.CycleBeginDate & " To " & objOrderDetail.CycleEndDate
            objOrderDetail.GraceDate = objOrderDetail.CycleEndDate

            ' Every base and actual amount is zeroed so that the replacement line carries no
            ' charge.
            objOrderDetail.BaseUnitPrice = 0
            objOrderDetail.BaseUnitPriceTaxable = 0
            objOrderDetail.BaseUnitDiscount = 0
            objOrderDetail.BaseTotalAmount = 0
            objOrderDetail.BaseTaxAmount = 0
            objOrderDetail.BaseShipAmount = 0
            objOrderDetail.BaseAdjustment = 0
            objOrderDetail.BaseExtendedAmount = 0
            objOrderDetail.BaseTotalAmount = 0
            objOrderDetail.BaseShipTaxAmount = 0
            objOrderDetail.BaseVatTaxAmount = 0
            objOrderDetail.BaseCancellationAmount = 0
            objOrderDetail.BaseCouponAmount = 0

            'Actual Amounts
            objOrderDetail.ActualUnitPrice = 0
            objOrderDetail.ActualUnitPriceTaxable = 0
            objOrderDetail.ActualUnitDiscount = 0
            objOrderDetail.ActualCouponAmount = 0
            objOrderDetail.ActualTotalAmount = 0
            objOrderDetail.ActualTaxAmount = 0
            objOrderDetail.ActualShipAmount = 0
            objOrderDetail.ActualShipTaxAmount = 0
            objOrderDetail.ActualVatTaxAmount = 0
            objOrderDetail.ActualAdjustment = 0
            objOrderDetail.ActualCancellationAmount = 0
            objOrderDetail.ActualExtendedAmount = 0

            objOrderDetail.OrderQuantity = 1
            objOrderDetail.BackIssuesFlag = True
            objOrderDetail.LineStatusCode = objOrderDetail.LineStatusCode.List("A").ToCodeObject
            objOrderDetail.RenewalNoticeCount = 0
            objOrderDetail.ProrateFlag = False
            objOrderDetail.TaxableFlag = False
            objOrderDetail.PackageFlag = False
            objOrderDetail.FulfillStatusCode = objOrderDetail.FulfillStatusCode.List("N").ToCodeObject
            objOrderDetail.CommentsOnInvoiceFlag = False
            objOrderDetail.RenewalCreatedFlag = True
            objOrderDetail.AgencyReference = String.Empty
            objOrderDetail.AgencyDiscountPercent = 0
            objOrderDetail.AgencyUnitDiscount = 0
            objOrderDetail.ProductDiscountId = String.Empty
            objOrderDetail.ManualDiscountOverrideFlag = False
            objOrderDetail.TaxCategoryCode = objOrderDetail.TaxCategoryCode.List(String.Empty).ToCodeObject

            objOrderDetail.VATCategoryCode = objOrderDetail.VATCategoryCode.List(String.Empty).ToCodeObject
            objOrderDetail.TrackingNumber = String.Empty
            objOrderDetail.Comments = String.Empty

            objOrderDetail.RenewalNoticeCount = 0
            objOrderDetail.PayPriority = 0

            ' When bHasRIAuditCode is True, objSubProductRIAudit is never Nothing here, because
            ' the method returned earlier otherwise. A SUB line without an audited rate keeps the
            ' rate copied by CopyDetailBack.
            If bHasRIAuditCode Then
                objOrderDetail.RateStructure = objSubProductRIAudit.RateStructure
                objOrderDetail.RateCode = objSubProductRIAudit.RateCode
            ElseIf SubscriptionIssueFulfillmentObject IsNot Nothing Then
                objOrderDetail.RateStructure = SubscriptionIssueFulfillmentObject.SubRateStructure
                objOrderDetail.RateCode = SubscriptionIssueFulfillmentObject.SubRateCode
            End If
            objOrderDetail.SetReadOnlyPropertiesOnUpdate()
            objOrderDetail.PreventRecursion = False
            Me.OrderMaster.Details.Add(objOrderDetail)

            ' The whole order container is saved. On failure Nothing is returned, although the new
            ' detail has already been added to Details.
            If Not Me.OrderMaster.Container.Save() Then
                Return Nothing
            End If

        End If

        Return objOrderDetail

    End Function

    ''' <summary>
    ''' Looks up the subscription issue by IssueSeq and SupplementSeq, both converted to Long. The
    ''' default Date value is returned for non-SUB lines or when no issue matches, and callers test
    ''' for that value.
    ''' </summary>
    Private Function GetStartDateForIssue(ByVal IssueNumber As Integer, Optional ByVal SupplementSeq As Integer = 0) As Date
        Dim dtIssueDate As Date = Nothing
        Dim objIssue As ISubscriptionIssue
        Dim lkeys As New Collections.Specialized.ListDictionary

        If Utilities.StringsEqual(Subsystem, "SUB") Then
            lkeys.Add("IssueSeq", CType(IssueNumber, Long))
            lkeys.Add("SupplementSeq", CType(SupplementSeq, Long))
            objIssue = CType(Product.SubscriptionProduct.Issues.FindObject(lkeys), ISubscriptionIssue)
            If Not objIssue Is Nothing Then
                dtIssueDate = objIssue.IssueDate
            End If

        End If

        Return dtIssueDate

    End Function
    ''' <summary>
    ''' Returns False only when a newly entered coupon is invalid, after restoring the coupon
    ''' preserved for this line. Every other path applies amounts and returns True.
    ''' </summary>
    Public Overrides Function ComputeCouponAmount() As Boolean
        Dim objOrderDetailsForComputeCoupon As IOrderDetail
        Dim strFirstCouponCodeEntered As String = String.Empty

        ' A line with no base price cannot hold a coupon, so the code is cleared before any other
        ' check.
        If Me.BaseUnitPrice = 0 Then
            Me.CouponCode = String.Empty
        End If

        ' No coupon now and none preserved means there is nothing to recompute.
        If _
            (Me.CouponCode.Length = 0) AndAlso _
            Utilities.StringsEqual(Me.CouponCode, CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("CouponCode", Me.OrderLineNumber))) _
        Then
            Return True
        End If


        If Me.CouponCode.Length > 0 Then

            If Not Me.IsCouponValid Then
                'Undo the CouponCode change when coupon is invalid
                Me.CouponCode = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("CouponCode", Me.OrderLineNumber))
                Return False
            End If

            strFirstCouponCodeEntered = Me.CouponCode

            'Changed if condition as per new 3nf table structure
            If Utilities.StringsEqual(Me.Coupon.OrderScopeRuleCodeString, "LINE") Then
                ApplyCouponAmount(strFirstCouponCodeEntered)
                Return True
            End If

        ElseIf _
            (Me.CouponCode.Length = 0) AndAlso _
            (Not String.IsNullOrEmpty(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("CouponCode", Me.OrderLineNumber)))) Then

            ' Removing a coupon that was LINE-scoped reapplies with an empty code on this line
            ' only. Removing any other coupon falls through with an empty code, so the loop below
            ' can also run.
            If IsPrevCouponScopeRuleLine(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("CouponCode", Me.OrderLineNumber))) Then
                ApplyCouponAmount(strFirstCouponCodeEntered)
                Return True
            Else
                strFirstCouponCodeEntered = Me.CouponCode
            End If

        End If

        ' This line is recomputed first. Each other line is visited only when the order itself
        ' carries a coupon code.
        ApplyCouponAmount(strFirstCouponCodeEntered)

        For Each objOrderDetailsForComputeCoupon In Me.OrderMaster.Details

            If (objOrderDetailsForComputeCoupon.OrderLineNumber <> Me.OrderLineNumber) Then

                If Not Utilities.StringsEqual(OrderMaster.CouponCode, String.Empty) Then

                    ' Only lines that already hold a different non-empty coupon are switched to
                    ' the first entered code. Lines without a coupon stay without one.
                    If objOrderDetailsForComputeCoupon.CouponCode.Length > 0 AndAlso strFirstCouponCodeEntered.Length > 0 AndAlso Not Utilities.StringsEqual(objOrderDetailsForComputeCoupon.CouponCode, strFirstCouponCodeEntered) Then
                        objOrderDetailsForComputeCoupon.CouponCode = strFirstCouponCodeEntered
                    End If

                    ' Validity is checked against this line's coupon, not the visited line's. When
                    ' it is invalid, the InvalidCouponIssue entry is removed and this line's
                    ' coupon is restored from the preserved details.
                    If Not Me.IsCouponValid Then

                        If (Me.ValidationIssues.Contains("InvalidCouponIssue")) Then
                            Me.ValidationIssues.Remove("InvalidCouponIssue")
                        End If

                        Me.CouponCode = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("CouponCode", Me.OrderLineNumber))
                    Else
                        ApplyCouponAmount(strFirstCouponCodeEntered)
                    End If


                End If

            End If
        Next

        Return True
    End Function
#End Region


End Class
End Namespace

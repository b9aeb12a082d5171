' Handles an order line's response to property edits, along with the product lookups and amount
' totals that response needs. ValidatePropertyChange is the entry point. It resolves the line's
' product through GetProduct/SetProductIdIfUnique or GetComponentProduct, then hands the line to
' OrderMaster through AddProduct, AddComponent or RecomputeOrderLines. Other helpers total
' OrderMaster.Transactions per line, walk OrderMaster.Details to find a line's sub-product lines,
' sync pledge data with payment schedules and run the ECD620_SP stored procedure. Problems are
' recorded in ValidationIssues under keys from each issue's GetKey, and the methods share the
' PreventRecursion, _IsAmbiguousProduct and ProductId state.
Imports System.Text
Imports CALNENIX.Common

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region " Private Data Members "
#End Region

#Region " Protected/Private Methods "

    ''' <summary>
    ''' Builds and runs ECD620_SP with nine input and three output parameters. The returned text
    ''' depends only on QRes.Success: on failure it is the joined validation messages, which are
    ''' also recorded as a StoredProcedureExecutionError; on success it is a fixed message.
    ''' </summary>
    Public Function ExecuteECD620_SP(ByVal strRunMode As String, ByVal strProductCode As String, ByVal strParentProduct As String, ByVal Filter As String, ByVal InsertFilesIntoECDTable As Boolean, Optional ByVal pTRSJobId As Long = 0) As String
        Dim Cmd As SqlObjects.IStoredProcedureRequest
        Dim QR As SqlObjects.IQueryRequest
        Dim QRes As SqlObjects.IQueryResult
        Dim sb As StringBuilder
        Dim nIdx As Integer

        ' The default of 0 means "allocate one", so each call without an explicit id draws a new
        ' trs_job_id from NextNumber.
        If pTRSJobId = 0 Then
            pTRSJobId = [Global].App.NextNumber("trs_job", "trs_job_id")
        End If

        Cmd = New SqlObjects.StoredProcedureRequest("ECD620_SP")

        With Cmd.InvocationParameters
            .Add(New SqlObjects.StoredProcedureParameterItem("pn_Trs_JOB_ID", pTRSJobId, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Run_Mode", strRunMode, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Org_ID", Me.BusinessContext.OrgId, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Org_Unit_ID", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pd_Process_Date", [Global].App.ServerDateTime, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Product_Code", strProductCode, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Parent_Product", strParentProduct, ParameterDirection.Input))
            ' Filter must not be Nothing, because ToString is called on it before the call is
            ' sent.
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Additional_Filter", Filter.ToString(), ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pb_Insert_Records", InsertFilesIntoECDTable, ParameterDirection.Input))
            .Add(New SqlObjects.StoredProcedureParameterItem("pn_Error_Code", 0, ParameterDirection.Output))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Error_Msg", "", ParameterDirection.Output))
            .Add(New SqlObjects.StoredProcedureParameterItem("pv_Log_Msg", "", ParameterDirection.Output))

        End With

        QR = New SqlObjects.QueryRequest(Cmd, Nothing)

        QRes = [Global].App.Execute(QR)

        If QRes.Success = False Then
            sb = New StringBuilder

            ' Each message is followed by a newline, so two messages A and B give "A" newline "B"
            ' newline, and that same text is both stored and returned.
            For nIdx = 0 To QRes.ValidationMessages.Count - 1
                sb.Append(QRes.ValidationMessages.Item(nIdx))
                sb.Append(System.Environment.NewLine)
            Next

            Me.ValidationIssues.Add(New ProductInfo.StoredProcedureExecutionError("ECD620", sb.ToString))

            Return sb.ToString

        Else
            Return "ECD620 executed successfully."

        End If

    End Function
    ''' <summary>
    ''' Returns the badge sub-product whose code matches BadgeProductCode, but only for XBT lines
    ''' with a BOOTH or SHARE product, or for MTG lines, and only while today lies within the
    ''' sub-product's availability window. Every failure path adds an InvalidBadgeProductIssue and
    ''' returns Nothing. The success path removes any such issue.
    ''' </summary>
    Private Function GetBadgeProduct(ByVal BadgeProductCode As String) As API.ProductInfo.IProduct

        Dim ProdSubProd As API.ProductInfo.IProduct
        Dim searchString As String
        Dim Prd As API.ProductInfo.IProduct = Nothing
        ' The key is taken before the issue is added so that the issue just added can be looked up
        ' under it.
        Dim IssueKey As String = InvalidBadgeProductIssue.GetKey(Me)

        If Utilities.StringsEqual(Subsystem, "XBT") AndAlso Utilities.StringInArr(Product.ProductTypeCodeString, "BOOTH", "SHARE") Then
            searchString = "BADGES"
        ElseIf Utilities.StringsEqual(Subsystem, "MTG") Then
            searchString = "BADGE"
        Else
            Me.ValidationIssues.Add(New InvalidBadgeProductIssue(Me))

            ' An issue already marked Responded under this key is removed at once instead of being
            ' left in ValidationIssues.
            If Me.ValidationIssues(IssueKey).Responded Then
                Me.ValidationIssues.Remove(IssueKey)
            End If

            Return Nothing
        End If

        For Each ProdSubProd In Product.SubProducts
            ' A Nothing BadgeProductCode never matches, so it always ends in the not-found branch
            ' below.
            If BadgeProductCode IsNot Nothing AndAlso Utilities.StringsEqual(ProdSubProd.ProductCode, BadgeProductCode) Then
                Prd = ProdSubProd
                Exit For
            End If
        Next

        If Prd IsNot Nothing Then
            ' Only the date part of the server time is compared. The expiration test applies only
            ' when ExpirationDate is not the default Date, so a product with no expiration set
            ' never counts as expired.
            If [Global].App.ServerDateTime.Date < Prd.AvailableDate OrElse ([Global].App.ServerDateTime.Date > Prd.ExpirationDate AndAlso CDate(CStr(Prd.ExpirationDate)) <> Nothing) Then
                Me.ValidationIssues.Add(New InvalidBadgeProductIssue(Me))
                If Me.ValidationIssues(IssueKey).Responded Then
                    Me.ValidationIssues.Remove(IssueKey)
                End If
                Return Nothing
            End If
        Else
            Me.ValidationIssues.Add(New InvalidBadgeProductIssue(Me))
            If Me.ValidationIssues(IssueKey).Responded Then
                Me.ValidationIssues.Remove(IssueKey)
            End If
            Return Nothing
        End If

        IssueKey = InvalidBadgeProductIssue.GetKey(Me)
        If ValidationIssues.Contains(IssueKey) Then
            ValidationIssues.Remove(IssueKey)
        End If
        Return Prd

    End Function
    ''' <summary>
    ''' Counts every matching transaction, including those from the CURRWO and FAR003J applications.
    ''' </summary>
    Private Function ComputeWriteOffAmount(ByVal OrderLineNumber As Integer) As Decimal
        Return ComputeWriteOffAmount(OrderLineNumber, False)
    End Function
    ''' <summary>
    ''' Sums OrderMaster.Transactions with type code "5" for the given line. For example, amounts 10
    ''' and 15, where the 10 came from Application CURRWO, give 25, or 15 when IgnoreAdvanceWriteOff
    ''' is True.
    ''' </summary>
    Private Function ComputeWriteOffAmount(ByVal OrderLineNumber As Integer, ByVal IgnoreAdvanceWriteOff As Boolean) As Decimal
        Dim Trans As API.AccountingInfo.IARTransaction
        Dim ComputedWoAmount As Decimal = 0
        Dim IsWriteOffTransaction As Boolean
        For Each Trans In OrderMaster.Transactions

            IsWriteOffTransaction = False

            If IgnoreAdvanceWriteOff Then
                If Not Utilities.StringInArr(Trans.Application, "CURRWO", "FAR003J") AndAlso Utilities.StringsEqual(Trans.TransactionTypeCodeString, "5") AndAlso Trans.OrderLineNumber = OrderLineNumber Then
                    IsWriteOffTransaction = True
                End If
            Else
                If Utilities.StringsEqual(Trans.TransactionTypeCodeString, "5") AndAlso Trans.OrderLineNumber = OrderLineNumber Then
                    IsWriteOffTransaction = True
                End If
            End If

            If IsWriteOffTransaction Then
                ' The display mode decides per transaction whether the base or the actual amount
                ' is added, so the total is in the currency the order is showing.
                If OrderMaster.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.BaseCurrency Then
                    ComputedWoAmount += Trans.BaseAmount
                Else
                    ComputedWoAmount += Trans.ActualAmount
                End If
            End If
        Next
        Return ComputedWoAmount
    End Function
    ''' <summary>
    ''' Totals posted transactions with type codes "1", "2" or "3" on the given line, in base or
    ''' actual currency per the display mode. With no match the Decimal default of 0 is returned.
    ''' </summary>
    Private Function ComputeLinePaymentsAmount(ByVal OrderLineNumber As Integer) As Decimal
        Dim ComputedPaymentAmount As Decimal
        Dim Trans As API.AccountingInfo.IARTransaction
        For Each Trans In Me.OrderMaster.Transactions
            If Utilities.StringInArr(Trans.TransactionTypeCodeString, "1", "2", "3") AndAlso Trans.PostedFlag AndAlso Trans.OrderLineNumber = OrderLineNumber Then
                If Me.OrderMaster.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.BaseCurrency Then
                    ComputedPaymentAmount += Trans.BaseAmount
                Else
                    ComputedPaymentAmount += Trans.ActualAmount
                End If
            End If
        Next
        Return ComputedPaymentAmount
    End Function
    ''' <summary>
    ''' Adds up the named property across this line's related sub-product lines. For example,
    ''' related lines "3,5" whose property values are 10 and 2.5 give 12.5. The value of each line
    ''' must convert with CDec.
    ''' </summary>
    Private Function GetSubProductSummaryAmount(ByVal PropertyName As String) As Decimal
        Dim item As Integer, strRelatedSubProductLines() As String
        Dim SubProductLine As API.OrderInfo.IOrderDetail
        Dim RelaredSubProductLines As String

        ' The function name serves as the accumulator, starting at 0, so no related lines yields
        ' 0.
        GetSubProductSummaryAmount = 0
        RelaredSubProductLines = GetRelatedSubProductLines()
        If Not RelaredSubProductLines Is Nothing AndAlso RelaredSubProductLines.Length > 0 Then
            strRelatedSubProductLines = Split(RelaredSubProductLines, ",")
            For item = 0 To strRelatedSubProductLines.Length - 1
                SubProductLine = CType(CType(Me.OrderMaster.Details, Core.IBusinessObjectCollection).FindObject("OrderLineNumber", CInt(strRelatedSubProductLines(item))), API.OrderInfo.IOrderDetail)
                GetSubProductSummaryAmount += CDec(SubProductLine.GetPropertyValue(PropertyName))
            Next
        End If

    End Function
    Private Function GetRelatedSubProductLines_New() As String

        Dim sb As New System.Text.StringBuilder()
        Dim arrRelatedLines As ArrayList = New ArrayList()
        Dim arrSubProductGroup() As String
        Dim strSubProductGroup As String
        Dim item As Integer

        strSubProductGroup = OrderMaster.GetRelatedLineNos(Me.OrderLineNumber)
        If strSubProductGroup.Length > 0 Then
            arrSubProductGroup = Split(strSubProductGroup, ",")
            For item = 0 To arrSubProductGroup.Length - 1
                If CInt(arrSubProductGroup(item)) <> OrderLineNumber AndAlso Not arrRelatedLines.Contains(arrSubProductGroup(item)) Then
                    arrRelatedLines.Add(arrSubProductGroup(item))
                    sb.Append(arrSubProductGroup(item))
                    sb.Append(",")
                End If
            Next
            ' Strips the trailing comma left by the loop. It is guarded so an empty result stays
            ' empty.
            If sb.ToString.Length <> 0 Then
                sb.Remove(Len(sb.ToString()) - 1, 1)
            End If
        End If

        Return sb.ToString
    End Function
    Private Function GetRelatedSubProductLines() As String

        Dim RelatedSubProdLines As New System.Text.StringBuilder()
        Dim lineLevel As Integer
        Dim parentLevel As Integer
        Dim previousLineLevel As Integer
        Dim relatedLineNumber As Integer
        Dim orderDetailIntex As Integer
        Dim baseLineNumber As Integer
        Dim orderDetailObj As API.OrderInfo.IOrderDetail

        baseLineNumber = OrderLineNumber
        relatedLineNumber = 0

        lineLevel = 0
        parentLevel = 0
        previousLineLevel = 0

        For orderDetailIntex = 0 To OrderMaster.Details.Count - 1
            orderDetailObj = Me.OrderMaster.Details(orderDetailIntex)

            With orderDetailObj
                If (baseLineNumber = .OrderLineNumber AndAlso lineLevel = 0) OrElse (baseLineNumber = .RelatedLineNumber) OrElse _
                   (.RelatedLineNumber = relatedLineNumber AndAlso .LineLevel >= lineLevel) OrElse _
                   (.RelatedLineNumber = parentLevel AndAlso .LineLevel >= lineLevel) Then

                    baseLineNumber = CInt(IIf(.RelatedLineNumber = baseLineNumber, .RelatedLineNumber, baseLineNumber))

                    ' State advances only when the match moves to a new related line or level. A
                    ' level jump that is not exactly one below the remembered previous level
                    ' records the last match as the parent.
                    If (.RelatedLineNumber <> relatedLineNumber OrElse .LineLevel <> lineLevel) Then
                        If (previousLineLevel <> (.LineLevel - 1)) Then
                            parentLevel = relatedLineNumber
                            previousLineLevel = lineLevel
                        End If

                        lineLevel = .LineLevel
                        relatedLineNumber = .OrderLineNumber
                    End If

                    ' This line itself can match the first condition but is never listed.
                    If (OrderLineNumber <> .OrderLineNumber) Then
                        RelatedSubProdLines.Append(.OrderLineNumber & ",")
                    End If
                End If
            End With
        Next

        If RelatedSubProdLines.ToString.Length <> 0 Then
            RelatedSubProdLines.Remove(Len(RelatedSubProdLines.ToString()) - 1, 1)
        End If

        Return RelatedSubProdLines.ToString
    End Function
    ''' <summary>
    ''' Re-adds the order's default premiums for FND lines that have an appeal. This happens when
    ''' Appeal or BaseUnitPrice is the column in question and the line is new, or when it is an
    ''' existing line with status "P" where either of those two values has actually changed.
    ''' </summary>
    Private Sub ValidateFndDefaultPremiums(ByVal ColName As String)
        If Me.OrderMaster IsNot Nothing AndAlso Utilities.StringsEqual(Me.Subsystem, "FND") AndAlso Me.Appeal.Length > 0 Then

            If Utilities.StringInArr(ColName, "BaseUnitPrice", "Appeal") Then
                If Me.IsNewObjectFlag OrElse (Not Me.IsNewObjectFlag AndAlso Utilities.StringsEqual(Me.LineStatusCodeString, "P") AndAlso (Me.IsPropertyValueChanged("Appeal") OrElse Me.IsPropertyValueChanged("BaseUnitPrice"))) Then
                    Me.OrderMaster.AddDefaultPremiums(Me)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reacts to a column change on this line. Notifications on the container and parent are
    ''' suspended for the whole call and restored in Finally, which also runs on each Exit Sub.
    ''' PreventRecursion is set once the real work starts, and every early exit after that point
    ''' clears it first.
    ''' </summary>
    Private Sub ValidatePropertyChange(ByVal ColName As String, ByVal Value As Object)

        Dim ComponentPresent As Boolean
        Dim ExecuteRecomputeOrderLines As Boolean = False

        Try
            ' IsAddressChanged is reset on every call, whatever path is taken later.
            Me.IsAddressChanged = False

            Me.Container.DisableNotifyPropertyChange(True)

            If Me.ParentObject IsNot Nothing Then
                Me.ParentObject.DisableNotifyPropertyChange() = True
            End If

            'ERO288------ PPI300-----Begin
            If Me.SourceRow.RowState = DataRowState.Detached Or Me.SourceRow.RowState = DataRowState.Unchanged Then
                Exit Sub
            End If

            'ERO288------ PPI300-----End
            If ColName = "ProductId" Or ColName = "ProductCode" Or ColName = "ParentProduct" Then
                If ProductId <> 0 AndAlso ProductCode.Length <> 0 AndAlso ParentProduct.Length = 0 Then
                    Exit Sub
                End If
            End If

            PreventRecursion = True

            ' A line without an OrderMaster borrows it from the container's parent. If there is
            ' still none, nothing else can run.
            If Me.OrderMaster Is Nothing Then
                If Me.Container.ParentObject IsNot Nothing Then
                    Me.OrderMaster = CType(Me.Container.ParentObject, API.OrderInfo.IOrderMaster)
                End If
            End If

            If Me.OrderMaster Is Nothing Then
                PreventRecursion = False
                Exit Sub
            End If

            _ErrorExists = False

            Select Case SourceRow.RowState

                ' For a new row with neither a product code nor a product id, only the ship-to
                ' data is resynced. This happens when the line's ship customer differs from the
                ' order's. The address is reset and derived again, and on failure the four ship
                ' fields are nulled.
                Case DataRowState.Added
                    If ProductCode.Length = 0 AndAlso ProductId = 0 Then
                        If Not Utilities.StringsEqual(ShipMasterCustomerId, Me.OrderMaster.ShipMasterCustomerId) OrElse ShipSubCustomerId <> OrderMaster.ShipSubCustomerId Then
                            ShipAddressId = 0
                            If Me.SetAddressInfo(False) Then
                                Me.RateStructure.Code = GetQualifiedStructure()

                                If Me.RateStructureString.Length <> 0 Then
                                    ' The order's rate structure replaces the line's when the
                                    ' line's has the higher sort priority. For example, line
                                    ' priority 3 against order priority 1 takes the order's code.
                                    If Me.SortPriority(Me.RateStructureString) > Me.SortPriority(Me.OrderMaster.RateStructureString) Then
                                        Me.RateStructure.Code = Me.OrderMaster.RateStructureString
                                    End If
                                End If
                            Else
                                Me.SetNull("ShipMasterCustomerId")
                                Me.SetNull("ShipSubCustomerId")
                                Me.SetNull("ShipAddressTypeCode")
                                Me.SetNull("ShipAddressId")
                            End If
                        End If
                        PreventRecursion = False
                        Exit Sub
                    End If
                    ' A line number already present in Details is treated like an edit:
                    ' OrderMaster recomputes it. The flag then stops AddProduct or AddComponent
                    ' from running again below.
                    If IsLineExists(Me.OrderLineNumber) Then
                        If Me.ReadOnly(ColName) Then
                            PreventRecursion = False
                            Exit Sub
                        End If
                        OrderMaster.RecomputeOrderLines(ColName, Value, Me.OrderLineNumber)
                        ExecuteRecomputeOrderLines = True
                    ElseIf Me.ParentProduct.Length <> 0 AndAlso Me.ProductCode.Length <> 0 Then
                        Dim RelatedSubProduct As API.OrderInfo.IOrderDetail = Nothing

                        RelatedSubProduct = CType(CType(Me.OrderMaster.Details, Core.IBusinessObjectCollection).FindObject("OrderLineNumber", Me.RelatedLineNumber), API.OrderInfo.IOrderDetail)

                        If RelatedSubProduct IsNot Nothing AndAlso RelatedSubProduct.Product IsNot Nothing AndAlso RelatedSubProduct.Product.PackageSelectionTypeCodeString = "SELECT" AndAlso RelatedSubProduct.Product.ProductTypeCodeString = "P" Then
                            If Not GetComponentProduct(Me.ProductCode) Then
                                Me.IsLineDirty() = True
                                PreventRecursion = False
                                Exit Sub
                            End If

                            ' ProductId was just set by GetComponentProduct, so this lookup
                            ' matches on the resolved id and not on the code.
                            Dim Component As API.ProductInfo.IProductComponent = CType(CType(RelatedSubProduct.Product.Components, Core.IBusinessObjectCollection).FindObject("ComponentProductId", Me.ProductId), API.ProductInfo.IProductComponent)

                            If Component IsNot Nothing Then
                                ComponentPresent = True
                                Dim key As String = InvalidProductForOrderIssue.GetKey(Me)
                                If Me.ValidationIssues.Contains(key) Then
                                    Me.ValidationIssues.Remove(key)
                                End If
                            Else
                                ' The product exists but is not in the package, so the line keeps
                                ' a ComponentNotAllowed issue and loses its ProductCode.
                                Me.IsLineDirty() = True
                                PreventRecursion = False
                                InvalidProductForOrderIssue.Add(Me, Enumerations.OrderInfo.InvalidProductIssueType.ComponentNotAllowed)
                                Me.SetNull("ProductCode")
                                Exit Sub
                            End If
                        Else
                            If Not GetProduct(Me.ProductCode, Me.ParentProduct) Then
                                Me.IsLineDirty() = True
                                PreventRecursion = False
                                Exit Sub
                            End If
                        End If
                    ElseIf Me.ProductCode.Length <> 0 AndAlso Me.ParentProduct.Length = 0 Then
                        If Not GetProduct(Me.ProductCode, String.Empty) Then
                            Me.IsLineDirty() = True
                            PreventRecursion = False
                            Exit Sub
                        End If
                    End If

                    ' Component lines attach to their related package line, and all others go
                    ' through AddProduct. A row with a ProductId but no ProductCode passes every
                    ' lookup above and arrives here directly.
                    If Not ExecuteRecomputeOrderLines Then
                        If ComponentPresent Then
                            Me.OrderMaster.AddComponent(Me.ProductId, Me.RelatedLineNumber)
                        Else
                            Me.OrderMaster.AddProduct(Me)
                            ' A coupon is cleared once AddProduct runs if it is no longer valid
                            ' for the line.
                            If (CouponCode.Length > 0 AndAlso Not IsCouponValid) Then
                                CouponCode = String.Empty
                            End If
                        End If

                        ' For ECD lines whose product has DCD files, the file ids are passed to
                        ' AddDCDFiles only when the computed fulfil status is "A". The array is
                        ' sized to the collection count so each file gets one slot.
                        If Utilities.StringsEqual(Me.Subsystem.ToUpper, "ECD") AndAlso Me.Product.DCDFiles IsNot Nothing Then
                            Me.FulfillStatusCode.Code = GetFufillStatusCode()
                            If Me.FulfillStatusCodeString = "A" Then
                                Dim lFileIds(CType(Me.Product.DCDFiles, Core.IBusinessObjectCollection).Count - 1) As Long
                                For i As Integer = 0 To CType(Me.Product.DCDFiles, Core.IBusinessObjectCollection).Count - 1
                                    lFileIds(i) = Me.Product.DCDFiles(i).FileId
                                Next
                                AddDCDFiles(lFileIds)
                            End If
                        End If
                    End If

                ' Edits to existing rows are always delegated to OrderMaster unless the column is
                ' read-only.
                Case DataRowState.Modified

                    If Me.ReadOnly(ColName) Then
                        PreventRecursion = False
                        Exit Sub
                    End If

                    OrderMaster.RecomputeOrderLines(ColName, Value, Me.OrderLineNumber)

            End Select

            PreventRecursion = False

            EnableDisableRenewToCCFlag()

        Finally
            Me.Container.DisableNotifyPropertyChange(False)

            If Me.ParentObject IsNot Nothing Then
                Me.ParentObject.DisableNotifyPropertyChange() = False
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Acts only when the auto-pay method is CC: RenewToCCFlag becomes editable for renewable MBR
    ''' or SUB products and read-only otherwise. For other methods its read-only state is left
    ''' unchanged.
    ''' </summary>
    Private Sub EnableDisableRenewToCCFlag()

        If Utilities.StringsEqual(AutoPayMethodCodeString, "CC", True) Then
            If Product.RenewableFlag AndAlso Utilities.StringInArr(Subsystem, "MBR", "SUB") Then
                Me.ReadOnly("RenewToCCFlag") = False
            Else
                Me.ReadOnly("RenewToCCFlag") = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Searches Products by code. No match adds a ComponentNotAvailable issue, nulls ProductCode
    ''' and returns False. Exactly one match sets ProductId. Several matches set _IsAmbiguousProduct
    ''' and return False without an issue. An empty code skips the search and returns True.
    ''' </summary>
    Private Function GetComponentProduct(ByVal ProductCode As String) As Boolean
        Dim Prds As API.ProductInfo.IProducts = CType(Me.GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products"), API.ProductInfo.IProducts)

        CType(Prds, Core.IBusinessObjectCollection).FillMode = Enumerations.CollectionFillModeEnum.Search

        If ProductCode.Length <> 0 Then
            CType(Prds, Core.IBusinessObjectCollection).Filter.Add("ProductCode", ProductCode)
            CType(Prds, Core.IBusinessObjectCollection).Fill()

            If CType(Prds, Core.IBusinessObjectCollection).Count = 0 Then
                InvalidProductForOrderIssue.Add(Me, Enumerations.OrderInfo.InvalidProductIssueType.ComponentNotAvailable)
                Me.SetNull("ProductCode")
                Return False
            ElseIf CType(Prds, Core.IBusinessObjectCollection).Count = 1 Then
                ProductId = Prds.Item(0).ProductId
            Else
                _IsAmbiguousProduct = True
                Return False
            End If
        End If

        ' Reached only on success, so a stale InvalidProductForOrderIssue from an earlier failed
        ' attempt is removed.
        Dim sKey As String = InvalidProductForOrderIssue.GetKey(Me)
        If Me.ValidationIssues.Contains(sKey) Then
            Me.ValidationIssues.Remove(sKey)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Returns True when any detail carries the given line number. A number of zero or below is
    ''' never looked up and yields the default False.
    ''' </summary>
    Private Function IsLineExists(ByVal OrderLineNumber As Integer) As Boolean
        Dim I As Int16

        If OrderLineNumber > 0 Then
            For I = 0 To CType(CType(Me.OrderMaster.Details, Core.IBusinessObjectCollection).Count - 1, Int16)
                If Me.OrderMaster.Details(I).OrderLineNumber = OrderLineNumber Then
                    IsLineExists = True
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Returns the MeetingProduct of the first product matching both ParentProduct and ProductCode.
    ''' If either value is empty or nothing matches, it returns Nothing.
    ''' </summary>
    Private Function GetParentProduct(ByVal ParentProduct As String, ByVal ProductCode As String) As API.MeetingInfo.IMeetingProduct
        Dim Prds As API.ProductInfo.IProducts = CType(Me.GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products"), API.ProductInfo.IProducts)

        If ParentProduct.Length <> 0 AndAlso ProductCode.Length <> 0 Then
            CType(Prds, Core.IBusinessObjectCollection).Filter.Add("ParentProduct", ParentProduct)
            CType(Prds, Core.IBusinessObjectCollection).Filter.Add("ProductCode", ProductCode)
            CType(Prds, Core.IBusinessObjectCollection).Fill()

            If CType(Prds, Core.IBusinessObjectCollection).Count > 0 Then
                Return Prds.Item(0).MeetingProduct
            End If
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Counts PRODUCT rows for the code and parent in the current org and org unit, leaving out any
    ''' filter whose value is empty. ProductId is set only when exactly one row matches. For
    ''' example, two rows return 2 and leave ProductId unchanged.
    ''' </summary>
    Private Function SetProductIdIfUnique(ByVal ProductCode As String, ByVal ParentProduct As String) As Integer

        Dim sSelect As New StringBuilder
        Dim iResult As Integer
        ' "where 1=1" lets every optional condition below start with "and" however many are added.
        sSelect.AppendLine(" select PRODUCT_ID " & _
                                 " from PRODUCT" & _
                                " where 1=1 ")

        If Not String.IsNullOrEmpty(ProductCode) Then
            sSelect.Append(" and PRODUCT_CODE = " & Functions.QuoteString(ProductCode))

        End If
        If Not String.IsNullOrEmpty(ParentProduct) Then
            sSelect.Append(" and PARENT_PRODUCT = " & Functions.QuoteString(ParentProduct))
        End If
        sSelect.Append(" and ORG_ID = " & Functions.QuoteString(Me.BusinessContext.OrgId))
        sSelect.Append(" and ORG_UNIT_ID = " & Functions.QuoteString(Me.BusinessContext.OrgUnitId))

        Dim req As Interfaces.IRequest = New DataAccess.SimpleRequest("PRODUCT", sSelect.ToString, Nothing)
        Dim res As Interfaces.IResultSet = [Global].App.GetData(req)
        Dim dset As DataSet

        dset = res.Unpack()

        ' A missing dataset, or one without exactly one table, leaves the count at 0, which
        ' callers treat as not found.
        If (dset IsNot Nothing) AndAlso (dset.Tables.Count = 1) Then
            iResult = dset.Tables(0).Rows.Count
            If iResult = 1 Then
                ProductId = CLng(dset.Tables(0).Rows(0).Item("PRODUCT_ID"))
            End If
        End If

        Return iResult

    End Function
    ''' <summary>
    ''' Loads a product by id within the line's organization and unit. It returns it only when
    ''' exactly one is found, otherwise Nothing.
    ''' </summary>
    Private Function GetProduct(ByVal TransferProductId As Long) As API.ProductInfo.IProduct

        Dim Prds As API.ProductInfo.IProducts = CType([Global].GetCollectionReadOnly(OrganizationId, OrganizationUnitId, Enumerations.NamespaceEnum.ProductInfo, "Products"), API.ProductInfo.IProducts)

        GetProduct = Nothing

        Prds.Fill(TransferProductId)
        If CType(Prds, Core.IBusinessObjectCollection).Count = 1 Then
            GetProduct = Prds.Item(0)
        End If

    End Function
    ''' <summary>
    ''' Maps the row count from SetProductIdIfUnique. 0 adds a ProductNotFound issue and nulls
    ''' ProductCode. More than 1 flags ambiguity without adding an issue. 1 returns True with
    ''' ProductId already set.
    ''' </summary>
    Private Function GetProduct(ByVal ProductCode As String, ByVal ParentProduct As String) As Boolean

        Dim iCount As Integer = SetProductIdIfUnique(ProductCode, ParentProduct)
        If iCount = 0 Then
            InvalidProductForOrderIssue.Add(Me, Enumerations.OrderInfo.InvalidProductIssueType.ProductNotFound)
            Me.SetNull("ProductCode")
            Return False
        ElseIf iCount > 1 Then
            _IsAmbiguousProduct = True
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' MBR and SUB lines are dated by CycleBeginDate, and all other subsystems by OrderDate.
    ''' </summary>
    Private Function CurrentOrderDate() As Date
        If Subsystem = "MBR" OrElse Subsystem = "SUB" Then
            CurrentOrderDate = CycleBeginDate
        Else
            CurrentOrderDate = OrderDate
        End If
    End Function
    ''' <summary>
    ''' Copies pledge data from the payment schedules into OrderFundRaisingDetail. With no
    ''' schedules, the periods and installment are zeroed, and both dates become OrderDate for
    ''' PLEDGE lines or Nothing otherwise. With schedules, it recomputes only while the schedule
    ''' collection is dirty.
    ''' </summary>
    Private Sub SyncPledgeInstallmentInfo()

        Dim PledgeStartDate As Date
        Dim PledgeEndDate As Date
        Dim I As Integer
        Dim PaySched As API.OrderInfo.IOrderPaymentSchedule
        If Me.OrderFundRaisingDetail IsNot Nothing Then
            If CType(PaymentSchedules, Core.IBusinessObjectCollection).Count = 0 Then
                Me.OrderFundRaisingDetail.PledgePeriods = 0
                If Me.ProductTypeCodeString = "PLEDGE" Then
                    Me.OrderFundRaisingDetail.PledgeStartDate = Me.OrderDate
                    Me.OrderFundRaisingDetail.PledgeEndDate = Me.OrderDate
                Else
                    Me.OrderFundRaisingDetail.PledgeStartDate = Nothing
                    Me.OrderFundRaisingDetail.PledgeEndDate = Nothing
                End If
                Me.OrderFundRaisingDetail.InstallmentAmount = 0
            Else
                If CType(PaymentSchedules, Core.IBusinessObjectCollection).IsDirty Then
                    For Each PaySched In PaymentSchedules
                        ' Only schedules with a positive percentage count. For example,
                        ' percentages 50, 50 and 0 give PledgePeriods 2, and the third due date
                        ' plays no part in the start or end.
                        If PaySched.PercentageDue > 0 Then
                            I += 1
                            ' A Date of Nothing is the type's default value and means "not set
                            ' yet", so the first counted schedule seeds both the start and the
                            ' end.
                            If PledgeStartDate = Nothing OrElse PledgeStartDate > PaySched.DueDate Then
                                PledgeStartDate = PaySched.DueDate
                            End If
                            If PledgeEndDate = Nothing OrElse PledgeEndDate < PaySched.DueDate Then
                                PledgeEndDate = PaySched.DueDate
                            End If

                        End If

                    Next

                    Me.OrderFundRaisingDetail.PledgePeriods = I
                    Me.OrderFundRaisingDetail.PledgeStartDate = PledgeStartDate
                    Me.OrderFundRaisingDetail.PledgeEndDate = PledgeEndDate
                    Me.OrderFundRaisingDetail.InstallmentAmount = Me.BaseTotalAmount
                End If
            End If
        End If

    End Sub
#End Region


#Region " Public Overridables "
    ''' <summary>
    ''' Terminates an existing PLEDGE line by setting fulfil status "T". Any positive balance is
    ''' written off through an adjustment of minus the balance; for example, a balance of 120 gives
    ''' -120. If ValidateAdjustment rejects it, the previous fulfil status is restored and False is
    ''' returned. Lines that are new or not pledges return False untouched.
    ''' </summary>
    Public Overrides Function TerminatePledge() As Boolean
        If Not Me.IsNewObjectFlag AndAlso Me.ProductTypeCodeString = "PLEDGE" Then
            Dim PreviousFFStatus As String = Me.FulfillStatusCodeString


            Me.FulfillStatusCode = Me.FulfillStatusCode.List("T").ToCodeObject

            If Me.LineBalanceAmount > 0 Then
                Me.TypeOfAdjustment = CALNENIX.Enumerations.AccountingInfo.AdjustmentType.FncWriteOff
                Me.CurrentAdjustmentAmount = -1 * Me.LineBalanceAmount
                Me.CommentsForAdjustment = "Terminated Pledge"

                If Not ValidateAdjustment(Nothing) Then
                    Me.FulfillStatusCode.Code = PreviousFFStatus
                    Return False
                End If
            End If

            Return True
        End If
        Return False
    End Function
#End Region

End Class
End Namespace

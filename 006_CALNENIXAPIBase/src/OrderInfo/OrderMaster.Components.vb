' Expands package and bundle products into component order lines, and removes the component lines
' of a rate code package. GetComponents walks a product's component rows and builds a SortedList
' keyed by running line ids. It recurses into nested components, and each value is a comma-joined
' string (product, component, rate structure, rate code, rate method, quantity, level, related
' line, selection type, ship date). AddComponentsToOrder reads strings with that layout and
' creates one detail line per entry, copying values from the parent line. The component rows come
' from a stored procedure and are cached as colon-joined strings in _ComponentList;
' _IsAppendToComponentList decides whether a lookup queries again or filters that cache.
' GetRateCodePackageComponentLinesToRemove builds the comma-joined line list that
' RemoveRateCodePackageComponents deletes in reverse order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.ComponentModel
Imports System.Text
Imports System.Web.Configuration

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

    ''' <summary>
    ''' Returns the line numbers it created, including any zip-linked and CAC lines. If the product
    ''' is invalid, defaults or subsystem values fail, or a lookup sets IsDetailErrorExists, it
    ''' returns Nothing. If pricing fails, it returns the lines created so far, with
    ''' IsDetailErrorExists set.
    ''' </summary>
    Private Function AddComponentsToOrder(ByVal oParentDetail As IOrderDetail, ByVal ParentProductId As Int64, ByVal oComponentList As SortedList) As ArrayList
        Dim i As Integer
        Dim iCompLevel As Integer
        Dim iRelatedLine As Integer
        Dim l As Integer
        Dim m As Integer
        Dim iParentLineNo As Integer
        Dim oComponentOrderDetail As IOrderDetail
        Dim sAttributeArray() As String
        Dim aComponentLines As New ArrayList
        Dim oZipProducts As ArrayList = Nothing
        Dim oCACProducts As ArrayList = Nothing
        ' Running line counter: it moves up by one per component and by one per extra zip or CAC
        ' line, so later components are numbered after everything already added.
        iParentLineNo = oParentDetail.OrderLineNumber
        For i = 0 To oComponentList.Count - 1
            sAttributeArray = Split(oComponentList.GetByIndex(i), ",")

            'If component product is a package component that is newly added by user then level should be assigned to level under RNW else level should be assigned to component's original level
            If StringsEqual(oParentDetail.LineTypeCodeString, "PC", True) AndAlso oParentDetail.ParentDetail IsNot Nothing AndAlso
               StringsEqual(oParentDetail.ParentDetail.Product.PackageSelectionTypeCodeString, "SELECT", True) AndAlso StringsEqual(oParentDetail.ParentDetail.Product.ProductTypeCodeString, "P", True) Then
                ' The level is relative. The entry's stored level is added to the parent's level,
                ' or to the grandparent's level when the parent is a package component inside a
                ' SELECT package. Example: stored level 1 under a parent at level 2 gives level 3.
                iCompLevel = sAttributeArray(6) + oParentDetail.ParentDetail.LineLevel
            Else
                iCompLevel = sAttributeArray(6) + oParentDetail.LineLevel
            End If

            ' Field 7 holds the list id of the enclosing component entry, or the RelatedLine given
            ' to the top-level GetComponents call.
            iRelatedLine = sAttributeArray(7)
            oComponentOrderDetail = Details.AddNew
            With oComponentOrderDetail
                iParentLineNo += 1
                .PreventRecursion = True
                .SetPropertyAccess(False)
                .ParentLineNo = oParentDetail.OrderLineNumber
                .ParentDetail = oParentDetail
                ' The order master is reached through the parent detail's container rather than
                ' through this instance.
                .OrderMaster = CType(CType(oParentDetail, IBusinessObject).Container.ParentObject, CALNENIX.API.OrderInfo.IOrderMaster)
                .ProductId = sAttributeArray(1)
                ' ProductId must be set before this line, because the subsystem is read from the
                ' product it loads.
                .Subsystem = .Product.SubsystemString
                .OrderNumber = oParentDetail.OrderNumber
                If aComponentLines.Count > 0 Then
                    .OrderLineNumber = iParentLineNo
                Else
                    .OrderLineNumber = oComponentList.GetKey(i)
                End If

                .RelatedLineNumber = iRelatedLine
                .LineLevel = iCompLevel

                ' An empty rate structure in the component row falls back to the parent line's
                ' value; the rate code below does the same.
                If String.IsNullOrEmpty(sAttributeArray(2)) Then
                    .RateStructure.Code = oParentDetail.RateStructureString
                Else
                    .RateStructure.Code = sAttributeArray(2)
                End If

                If String.IsNullOrEmpty(sAttributeArray(3)) Then
                    .RateCode.Code = oParentDetail.RateCodeString
                Else
                    .RateCode.Code = sAttributeArray(3)
                End If
                .ShipAddressId = oParentDetail.ShipAddressId
                .ShipMasterCustomerId = oParentDetail.ShipMasterCustomerId
                .ShipSubCustomerId = oParentDetail.ShipSubCustomerId
                ' Quantity scales with the parent. Example: a parent quantity of 2 and a component
                ' quantity of 3 gives 6. CInt throws if the field is not numeric.
                .OrderQuantity = oParentDetail.OrderQuantity * CInt(sAttributeArray(5))
                .OrderDate = oParentDetail.OrderDate
                ' A line type is set here only for direct components of ParentProductId (field 0
                ' matches) or for lines deeper than level 2. Otherwise the line keeps its default
                ' type.
                If sAttributeArray(0) = ParentProductId OrElse .LineLevel > 2 Then
                    If StringsEqual(oParentDetail.LineTypeCodeString, "IP") Then
                        ' Under an IP parent, a component-priced stock inventory product makes its
                        ' components PC. Otherwise they become IC with zero base prices.
                        If StringsEqual(oParentDetail.Product.PricingMethodCodeString, "COMP") AndAlso StringsEqual(oParentDetail.Product.ProductTypeCodeString, "S") AndAlso StringsEqual(oParentDetail.Product.SubsystemString, "INV") Then
                            .LineTypeCode.Code = "PC"
                        Else
                            .LineTypeCode.Code = "IC"
                            .BaseUnitPriceTaxable = Decimal.Zero
                            .BaseUnitPrice = Decimal.Zero
                        End If
                    Else
                        ' PC components inherit the parent's package discount and record which
                        ' package they belong to.
                        .LineTypeCode.Code = "PC"
                        .PackageDiscount = oParentDetail.PackageDiscount
                        .PackageProductId = ParentProductId
                    End If
                End If
                If .IsProductValid Then
                    ' Defaults are applied before the membership dates and the line type checks
                    ' below, so those steps see the defaulted values.
                    If Not .SetDefaultValues Then
                        IsDetailErrorExists = True
                        Return Nothing
                    End If

                    ' Membership components of a non-package membership parent share the parent's
                    ' cycle. The grace date is capped at cycle end plus the rate code's grace
                    ' units in months. Example: a cycle ending 31 Dec with 3 grace units caps
                    ' grace at 31 Mar, so a later parent grace date is cut back.
                    If .Subsystem = "MBR" AndAlso oParentDetail.Subsystem = "MBR" AndAlso Not StringsEqual(oParentDetail.ProductTypeCodeString, "P") Then
                        .CycleBeginDate = oParentDetail.CycleBeginDate
                        .CycleEndDate = oParentDetail.CycleEndDate
                        If oParentDetail.GraceDate <= .CycleEndDate.AddMonths(.RateCodeItem.GraceUnits) Then
                            .GraceDate = oParentDetail.GraceDate
                        Else
                            .GraceDate = .CycleEndDate.AddMonths(.RateCodeItem.GraceUnits)
                        End If
                        .InitialBeginDate = oParentDetail.InitialBeginDate
                        .Description = .ParentProduct & " - " & .Product.ShortName & " " & .CycleBeginDate & " to " & .CycleEndDate
                    End If
                    ' Second pass on the line type after defaults: deep lines (level above 2)
                    ' become IC under a PC parent, but only under a level-1 parent otherwise.
                    If StringsEqual(oParentDetail.LineTypeCodeString, "PC") Then
                        If .LineLevel > 2 Then
                            .LineTypeCode.Code = "IC"
                        End If
                    Else
                        If .LineLevel > 2 AndAlso oParentDetail.LineLevel = 1 Then
                            .LineTypeCode.Code = "IC"
                        End If
                    End If
                    If Not StringsEqual(.LineTypeCodeString, "PK") Then
                        ' Pricing runs for every line type except PK. The exchange rate is copied
                        ' only after pricing succeeds.
                        If Not oComponentOrderDetail.ComputePricing Then
                            IsDetailErrorExists = True
                            Return aComponentLines
                        End If

                        .Xrate = oParentDetail.Xrate
                        .XrateDate = oParentDetail.XrateDate
                    End If
                    ' IC lines are tied to the package product and cannot take payment.
                    If StringsEqual(.LineTypeCodeString, "IC") Then
                        .PackageProductId = ParentProductId
                        .AllowPaymentFlag = False
                    End If

                    If StringsEqual(.LineTypeCodeString, "PC") Then
                        .PackageProductId = ParentProductId
                    End If

                    ' An out-of-stock component is only left out of the returned list and the loop
                    ' goes on; any other subsystem failure aborts with Nothing.
                    If Not SetSubSystemValues(oComponentOrderDetail) Then
                        If oComponentOrderDetail.IsComponentOutOfStock Then
                            Continue For
                        End If
                        IsDetailErrorExists = True
                        Return Nothing
                    End If

                    ' The line number is recorded first, because the zip and CAC lookups start
                    ' from the last number in this list.
                    aComponentLines.Add(.OrderLineNumber)
                    If .Subsystem = "MBR" Then
                        oZipProducts = New ArrayList
                        ' The zip-linked lines are appended after this membership line, and the
                        ' counter moves one step per line so the next component follows them.
                        oZipProducts = GetZipLinkedOrderDetails(oComponentOrderDetail, CInt(aComponentLines.Item(aComponentLines.Count - 1)))
                        If IsDetailErrorExists Then
                            Return Nothing
                        Else
                            If Not oZipProducts Is Nothing Then
                                For l = 0 To oZipProducts.Count - 1
                                    aComponentLines.Add(oZipProducts.Item(l))
                                    iParentLineNo += 1
                                Next
                            End If
                        End If
                        ' CAC lines start after the last recorded number, which is after any zip
                        ' lines just added.
                        oCACProducts = GetAndCreateCACProducts(oComponentOrderDetail, CInt(aComponentLines.Item(aComponentLines.Count - 1)))
                        If IsDetailErrorExists Then
                            Return Nothing
                        Else
                            For m = 0 To oCACProducts.Count - 1
                                aComponentLines.Add(oCACProducts.Item(m))
                                iParentLineNo += 1
                            Next
                        End If
                    End If
                    ' For ECD products with fulfill status A, the product's digital file ids are
                    ' gathered into an array and attached to the line in one call.
                    If StringsEqual(.Subsystem.ToUpper, "ECD") AndAlso Not .Product.DCDFiles Is Nothing And .FulfillStatusCodeString = "A" Then
                        Dim iLoop As Integer
                        Dim oDCDArray(.Product.DCDFiles.Count - 1) As Int64
                        For iLoop = 0 To .Product.DCDFiles.Count - 1
                            oDCDArray(iLoop) = .Product.DCDFiles(iLoop).FileId
                        Next
                        .AddDCDFiles(oDCDArray)
                    End If
                Else
                    IsDetailErrorExists = True
                    Return Nothing
                End If
            End With
        Next
        Return aComponentLines
    End Function

    ''' <summary>
    ''' Returns an empty list for non-membership lines, the zip-linked lines for membership lines,
    ''' or Nothing when the lookup sets IsDetailErrorExists.
    ''' </summary>
    Private Function AddZipLinkedPRoductForComponents(ByVal ParentDetail As IOrderDetail, ByVal LastLineNo As Integer) As ArrayList
        Dim oZipProducts As New ArrayList
        If ParentDetail.Subsystem = "MBR" Then
            oZipProducts = GetZipLinkedOrderDetails(ParentDetail, LastLineNo)
            If IsDetailErrorExists Then Return Nothing
        End If
        Return oZipProducts
    End Function

    ''' <summary>
    ''' Builds a line-id-keyed list of six-field comma strings from the ProductComponents
    ''' collection, recursing into each component's own components. In standing-order mode,
    ''' components with status U or no ship date are skipped.
    ''' </summary>
    Public Overrides Function GetComponentsList(ProductId As Long, OrderLineNo As Integer, IsStandingOrderComponents As Boolean) As System.Collections.SortedList
        Dim sComponentString As New StringBuilder
        Dim iPC As Short
        Dim oComponentList As New SortedList
        ' Static, so the counter survives between calls on this instance. Recursive calls pass 0
        ' and continue the same numbering, so children's keys directly follow their parent's key.
        Static iProdComponentId As Integer
        Dim oProductComponetItem As IProductComponent
        Dim oProductComponets As IProductComponents
        Dim slCompList As SortedList
        Dim iCount As Integer

        ' Loads only the component rows of the given product.
        oProductComponets = GetCollection(NamespaceEnum.ProductInfo, "ProductComponents")
        oProductComponets.Filter.Add("ProductId", ProductId)
        oProductComponets.Fill()

        If oProductComponets.Count > 0 Then
            ' Example: OrderLineNo 10 gives the first component key 11 and its sub-components 12
            ' and 13, so the next sibling gets 14.
            If OrderLineNo <> 0 Then iProdComponentId = OrderLineNo
            For Each oProductComponetItem In oProductComponets
                If oProductComponetItem.ActiveFlag Then
                    If IsStandingOrderComponents Then
                        If StringsEqual(oProductComponetItem.StandingOrderStatusCodeString, "U") Then
                            Continue For
                        Else
                            If oProductComponetItem.StandingOrderShipDate = Nothing Then
                                Continue For
                            End If
                        End If
                    End If
                    iProdComponentId += 1
                    sComponentString = New StringBuilder
                    sComponentString.Append(CStr(oProductComponetItem.ProductId) & ",")
                    sComponentString.Append(CStr(oProductComponetItem.ComponentProductId) & ",")
                    sComponentString.Append(oProductComponetItem.RateStructureString & ",")
                    sComponentString.Append(oProductComponetItem.RateCodeString & ",")
                    sComponentString.Append(oProductComponetItem.RateMethodCodeString & ",")
                    sComponentString.Append(oProductComponetItem.ComponentQuantity)
                    oComponentList.Add(iProdComponentId, sComponentString.ToString)
                    slCompList = New SortedList
                    ' Nested components are merged into this list under the keys the recursive
                    ' call assigned.
                    slCompList = GetComponentsList(oProductComponetItem.ComponentProductId, 0, IsStandingOrderComponents)
                    For iCount = 0 To slCompList.Count - 1
                        oComponentList.Add(slCompList.GetKey(iCount), slCompList.GetByIndex(iCount))
                    Next
                    slCompList.Clear()

                    ' OrderLinesToBeCreated counts the copies of the component. One copy is added
                    ' above, and this loop adds the rest, each with a fresh key and its own nested
                    ' subtree. A value of 0 or 1 adds no extra copy.
                    For iPC = 1 To oProductComponetItem.OrderLinesToBeCreated - 1
                        iProdComponentId += 1
                        oComponentList.Add(iProdComponentId, sComponentString.ToString)
                        slCompList = GetComponentsList(oProductComponetItem.ComponentProductId, 0, IsStandingOrderComponents)
                        For iCount = 0 To slCompList.Count - 1
                            oComponentList.Add(slCompList.GetKey(iCount), slCompList.GetByIndex(iCount))
                        Next
                        slCompList.Clear()
                    Next iPC
                End If
            Next
        End If
        Return oComponentList
    End Function

    ''' <summary>
    ''' Same expansion as GetComponentsList, but it reads the cached colon rows and writes ten-field
    ''' comma strings in the layout AddComponentsToOrder reads. Subsystem and ProductTypeCode filter
    ''' only the top level, because recursive calls pass empty strings.
    ''' </summary>
    Private Function GetComponents(ProductId As Long, OrderLineNo As Integer, RelatedLine As Integer, Subsystem As String, ProductTypeCode As String) As System.Collections.SortedList
        Dim sAttributeArray() As String
        Dim oComponentList As New ArrayList
        Dim sComponentString As New StringBuilder
        Dim iPC As Integer
        Dim oCompList As New SortedList
        ' Static counter, reset only when a non-zero OrderLineNo is given, so recursive calls
        ' continue the numbering.
        Static iProductComponentId As Integer
        Dim slCompList As SortedList
        Dim iCount As Integer
        Dim iPCLoop As Integer

        oComponentList = GetComponentsForProduct(ProductId)

        If oComponentList.Count > 0 Then
            If OrderLineNo <> 0 Then iProductComponentId = OrderLineNo
            For iPCLoop = 0 To oComponentList.Count - 1
                sAttributeArray = Split(oComponentList.Item(iPCLoop), ":")
                ' Field 6 of the cached row is the active flag. Inactive components and their
                ' subtrees are skipped.
                If sAttributeArray(6) = "Y" Then
                    'CALNENIX-697- Don not return package components if subsystem is INVENTORY
                    If Not String.IsNullOrEmpty(Subsystem) AndAlso Not String.IsNullOrEmpty(ProductTypeCode) AndAlso Not String.IsNullOrEmpty(sAttributeArray(9)) AndAlso (Subsystem = "INV") AndAlso (ProductTypeCode = "S") AndAlso (sAttributeArray(9) <> "A" OrElse String.IsNullOrEmpty(sAttributeArray(11))) Then
                        ' Applies only when the row has a standing order status. Rows with an
                        ' empty status are never skipped by this check.
                        Continue For
                    End If
                    iProductComponentId += 1
                    sComponentString = New StringBuilder
                    sComponentString.Append(sAttributeArray(0) & ",")
                    sComponentString.Append(sAttributeArray(1) & ",")
                    sComponentString.Append(sAttributeArray(2) & ",")
                    sComponentString.Append(sAttributeArray(3) & ",")
                    sComponentString.Append(sAttributeArray(4) & ",")
                    sComponentString.Append(sAttributeArray(5) & ",")
                    ' The output reorders the cached fields: level (8) becomes field 6, the
                    ' related line is added as field 7, and the selection type (10) and ship date
                    ' (11) become fields 8 and 9.
                    sComponentString.Append(sAttributeArray(8) & ",")
                    ' Recursive calls pass this entry's id as RelatedLine, so each nested row
                    ' points to the list id of its enclosing component.
                    sComponentString.Append(RelatedLine & ",")
                    sComponentString.Append(sAttributeArray(10) & ",")
                    sComponentString.Append(sAttributeArray(11) & ",")
                    oCompList.Add(iProductComponentId, sComponentString.ToString)
                    slCompList = New SortedList
                    ' Clearing the flag makes nested lookups filter the cache instead of querying
                    ' again, once the cache exists.
                    _IsAppendToComponentList = False
                    ' For a SELECT-type package, no nested components are added under this first
                    ' copy.
                    If Not StringsEqual(sAttributeArray(10), "SELECT") Then
                        slCompList = GetComponents(CLng(sAttributeArray(1)), 0, iProductComponentId, String.Empty, String.Empty)
                        For iCount = 0 To slCompList.Count - 1
                            oCompList.Add(slCompList.GetKey(iCount), slCompList.GetByIndex(iCount))
                        Next
                    End If

                    slCompList.Clear()
                    ' Field 7 is ORDER_LINES_TO_BE_CREATED. Each extra copy gets a new id and its
                    ' own nested entries.
                    For iPC = 1 To CInt(sAttributeArray(7)) - 1
                        iProductComponentId += 1
                        oCompList.Add(iProductComponentId, sComponentString.ToString)
                        slCompList = GetComponents(CLng(sAttributeArray(1)), 0, iProductComponentId, String.Empty, String.Empty)
                        For iCount = 0 To slCompList.Count - 1
                            oCompList.Add(slCompList.GetKey(iCount), slCompList.GetByIndex(iCount))
                        Next
                        slCompList.Clear()
                    Next iPC

                End If
            Next
        End If
        Return oCompList

    End Function

    ''' <summary>
    ''' Gets collection of components assigned to the given productID
    ''' </summary>
    Private Function GetComponentsForProduct(ProductId As Long) As ArrayList
        Dim oComponentList As New ArrayList
        ' Queries when there is no cache yet or append mode is on; otherwise it only filters the
        ' cache. In append mode, LoadComponentListForProduct still tries the cache first.
        If _ComponentList Is Nothing OrElse _IsAppendToComponentList Then
            oComponentList = LoadComponentListForProduct(ProductId)
        Else
            oComponentList = GetComponentListFromCache(ProductId)
        End If
        Return oComponentList
    End Function

    ''' <summary>
    ''' Gets the collection of components for the given productId from the  components list cache.
    ''' </summary>
    Private Function GetComponentListFromCache(ProductId As Long) As ArrayList
        Dim sAttributeArray() As String
        Dim oComponentList As New ArrayList
        Dim j As Integer

        ' Linear scan that matches on the first colon field (PRODUCT_ID). It returns an empty list
        ' when no row matches.
        For j = 0 To _ComponentList.Count - 1
            sAttributeArray = Split(_ComponentList.Item(j), ":")
            If CLng(sAttributeArray(0)) = ProductId Then
                oComponentList.Add(_ComponentList.Item(j))
            End If
        Next

        Return oComponentList

    End Function

    ''' <summary>
    ''' Gets the collection of components for the given productId by database query.
    ''' </summary>
    Private Function LoadComponentListForProduct(ProductId As Long) As ArrayList
        Dim oComponentList As New ArrayList
        Dim oRow As DataRow
        Dim sComponentString As StringBuilder
        ' In append mode, cached rows are reused if any exist for this product. Only an empty
        ' cache result falls through to the query.
        If _IsAppendToComponentList AndAlso _ComponentList IsNot Nothing Then
            'check if components for this productid exist in the cache
            oComponentList = GetComponentListFromCache(ProductId)
            If oComponentList.Count > 0 Then
                Return oComponentList
            End If
        End If
        Dim oStoredProcParams As IStoredProcedureRequest
        Dim oDataRequestItem As IQueryRequest
        Dim oDataResultItem As IQueryResult
        oStoredProcParams = New StoredProcedureRequest("usp_GetComponentsForProduct ")
        With oStoredProcParams.InvocationParameters
            .Add(New StoredProcedureParameterItem("@Product_Id", ProductId, ParameterDirection.Input))
        End With
        oDataRequestItem = New QueryRequest(oStoredProcParams, Nothing)
        ' When the query fails, the result is an empty list and the cache is left unchanged.
        oDataResultItem = App.Execute(oDataRequestItem)
        If oDataResultItem.Success Then
            ' Every row is cached, including rows whose PRODUCT_ID is another product, so nested
            ' lookups can be served from the cache. Only rows for the requested product are
            ' returned. Each field ends with a colon, so Split yields an extra empty element.
            For Each oRow In oDataResultItem.DataSet.Tables(0).Rows
                sComponentString = New StringBuilder
                sComponentString.Append(oRow("PRODUCT_ID") & ":")
                sComponentString.Append(oRow("COMPONENT_PRODUCT_ID") & ":")
                sComponentString.Append(oRow("RATE_STRUCTURE") & ":")
                sComponentString.Append(oRow("RATE_CODE") & ":")
                sComponentString.Append(oRow("RATE_METHOD_CODE") & ":")
                sComponentString.Append(oRow("COMPONENT_QTY") & ":")
                sComponentString.Append(oRow("ACTIVE_FLAG") & ":")
                sComponentString.Append(oRow("ORDER_LINES_TO_BE_CREATED") & ":")
                sComponentString.Append(oRow("LEVEL") & ":")
                sComponentString.Append(oRow("STANDING_ORDER_STATUS_CODE") & ":")
                sComponentString.Append(oRow("PACKAGE_SELECTION_TYPE_CODE") & ":")
                sComponentString.Append(oRow("STANDING_ORDER_SHIP_DATE") & ":")
                If _ComponentList Is Nothing Then _ComponentList = New ArrayList
                _ComponentList.Add(sComponentString.ToString)
                If oRow("product_id") = ProductId Then
                    oComponentList.Add(sComponentString.ToString)
                End If
            Next
            ' A second result set, when present, is cached and filtered the same way as the first.
            If oDataResultItem.DataSet.Tables.Count > 1 Then
                For Each oRow In oDataResultItem.DataSet.Tables(1).Rows
                    sComponentString = New StringBuilder
                    sComponentString.Append(oRow("PRODUCT_ID") & ":")
                    sComponentString.Append(oRow("COMPONENT_PRODUCT_ID") & ":")
                    sComponentString.Append(oRow("RATE_STRUCTURE") & ":")
                    sComponentString.Append(oRow("RATE_CODE") & ":")
                    sComponentString.Append(oRow("RATE_METHOD_CODE") & ":")
                    sComponentString.Append(oRow("COMPONENT_QTY") & ":")
                    sComponentString.Append(oRow("ACTIVE_FLAG") & ":")
                    sComponentString.Append(oRow("ORDER_LINES_TO_BE_CREATED") & ":")
                    sComponentString.Append(oRow("LEVEL") & ":")
                    sComponentString.Append(oRow("STANDING_ORDER_STATUS_CODE") & ":")
                    sComponentString.Append(oRow("PACKAGE_SELECTION_TYPE_CODE") & ":")
                    sComponentString.Append(oRow("STANDING_ORDER_SHIP_DATE") & ":")
                    If _ComponentList Is Nothing Then _ComponentList = New ArrayList
                    _ComponentList.Add(sComponentString.ToString)
                    If oRow("product_id") = ProductId Then
                        oComponentList.Add(sComponentString.ToString)
                    End If
                Next
            End If
        End If
        Return oComponentList
    End Function

    ''' <summary>
    ''' Package products (type P) need no subsystem setup. Only MBR, MTG, INV and XBT can report
    ''' failure; TRN, FAC and unknown subsystems do nothing and succeed.
    ''' </summary>
    Private Function SetSubSystemValues(ByVal oDetail As IOrderDetail) As Boolean
        With oDetail
            If StringsEqual(.ProductTypeCodeString, "P") Then Return True
            Select Case oDetail.Subsystem
                Case "MBR"
                    If Not .SetMembershipValues Then Return False
                Case "SUB"
                    .SetSubscriptionValues()
                Case "ADV"
                    .SetAdvertisingValues()
                Case "MTG"
                    If Not .SetMeetingValues Then Return False
                Case "INV"
                    If Not .SetInventoryValues Then Return False
                Case "CRT"
                    .SetCertificationValues()
                Case "XBT"
                    If Not .SetExhibitionValues Then Return False
                Case "TRN"
                Case "FND"
                    .SetFundValues()
                Case "FAC"
                Case Else

            End Select
        End With
        Return True
    End Function


    ''' <summary>
    ''' Deletes the given comma-separated line numbers from last to first. It stops at the first
    ''' delete that fails and returns False; lines already deleted stay deleted.
    ''' </summary>
    Private Function RemoveRateCodePackageComponents(ComponentsToRemove As String) As Boolean
        Dim sComponentArray() As String
        Dim i As Integer
        Dim blnSuccessfulRemoval As Boolean = True
        sComponentArray = Split(ComponentsToRemove, ",")
        ValidationIssues.TriggerValidationIssueEvent = True
        'LIFO - Last in first out
        For i = sComponentArray.Length - 1 To 0 Step -1
            'Calls the normal delete method for each component line
            If Not Delete(CInt(sComponentArray.GetValue(i))) Then
                blnSuccessfulRemoval = False
                Exit For
            End If
        Next
        Return blnSuccessfulRemoval
    End Function

    Private Function GetRateCodePackageComponentLinesToRemove(ParentLineNumber As Integer, RateStructure As String, RateCode As String) As String
        Dim sOrderDetailLine As String
        Dim oComponentToBeDeleted As IOrderDetail
        Dim oRateCode As IProductRateCode
        Dim lRateCodePackageId As Int64
        Dim sDetails() As String
        Dim sResult As String
        Dim oBuilder As StringBuilder = Nothing
        sResult = GetRelatedLineNos(ParentLineNumber)
        sDetails = sResult.Split(","c)
        Dim i As Integer
        'Code is very flexible if rate code package changes from one code to another or if there are other related line numbers attached to the package line .
        For i = 0 To sDetails.Length - 1
            ' Each related line number is looked up among the order details by OrderLineNumber.
            oComponentToBeDeleted = CType(Details.FindObject("OrderLineNumber", CInt(sDetails(i))), IOrderDetail)
            'It is parent line.
            If oComponentToBeDeleted.OrderLineNumber = ParentLineNumber Then
                'Retrieving original package id for existing rate code
                oRateCode = oComponentToBeDeleted.Product.RateCodes.GetRate(RateStructure, RateCode)
                If oRateCode IsNot Nothing Then
                    ' The package id is known only once the parent line has been reached, so
                    ' related lines listed before the parent are compared against 0 and are not
                    ' collected.
                    lRateCodePackageId = oRateCode.ComponetPackageId
                End If
            End If
            'It is package component line
            If oComponentToBeDeleted.OrderLineNumber <> ParentLineNumber AndAlso oComponentToBeDeleted.PackageProductId = lRateCodePackageId AndAlso lRateCodePackageId > 0 Then
                If oBuilder Is Nothing Then oBuilder = New StringBuilder
                sOrderDetailLine = oComponentToBeDeleted.OrderLineNumber.ToString.PadLeft(3, "0"c)
                oBuilder.Append(sOrderDetailLine & ",")
            End If
        Next

        If oBuilder Is Nothing Then Return String.Empty
        Return oBuilder.ToString
    End Function

End Class
End Namespace

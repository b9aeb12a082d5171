' These members carry the product-relation side of moving an order line. They mark source lines
' with fulfill status "X" after a transfer, and they take unselected sub-products back out of the
' target order. They also check the PREREQ and REQD relations of the target product against the
' customer's recent orders and the target order, and list other lines that depend on the moved
' product. RequiredLinesForXferredProducts drives the check: it builds a comma-separated ID list
' with RequiredOrPreReqForXferToProduct, tests it, and raises an OrderTransferIssue on
' _MainTransferredOrderDetailLine.ValidationIssues. When a REQD issue has been answered Yes, it
' adds the products through AddReqProdForXferToProd. All of them read the shared fields for the
' main line, both order masters, TransferDate and the Xfer flags, so those must be set first.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.Text
Imports CALNENIX

Namespace OrderInfo

    Partial Public Class OrderTransfer
        Implements IOrderTransfer, System.ComponentModel.INotifyPropertyChanged

#Region "Private variables"

#End Region

#Region " Private Methods "



        ''' <summary>
        ''' Marks the moved lines: the main line first, then the source line of each selected
        ''' sub-product whose copy exists in the target order, then, for an MBR main line, its
        ''' related IP lines that did not themselves come from another order.
        ''' </summary>
        Private Sub SetTransferredLinesFulfillStatusCode()
            Dim subItem As IOrderDetail
            Dim orgOrderLine As IOrderDetail
            Dim intItemCount As Integer
            Dim blnPreventRecursion As Boolean

            ' PreventRecursion is raised around each FulfillStatusCode write. Here the main line's
            ' flag is set to False afterwards, not restored to its earlier value.
            _MainTransferredOrderDetailLine.PreventRecursion = True

            ' The property is unlocked before the code is written; the same is done for each
            ' sub-product source line below.
            _MainTransferredOrderDetailLine.ReadOnly("FulfillStatusCode") = False
            _MainTransferredOrderDetailLine.FulfillStatusCode.Code = "X"
            Dim bPreventRecursion As Boolean
            bPreventRecursion = _MainTransferredOrderDetailLine.PreventRecursion
            _MainTransferredOrderDetailLine.PreventRecursion = False

            For Each orderTransferSubProduct As OrderTransferSubProduct In OrderTransferSubProducts
                With orderTransferSubProduct
                    If .TransferToNewOrder Then
                        ' orgOrderLine is used on the next line without a Nothing check, so every
                        ' selected sub-product's TransferredFromOrderLineNumber must exist in the
                        ' source order.
                        orgOrderLine = _TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", .TransferredFromOrderLineNumber)
                        ' The target line is reached through the source line's
                        ' TransferToOrderLineNumber, so the lines must already be copied and
                        ' linked when this runs.
                        subItem = _TransferToOrderMaster.Details.FindObject("OrderLineNumber", orgOrderLine.TransferToOrderLineNumber)

                        ' Without a matching target line the sub-product keeps its
                        ' TransferredToNewOrder value and its source line keeps its status.
                        If subItem IsNot Nothing Then
                            .TransferredToNewOrder = True
                            orgOrderLine.ReadOnly("FulfillStatusCode") = False
                            ' The line's own flag is saved and put back, so whatever value it had
                            ' before the write survives.
                            blnPreventRecursion = orgOrderLine.PreventRecursion
                            orgOrderLine.PreventRecursion = True
                            orgOrderLine.FulfillStatusCode.Code = "X"
                            orgOrderLine.PreventRecursion = blnPreventRecursion
                        End If
                    End If
                End With
            Next

            'R18044 Invalid misbranded pkg and guide validation issu
            If _MainTransferredOrderDetailLine.Subsystem = "MBR" Then
                ' Index loop over every source line; no lines are added or removed here, so the
                ' fixed upper bound holds.
                For intItemCount = 0 To _TransferredFromOrderMaster.Details.Count - 1
                    ' Four tests in turn: type "IP", related to the main line, not the main line
                    ' itself, and an empty TransferFromOrder.
                    If _TransferredFromOrderMaster.Details(intItemCount).LineTypeCodeString = "IP" And
                       _TransferredFromOrderMaster.Details(intItemCount).RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber AndAlso
                       _TransferredFromOrderMaster.Details(intItemCount).OrderLineNumber <> _MainTransferredOrderDetailLine.OrderLineNumber AndAlso
                       _TransferredFromOrderMaster.Details(intItemCount).TransferFromOrder.Length = 0 Then
                        ' Only MBR, MTG and SUB lines get the status; lines of any other subsystem
                        ' that pass the tests above are left alone.
                        If CALNENIX.Common.Utilities.StringInArr(_TransferredFromOrderMaster.Details(intItemCount).Subsystem, New String() {"MBR", "MTG", "SUB"}) Then
                            blnPreventRecursion = _TransferredFromOrderMaster.Details(intItemCount).PreventRecursion
                            _TransferredFromOrderMaster.Details(intItemCount).PreventRecursion = True
                            _TransferredFromOrderMaster.Details(intItemCount).FulfillStatusCode.Code = "X"
                            _TransferredFromOrderMaster.Details(intItemCount).PreventRecursion = blnPreventRecursion
                        End If
                    End If
                Next
            End If
            ' Whatever PreventRecursion held on entry, the main line ends with it False.
            _MainTransferredOrderDetailLine.PreventRecursion = False
        End Sub

        ''' <summary>
        ''' Two separate passes remove target-order lines for sub-products the user did not select.
        ''' The first runs when the main product is unchanged and also unlinks the source line. The
        ''' second runs when the product changes within the same order and only removes. Both passes
        ''' can run in the same call.
        ''' </summary>
        Private Sub RemoveUntransferredSubproducts()
            Dim subItem As IOrderDetail

            Dim intItemCount As Integer

            'It is possible that the main item is being transferred but some of the sub items are not.
            If _MainTransferredOrderDetailLine.ProductId = _NewMainTransferToOrderLine.ProductId Then
                ' Sub-products with TransferToNewOrder False are the ones to remove; selected ones
                ' are left for SetTransferredLinesFulfillStatusCode.
                For Each orderTransferSubProduct As OrderTransferSubProduct In OrderTransferSubProducts
                    With orderTransferSubProduct
                        If Not .TransferToNewOrder Then
                            .TransferredToNewOrder = False
                            ' A target line matches on both ProductId and
                            ' TransferFromOrderLineNumber, so the same product copied from a
                            ' different source line is not touched.
                            For intItemCount = 0 To _TransferToOrderMaster.Details.Count - 1
                                'for removing subproducts in transfer to order
                                If (_TransferToOrderMaster.Details(intItemCount).ProductId = .SubProductID) And _
                                    (_TransferToOrderMaster.Details(intItemCount).TransferFromOrderLineNumber = .TransferredFromOrderLineNumber) Then
                                    ' The source line is found again by line number so its forward
                                    ' link can be cleared.
                                    subItem = _TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", .TransferredFromOrderLineNumber)
                                    If (subItem IsNot Nothing) Then
                                        ' The source line's TransferToOrder is blanked and its
                                        ' line number set to 0, so it no longer points at the
                                        ' target line removed next.
                                        subItem.SetPropertyAccess(False)
                                        subItem.TransferToOrder = ""
                                        subItem.TransferToOrderLineNumber = 0
                                    End If
                                    ' Exit For right after RemoveAt is what keeps the index loop
                                    ' valid: the bound was fixed when the loop started, so going
                                    ' on after a removal would skip a line and could run past the
                                    ' end. At most one line goes per sub-product.
                                    _TransferToOrderMaster.Details.RemoveAt(intItemCount)
                                    Exit For
                                End If
                            Next
                        End If
                    End With
                Next
            End If

            'If transferred product is any kind of product and the transfer to product is a different product type then we know the sub product doesn't go across
            If (TransferToProductID <> TransferredProductID) AndAlso (Not XferToNewOrder) Then
                ' Same match as the first pass, but TransferredToNewOrder and the source line's
                ' links are left as they are.
                For Each orderTransferSubProduct As OrderTransferSubProduct In OrderTransferSubProducts
                    With orderTransferSubProduct
                        If Not .TransferToNewOrder Then

                            For intItemCount = 0 To _TransferToOrderMaster.Details.Count - 1
                                If ((_TransferToOrderMaster.Details(intItemCount).ProductId = .SubProductID) AndAlso _
                                        (_TransferToOrderMaster.Details(intItemCount).TransferFromOrderLineNumber = .TransferredFromOrderLineNumber)) Then
                                    subItem = _TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", .TransferredFromOrderLineNumber)
                                    ' Removal only happens when the source line is found;
                                    ' otherwise the loop goes on looking for another matching
                                    ' target line.
                                    If (subItem IsNot Nothing) Then
                                        _TransferToOrderMaster.Details.RemoveAt(intItemCount)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End With
                Next
            End If
        End Sub

        'Return true if not required products exist or if they exist then the user did not elect to add them.
        Private Function RequiredLinesForXferredProducts(ByVal wantedTransferredToProductID As Int64) As Boolean

            ' The PREREQ products must all appear among the ship customer's recent orders; if not,
            ' an issue is raised and False returned. The REQD products must all be in the target
            ' order. If they are missing, they are added only when the issue has been answered Yes
            ' and every add succeeds. With no relations of either type the result is True.
            Dim strPreRequisite As New StringBuilder
            ' strPreReqsFound collects "id," entries from both checks in turn; nothing in this
            ' method reads it back.
            Dim strPreReqsFound As New StringBuilder

            'Check if PREREQ products exist in the TransferToOrder
            strPreRequisite.Append(RequiredOrPreReqForXferToProduct(wantedTransferredToProductID, "PREREQ"))
            ' An empty list means the product has no PREREQ relation active on TransferDate, and
            ' the check is skipped.
            If strPreRequisite.Length > 0 Then
                ' "PREREQ" is not "PREREQ_OR", so every listed ID must be found. For "101,205"
                ' with only 101 ordered, the result is False.
                If (Not IsPrequisteInExistingOrders("PREREQ", strPreRequisite, strPreReqsFound)) Then
                    ' The return value is ignored here because the PREREQ path of
                    ' BuildRequisteProductListForDisplay always gives False.
                    BuildRequisteProductListForDisplay(strPreRequisite.ToString, "PREREQ")
                    Return False
                End If
            End If

            ' The builder is replaced by a fresh one holding the REQD list, so PREREQ IDs do not
            ' carry over.
            strPreRequisite = RequiredOrPreReqForXferToProduct(wantedTransferredToProductID, "REQD")
            If strPreRequisite.Length > 0 Then
                ' All REQD products must already be present with line status "A" for the method to
                ' return True without adding anything.
                If IsPrequisteInCurrentOrder("REQD", strPreRequisite, strPreReqsFound) Then
                    Return True
                Else
                    ' True only when the REQD issue has already been answered Yes; otherwise the
                    ' method stops with False and the issue waits for a response.
                    If BuildRequisteProductListForDisplay(strPreRequisite.ToString, "REQD") Then
                        If Not AddReqProdForXferToProd(strPreRequisite) Then
                            ' Raised when checking or adding fails; CheckIfMasterProducts or
                            ' AddReqProdsToXferToOM may already have added a more specific issue.
                            Dim OrderTransfer As New OrderTransferIssue(_MainTransferredOrderDetailLine, "RequiredorPrereqProductsSuccessfullyAdded")
                            OrderTransfer.RequiredorPrereqProductsSuccessfullyAdded = False
                            _MainTransferredOrderDetailLine.ValidationIssues.Add(OrderTransfer)

                            Return False
                        Else
                            ' This is the only place the flag is set, and only after every
                            ' required product was added.
                            _boolRequiredProductsForXferredtoProductWereAdded = True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If
            Return True

        End Function

        ''' <summary>
        ''' Loads the product and keeps the related IDs of relations of the given type whose start
        ''' date is on or before TransferDate and whose expiration is on or after it, or unset
        ''' (DateTime.MinValue). Example: REQD relations to 101 (started earlier, no expiry) and to
        ''' 205 (expired before the transfer) give "101".
        ''' </summary>
        Private Function RequiredOrPreReqForXferToProduct(ByVal intTransferToProductId As Int64, ByVal PreqType As String) As StringBuilder
            Dim dtTransferDate As DateTime
            Dim PreqProductList As CALNENIX.API.ProductInfo.IProducts
            Dim strPreRequisite As New StringBuilder
            Dim relation As CALNENIX.API.ProductInfo.IProductRelation

            PreqProductList = GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products")

            PreqProductList.Fill(intTransferToProductId)
            dtTransferDate = TransferDate

            ' Only element 0 is read, so Fill must return the product for the given ID.
            For Each relation In PreqProductList(0).Relations
                If relation.RelationTypeCodeString = PreqType Then
                    If relation.StartDate <= dtTransferDate Then
                        If relation.ExpirationDate >= dtTransferDate OrElse relation.ExpirationDate = DateTime.MinValue Then
                            ' A comma goes only between entries, never at the end; both the SQL IN
                            ' clause and the later Split calls depend on that form.
                            If strPreRequisite.Length = 0 Then
                                strPreRequisite.Append(Convert.ToString(relation.RelatedProductId))
                            Else
                                strPreRequisite.Append(String.Concat(",", relation.RelatedProductId))
                            End If
                        End If
                    End If
                End If
            Next

            Return strPreRequisite

        End Function

        ''' <summary>
        ''' Looks up code and short name for each listed product and puts them into one
        ''' "PrereqProductMissing" issue on the main line. PREREQ always returns False. REQD returns
        ''' True only if the issue reads as answered Yes just after it is added. When the key
        ''' already exists, or the REQD issue is unanswered, the function reaches its end without
        ''' Return and yields False, the Boolean default.
        ''' </summary>
        Private Function BuildRequisteProductListForDisplay(ByVal strPreReqProducts As String, ByVal RelType As String) As Boolean

            Dim PreReqSelReq As CALNENIX.DataAccess.SelectRequest = New CALNENIX.DataAccess.SelectRequest
            Dim PreReqRows As DataSet
            Dim prereqRow As DataRow
            Dim MissingPreReqProducts As OrderTransferIssue = Nothing
            Dim issueKey As String
            Dim intCntr As Integer

            With PreReqSelReq
                .AddColumn("product_id")
                .AddColumn("product_code")
                .AddColumn("short_name")
                .AddTable("product")
                ' The ID list goes straight into the condition, so it must be the non-empty
                ' comma-separated numeric list from RequiredOrPreReqForXferToProduct; both callers
                ' check its length first.
                .AddCondition("product_id in(" & strPreReqProducts & ")")
            End With

            PreReqRows = ReturnDataTableQuery(PreReqSelReq)
            If PreReqRows.Tables(0).Rows.Count > 0 Then
                For intCntr = 0 To PreReqRows.Tables(0).Rows.Count - 1
                    prereqRow = PreReqRows.Tables(0).Rows(intCntr)
                    ' One issue is created on the first row and then shared by all rows; the flag
                    ' set depends on whether PREREQ or REQD is being reported.
                    If MissingPreReqProducts Is Nothing Then
                        MissingPreReqProducts = New OrderTransferIssue(_MainTransferredOrderDetailLine, "PrereqProductMissing")
                        If RelType = "PREREQ" Then
                            MissingPreReqProducts.DoPreReqProductsExistForTransferToProduct = False
                        ElseIf RelType = "REQD" Then
                            MissingPreReqProducts.DoRequiredProductsExistForTransferToProduct = False
                        End If

                    End If

                    ' InStr is a substring test on the ID list, so the row for 101 passes with
                    ' "101,205".
                    If InStr(strPreReqProducts, CStr(prereqRow("product_id"))) > 0 Then
                        MissingPreReqProducts.AddUnfulfilledProduct(CStr(prereqRow("product_code")), CStr(prereqRow("short_name")))
                    End If
                Next
            End If


            ' The key depends only on the line and "PrereqProductMissing", so PREREQ and REQD
            ' share it, and whichever is added first blocks the other while it stays.
            issueKey = OrderTransferIssue.GetKey(_MainTransferredOrderDetailLine, "PrereqProductMissing")
            If Not _MainTransferredOrderDetailLine.ValidationIssues.Contains(issueKey) Then
                If RelType = "PREREQ" Then
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(MissingPreReqProducts)
                    ' A PREREQ issue that is already answered is taken out again, so it is raised
                    ' afresh on the next check; both paths return False.
                    If _MainTransferredOrderDetailLine.ValidationIssues(issueKey).Responded Then
                        _MainTransferredOrderDetailLine.ValidationIssues.Remove(issueKey)
                        Return False
                    End If
                    Return False
                Else
                    ' Only the REQD issue gets the extra message suffix before being added.
                    MissingPreReqProducts.AddRequiredProductMessageSuffix()
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(MissingPreReqProducts)
                    If _MainTransferredOrderDetailLine.ValidationIssues(issueKey).Responded Then
                        If _MainTransferredOrderDetailLine.ValidationIssues(issueKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Checks the IDs against _NewMainTransferToOrderLine.ShipCustomer.OrdersPlacedRecently,
        ''' counting rows with line status "A". "PREREQ_OR" stops at the first ID found (any one
        ''' suffices); any other type stops at the first ID missing (all needed). The result is the
        ''' flag of the last ID looked at: for "101,205" with only 101 ordered, OR mode gives True
        ''' and the other mode gives False.
        ''' </summary>
        Private Function IsPrequisteInExistingOrders(ByVal PreqType As String, ByVal PreRequisite As StringBuilder, ByRef PreReqsFound As StringBuilder) As Boolean
            Dim blnIsPreReqInOrder As Boolean

            'Check  for an active Transfer From product in the transfer to order
            Dim arrPreRequisite() As String = Split(PreRequisite.ToString, ",")
            Dim intCntr As Integer

            ' With an empty XferToShipMasterCustomerId the loop is skipped and False is returned,
            ' whatever the list holds.
            If XferToShipMasterCustomerId.Length > 0 Then
                For intCntr = 0 To arrPreRequisite.GetUpperBound(0)
                    blnIsPreReqInOrder = False
                    For Each orderHistoryRow As CALNENIX.API.OrderInfo.IOrderHistoryView In _NewMainTransferToOrderLine.ShipCustomer.OrdersPlacedRecently
                        If arrPreRequisite(intCntr) = orderHistoryRow.ProductId AndAlso orderHistoryRow.LineStatusCode = "A" Then
                            PreReqsFound.Append(String.Concat(arrPreRequisite(intCntr), ","))
                            blnIsPreReqInOrder = True
                            Exit For
                        End If
                    Next
                    If PreqType = "PREREQ_OR" Then
                        If blnIsPreReqInOrder Then
                            Exit For
                        End If
                    Else
                        If Not blnIsPreReqInOrder Then
                            Exit For
                        End If
                    End If
                Next
            End If

            Return blnIsPreReqInOrder
        End Function

        ''' <summary>
        ''' Same any/all logic as IsPrequisteInExistingOrders, but against the lines of the target
        ''' order, with status compared through StringsEqual. An empty list splits into one empty
        ''' entry that matches nothing, so it would give False; callers pass only non-empty lists.
        ''' </summary>
        Private Function IsPrequisteInCurrentOrder(ByVal PreqType As String, ByVal PreRequisite As StringBuilder, ByRef strPreReqsFound As StringBuilder) As Boolean
            Dim blnIsPreReqInOrder As Boolean

            Dim arrPreRequisite() As String = Split(PreRequisite.ToString, ",")
            Dim intCntr As Integer

            For intCntr = 0 To arrPreRequisite.GetUpperBound(0)
                blnIsPreReqInOrder = False
                For Each orderDetail As IOrderDetail In _TransferToOrderMaster.Details
                    If arrPreRequisite(intCntr) = orderDetail.ProductId AndAlso CALNENIX.Common.Utilities.StringsEqual(orderDetail.LineStatusCodeString, "A") Then
                        blnIsPreReqInOrder = True
                        strPreReqsFound.Append(String.Concat(arrPreRequisite(intCntr), ","))
                        Exit For
                    End If
                Next
                If PreqType = "PREREQ_OR" Then
                    If blnIsPreReqInOrder Then
                        Exit For
                    End If
                Else
                    If Not blnIsPreReqInOrder Then
                        Exit For
                    End If
                End If
            Next
            Return blnIsPreReqInOrder
        End Function

        ''' <summary>
        ''' Runs the SimpleRequest through App.GetData and returns the unpacked DataSet; the
        ''' RequestSet built here is never passed to GetData.
        ''' </summary>
        Private Function ReturnDataTableQuerySimpleRequest(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
            Dim reqSet As CALNENIX.DataAccess.RequestSet = Nothing
            Dim resSet As CALNENIX.Interfaces.IResultSet = Nothing
            Dim tableDataSet As DataSet = Nothing

            reqSet = New CALNENIX.DataAccess.RequestSet
            resSet = App.GetData(pSelectRequest)
            tableDataSet = resSet.Unpack

            If Not reqSet Is Nothing Then
                reqSet.Clear()
                reqSet = Nothing
            End If
            Return tableDataSet
        End Function

        ''' <summary>
        ''' Same as ReturnDataTableQuerySimpleRequest for a SelectRequest; the product and
        ''' product_relation queries in this class go through it.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As DataSet
            Dim reqSet As CALNENIX.DataAccess.RequestSet = New CALNENIX.DataAccess.RequestSet
            Dim resSet As CALNENIX.Interfaces.IResultSet = App.GetData(pSelectRequest)
            Dim tableDataSet As DataSet = resSet.Unpack
            Return tableDataSet
        End Function

        ''' <summary>
        ''' Each listed product must have MasterProductFlag set. The first one that does not records
        ''' an issue naming its product code and returns False, so later IDs are not checked.
        ''' Convert.ToInt64 throws on an entry that is not a number.
        ''' </summary>
        Private Function CheckIfMasterProducts(ByVal requiredProducts As StringBuilder) As Boolean

            Dim arrRequiredProducts() As String = Split(requiredProducts.ToString, ",")
            Dim intCntr As Integer
            Dim longProductID As Int64
            Dim RequiredProductList As CALNENIX.API.ProductInfo.IProducts
            Dim transferIssue As OrderTransferIssue

            For intCntr = 0 To arrRequiredProducts.GetUpperBound(0)
                longProductID = Convert.ToInt64(arrRequiredProducts(intCntr))

                ' A new read-only collection is fetched for each ID, so each Fill starts empty.
                RequiredProductList = GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products")
                RequiredProductList.Fill(longProductID)
                If Not RequiredProductList(0).MasterProductFlag Then
                    transferIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, "RequiredorPrereqProductsSuccessfullyAdded")
                    transferIssue.RequiredProductsNotMasterProducts(RequiredProductList(0).ProductCode)
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(transferIssue)
                    Return False
                End If
            Next

            Return True

        End Function

        ''' <summary>
        ''' All products are checked first, so nothing is added when any one is not a master
        ''' product. They are then added in list order, stopping at the first failure; this method
        ''' does not take back products added before that failure.
        ''' </summary>
        Private Function AddReqProdForXferToProd(ByVal requiredProducts As StringBuilder) As Boolean

            Dim arrRequiredProducts() As String = Split(requiredProducts.ToString, ",")

            If Not CheckIfMasterProducts(requiredProducts) Then
                Return False
            End If

            Dim intCntr As Integer
            For intCntr = 0 To arrRequiredProducts.GetUpperBound(0)
                If Not AddReqProdsToXferToOM(Convert.ToInt64(arrRequiredProducts(intCntr))) Then
                    Return False
                End If

            Next

            Return True
        End Function

        ''' <summary>
        ''' AddProduct returning Nothing records "RequiredProductNotFulfilled", and an empty result
        ''' records "RequiredProductsNotMasterProducts"; both give False. A non-empty result gives
        ''' True unless a returned line of this product has a status other than "A".
        ''' </summary>
        Private Function AddReqProdsToXferToOM(ByVal productIDToAdd As Int64) As Boolean
            Dim blnAddedProducts As Boolean = False
            Dim detailItems As IOrderDetails

            If XferToNewShipTo Then
            End If

            detailItems = _TransferToOrderMaster.AddProduct(productIDToAdd)

            If detailItems Is Nothing Then
                Me.RequiredProductIssue(productIDToAdd, "RequiredProductNotFulfilled")
            Else
                If detailItems.Count > 0 Then
                    blnAddedProducts = True
                Else
                    Me.RequiredProductIssue(productIDToAdd, "RequiredProductsNotMasterProducts")
                End If
            End If

            If blnAddedProducts Then
                For Each detail As IOrderDetail In detailItems
                    ' Only lines carrying the added product ID are checked; other lines returned
                    ' with it do not affect the result.
                    If detail.LineStatusCodeString <> "A" And detail.ProductId = productIDToAdd Then
                        Return False
                    End If
                Next
            End If

            Return blnAddedProducts

        End Function

        ''' <summary>
        ''' Loads the product for its code, gets the issue for the key from GetOrderTransferIssue,
        ''' and fills in the message for one of the two known keys. An issue with any other key is
        ''' added without a message.
        ''' </summary>
        Private Sub RequiredProductIssue(ByVal productID As Int64, ByVal Key As String)
            Dim transferIssue As OrderTransferIssue
            Dim RequiredProduct As CALNENIX.API.ProductInfo.IProducts
            RequiredProduct = GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products")
            RequiredProduct.Fill(productID)


            transferIssue = GetOrderTransferIssue(Key)
            If Object.Equals(Key, "RequiredProductNotFulfilled") = True Then
                transferIssue.RequiredProductNotFulfilled(RequiredProduct(0).ProductCode)
            ElseIf Object.Equals(Key, "RequiredProductsNotMasterProducts") = True Then
                transferIssue.RequiredProductsNotMasterProducts(RequiredProduct(0).ProductCode)
            End If

            _MainTransferredOrderDetailLine.ValidationIssues.Add(transferIssue)
        End Sub

        ''' <summary>
        ''' Lists the line numbers of other source-order lines whose product has a REQD relation to
        ''' the moved product and which count as still open. The list is built only for a new order
        ''' or a new product; otherwise it is empty. A line is added once per matching relation, so
        ''' it can appear more than once.
        ''' </summary>
        Private Function OrderLinesForWhichXferredProductWasReqd() As IList
            Dim intCntrTo As Integer
            Dim intCntrFrom As Integer
            Dim arrOrderLinesForWhichTransferredIsRequired As New List(Of Integer)

            If XferToNewOrder Or XferToNewProduct Then

                For intCntrTo = 0 To _TransferredFromOrderMaster.Details.Count - 1

                    If _TransferredFromOrderMaster.Details(intCntrTo).OrderLineNumber <> _MainTransferredOrderDetailLine.OrderLineNumber Then

                        For intCntrFrom = 0 To _TransferredFromOrderMaster.Details(intCntrTo).Product.Relations.Count - 1
                            With _TransferredFromOrderMaster.Details(intCntrTo)
                                ' "Open" depends on the subsystem: INV with fulfill status not
                                ' "S"; MBR, SUB or MTG with CycleEndDate after TransferDate; any
                                ' other subsystem with line status not "C". A MBR line whose cycle
                                ' ends after the transfer counts even if cancelled.
                                If ((.Product.Relations(intCntrFrom).RelatedProductId = _MainTransferredOrderDetailLine.ProductId) And _
                                    (.Product.Relations(intCntrFrom).RelationTypeCodeString = "REQD") And _
                                    (((.Subsystem = "INV") And (.FulfillStatusCodeString <> "S")) Or _
                                    (((.Subsystem = "MBR") Or (.Subsystem = "SUB") Or (.Subsystem = "MTG")) And (.CycleEndDate > TransferDate)) Or _
                                    ((.Subsystem <> "MBR") And (.Subsystem <> "INV") And (.Subsystem <> "SUB") And (.Subsystem <> "MTG") And (.LineStatusCodeString <> "C")))) Then

                                    arrOrderLinesForWhichTransferredIsRequired.Add(_TransferredFromOrderMaster.Details(intCntrTo).OrderLineNumber)
                                End If
                            End With
                        Next

                    End If

                Next

            End If

            Return arrOrderLinesForWhichTransferredIsRequired
        End Function

        ''' <summary>
        ''' Only for a new product or a new ship-to: finds products whose PREREQ relation to the
        ''' moved product is active on the transfer date. It then lists the ship customer's recent
        ''' order lines for those products that still count as open, each as "OrderNumber -
        ''' OrderLineNumber".
        ''' </summary>
        Private Function CheckForRelatedOrderLines() As System.Collections.Specialized.StringCollection


            Dim xferToParents As New Generic.List(Of Int64)

            Dim parentItemRows As DataSet
            Dim parentItemList As System.Text.StringBuilder
            Dim relatedOrderLinesPlaced As New System.Collections.Specialized.StringCollection
            Dim parentItemSelReq As CALNENIX.DataAccess.SelectRequest = New CALNENIX.DataAccess.SelectRequest
            Dim dtDateTime As DateTime
            Dim i, i2 As Integer


            If XferToNewProduct Or XferToNewShipTo Then
                dtDateTime = TransferDate

                With parentItemSelReq
                    .AddColumn("product_id")
                    .AddTable("product_relation")
                    .AddCondition("related_product_id = " & _MainTransferredOrderDetailLine.ProductId)
                    .AddCondition(" relation_type_code = 'PREREQ'")
                    ' Only the date part of TransferDate is compared, formatted in invariant form
                    ' and quoted; a NULL EXPIRATION_DATE counts as no end.
                    .AddCondition(" START_DATE <= " & CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(dtDateTime.Date)))
                    .AddCondition("(EXPIRATION_DATE >= " & CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(dtDateTime.Date)) & " OR EXPIRATION_DATE IS NULL)")

                End With

                parentItemRows = ReturnDataTableQuery(parentItemSelReq)

                If parentItemRows.Tables(0).Rows.Count > 0 Then

                    For i = 0 To parentItemRows.Tables(0).Rows.Count - 1
                        With parentItemRows.Tables(0).Rows(i)
                            ' Column 0 is product_id, the only column selected.
                            xferToParents.Add(Convert.ToInt64(.Item(0)))
                        End With

                    Next

                    For i2 = 0 To _MainTransferredOrderDetailLine.ShipCustomer.OrdersPlacedRecently.Count - 1

                        With _MainTransferredOrderDetailLine.ShipCustomer.OrdersPlacedRecently(i2)

                            ' Same subsystem rules as OrderLinesForWhichXferredProductWasReqd,
                            ' except that MBR, SUB and MTG lines here need CycleBeginDate, not
                            ' CycleEndDate, after TransferDate.
                            If xferToParents.Contains(.ProductId) AndAlso ((.Subsystem = "INV" And (.FulfillStatusCode <> "S")) Or _
                                                        (((.Subsystem = "MBR") Or (.Subsystem = "SUB") Or (.Subsystem = "MTG")) And (.CycleBeginDate > TransferDate)) Or
                                                        ((.Subsystem <> "MBR") And (.Subsystem <> "INV") And (.Subsystem <> "SUB") And (.Subsystem <> "MTG") And (.LineStatusCode <> "C"))) Then

                                parentItemList = New System.Text.StringBuilder
                                parentItemList.Append(.OrderNumber)
                                parentItemList.Append(" - ")
                                parentItemList.Append(Convert.ToString(.OrderLineNumber))
                                relatedOrderLinesPlaced.Add(parentItemList.ToString())
                            End If
                        End With


                    Next



                End If


            End If


            Return relatedOrderLinesPlaced
        End Function
        ''' <summary>
        ''' Both lists are always computed and kept in fields; the result is True when either has an
        ''' entry.
        ''' </summary>
        Private Function CheckCancellationofRelatedOrderLines() As Boolean

            _OrderLinesForWhichTransferredIsRequired = OrderLinesForWhichXferredProductWasReqd()
            _OrderLinesForWhichTransferredWasPreReq = CheckForRelatedOrderLines()

            If (_OrderLinesForWhichTransferredIsRequired.Count > 0) Or (_OrderLinesForWhichTransferredWasPreReq.Count > 0) Then
                Return True
            End If

            Return False
        End Function



#End Region

    End Class

End Namespace

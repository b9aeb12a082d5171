' Keeps a selectable list of shipping order lines and runs the shipping steps against the lines a
' caller selects. The caller sets the filter properties, then Fill builds a select over order
' master, order detail and customer address and turns each row into an item. The caller then marks
' items IsSelected and calls one public action. That action reloads OrderMasters for the selected
' orders, checks and updates each matching order detail, saves, and then runs a stored procedure,
' invoice or report step. Each public action clears the selection in a Finally block, issues
' gather in ValidationIssues, and report steps return a two-slot string array.
Imports System.Text
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces

Namespace ProductInfo
''' <summary>
''' Items live in the List inherited from CollectionBase and are read back through the typed Item
''' property. The class also holds the filter criteria that Fill reads and the lazily loaded helper
''' collections that every action shares.
''' </summary>
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
Public Class ShippingMaintenanceOrders
    Inherits CollectionBase
    Implements IShippingMaintenanceOrders

    ''' <summary>
    ''' Together with ItemShipmentStatus, this chooses which status parameters Fill and
    ''' GetSelectRequest add. A combination that no Case matches adds no status filter at all.
    ''' </summary>
    Private _OrderType As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType
    ''' <summary>
    ''' Unlike the optional criteria below, this is always sent as the pWarehouse parameter, even
    ''' when it is empty or Nothing.
    ''' </summary>
    Private _WarehouseId As String
    Private _OrderNumber As String
    ''' <summary>
    ''' A value left at the default Date (Nothing) means no order-date filter, and Reset puts it
    ''' back there.
    ''' </summary>
    Private _OrderDate As Date
    Private _ShipDate As Date
    Private _ShipVia As String
    Private _ShipMasterCustomerId As String
    Private _ShipSubCustomerId As String
    ''' <summary>
    ''' A value of zero means no filter. Packing-slip and pick-list runs overwrite it with the
    ''' process id the stored procedure reports, and label printing with the label job id, so a
    ''' later Fill() narrows to that run.
    ''' </summary>
    Private _ProcessId As Integer
    Private _ProductCode As String
    Private _ParentProductCode As String
    Private _FulfillStatus As String
    ''' <summary>
    ''' This drives the outer switch in Fill and GetSelectRequest. Awaiting_Ship_Confirmation also
    ''' turns Fill into a two-pass fetch that narrows the list to a single order.
    ''' </summary>
    Private _ItemShipmentStatus As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus
    ''' <summary>
    ''' This is the dataset we use to initialize the collection. This facilitates
    ''' the addition or removal of filter criteria to build a query against.
    ''' e.g. AND ( column > value )
    ''' </summary>
    ''' <remarks></remarks>

    Private _SourceDataset As System.Data.DataSet
    ''' <summary>
    ''' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers have to
    ''' check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As IShippingMaintenanceOrder Implements IShippingMaintenanceOrders.Item
        Get

            If Index >= 0 AndAlso Index < Me.List.Count Then
                Return CType(Me.List(Index), IShippingMaintenanceOrder)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SourceDataset() As System.Data.DataSet Implements IShippingMaintenanceOrders.SourceDataset
        Get
            Return _SourceDataset
        End Get
    End Property

    ''' <summary>
    ''' Returns the index from List.Add, which AddNew uses to read the new item back.
    ''' </summary>
    Public Function Add(ByVal ShippingMaintenanceOrder As IShippingMaintenanceOrder) As Integer Implements IShippingMaintenanceOrders.Add
        Return List.Add(ShippingMaintenanceOrder)
    End Function

    ''' <summary>
    ''' Creates an item bound to this collection, appends it, and reads it back through Item using
    ''' the index that Add returned.
    ''' </summary>
    Public Function AddNew() As IShippingMaintenanceOrder Implements IShippingMaintenanceOrders.AddNew
        Return Item(Add(CreateNew()))
    End Function

    ''' <summary>
    ''' Builds an item whose parent is this collection but does not add it to the list; use AddNew
    ''' or Add for that.
    ''' </summary>
    Public Function CreateNew() As IShippingMaintenanceOrder Implements IShippingMaintenanceOrders.CreateNew
        Return New ShippingMaintenanceOrder(Me)
    End Function

    Public Property OrderType() As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType Implements IShippingMaintenanceOrders.OrderType
        Get
            Return _OrderType
        End Get
        Set(ByVal value As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType)
            _OrderType = value
        End Set
    End Property

    Public Property WarehouseId() As String Implements IShippingMaintenanceOrders.WarehouseId
        Get
            Return _WarehouseId
        End Get
        Set(ByVal value As String)
            _WarehouseId = value
        End Set
    End Property

    ''' <summary>
    ''' When set, this is sent as a separate pFulfillStatus parameter on FULFILL_STATUS_CODE, in
    ''' addition to any status the OrderType branch already added.
    ''' </summary>
    Public Property FulfillStatus() As String Implements IShippingMaintenanceOrders.FulfillStatus
        Get
            Return _FulfillStatus
        End Get
        Set(ByVal value As String)
            _FulfillStatus = value
        End Set
    End Property

    Public Property OrderDate() As Date Implements IShippingMaintenanceOrders.OrderDate
        Get
            Return _OrderDate
        End Get
        Set(ByVal value As Date)
            _OrderDate = value
        End Set
    End Property

    ''' <summary>
    ''' Besides acting as a filter, this is overwritten by the first pass of an
    ''' Awaiting_Ship_Confirmation fetch.
    ''' </summary>
    Public Property OrderNumber() As String Implements IShippingMaintenanceOrders.OrderNumber
        Get
            Return _OrderNumber
        End Get
        Set(ByVal value As String)
            _OrderNumber = value
        End Set
    End Property

    Public Property ParentProductCode() As String Implements IShippingMaintenanceOrders.ParentProductCode
        Get
            Return _ParentProductCode
        End Get
        Set(ByVal value As String)
            _ParentProductCode = value
        End Set
    End Property

    Public Property ProcessId() As Integer Implements IShippingMaintenanceOrders.ProcessId
        Get
            Return _ProcessId
        End Get
        Set(ByVal value As Integer)
            _ProcessId = value
        End Set
    End Property

    Public Property ProductCode() As String Implements IShippingMaintenanceOrders.ProductCode
        Get
            Return _ProductCode
        End Get
        Set(ByVal value As String)
            _ProductCode = value
        End Set
    End Property

    ''' <summary>
    ''' Only the Shipped/Reprint_Invoices branch uses this as a filter, and only when it is set;
    ''' every other branch ignores it.
    ''' </summary>
    Public Property ShipDate() As Date Implements IShippingMaintenanceOrders.ShipDate
        Get
            Return _ShipDate
        End Get
        Set(ByVal value As Date)
            _ShipDate = value
        End Set
    End Property

    Public Property ShipMasterCustomerId() As String Implements IShippingMaintenanceOrders.ShipMasterCustomerId
        Get
            Return _ShipMasterCustomerId
        End Get
        Set(ByVal value As String)
            _ShipMasterCustomerId = value
        End Set
    End Property

    ''' <summary>
    ''' Reaches the query only when ShipMasterCustomerId is non-empty as well.
    ''' </summary>
    Public Property ShipSubCustomerId() As String Implements IShippingMaintenanceOrders.ShipSubCustomerId
        Get
            Return _ShipSubCustomerId
        End Get
        Set(ByVal value As String)
            _ShipSubCustomerId = value
        End Set
    End Property

    Public Property ShipVia() As String Implements IShippingMaintenanceOrders.ShipVia
        Get
            Return _ShipVia
        End Get
        Set(ByVal value As String)
            _ShipVia = value
        End Set
    End Property
    Public Property ItemShipmentStatus() As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus Implements IShippingMaintenanceOrders.ItemShipmentStatus
        Get
            Return _ItemShipmentStatus
        End Get
        Set(ByVal value As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus)
            _ItemShipmentStatus = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the two criteria that every query uses and then runs a first-pass fetch. All other
    ''' criteria keep whatever values they already had.
    ''' </summary>
    Public Sub Fill(ByVal WarehouseId As String, ByVal OrderType As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType) Implements IShippingMaintenanceOrders.Fill
        Me.WarehouseId = WarehouseId
        Me.OrderType = OrderType
        Me.Fill(False)
    End Sub
    ''' <summary>
    ''' This Fill Simply re-requeries based upon the property values that were set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Fill() Implements IShippingMaintenanceOrders.Fill
        ' Passes False, so an Awaiting_Ship_Confirmation query still takes its single-row first
        ' pass.
        Me.Fill(False)
    End Sub

    ''' <summary>
    ''' Clears the optional criteria and the list, and drops the order master cache so OrderMasters
    ''' rebuilds it on next use. OrderType, WarehouseId, ItemShipmentStatus, the
    ''' failed-authorization table and ValidationIssues are left unchanged.
    ''' </summary>
    Public Sub Reset() Implements IShippingMaintenanceOrders.Reset
        Me.OrderDate = Nothing
        Me.OrderNumber = ""

        Me.ParentProductCode = ""
        Me.ProductCode = ""

        Me.ShipDate = Nothing
        Me.ShipMasterCustomerId = ""
        ' The sub-customer id becomes the text "0", not an empty string. It only reaches the query
        ' when ShipMasterCustomerId is non-empty.
        Me.ShipSubCustomerId = CStr(0)

        Me.ShipVia = ""
        ' Nothing for an Integer is 0, which Fill treats as no process filter.
        Me.ProcessId = Nothing

        Me.FulfillStatus = ""
        Me.List.Clear()
        _OrderMasters = Nothing
    End Sub

#Region " Dispose "

    ' IDisposable

    Private disposedValue As Boolean = False  ' To detect redundant calls
    ''' <summary>
    ''' On the first managed dispose, this disposes each item that implements IDisposable and
    ''' empties the list. disposedValue is set afterwards in every case, so later calls do nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim s As IDisposable
                For Each lItem As Object In Me.List
                    s = TryCast(lItem, IDisposable)
                    If s IsNot Nothing Then
                        s.Dispose()
                    End If
                Next

                Me.List.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region "ShipMaintenance323 Functions"

#Region " Private Constants "
    Private Const maxStrLength As Integer = 1
#End Region

#Region " Behaviors "


    ''' <summary>
    ''' Set once by the constructor. Its OrgId and OrgUnitId scope every collection fetched through
    ''' GetCollection and feed the stored procedure and report parameters.
    ''' </summary>
    Private _BusinessContext As BusinessContext
    Public ReadOnly Property BusinessContext As BusinessContext Implements IShippingMaintenanceOrders.BusinessContext
        Get
            Return _BusinessContext
        End Get
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Lazily created helpers: each is built on first property access and then reused for the life
    ''' of this object. Only _OrderMasters is dropped by Reset.
    ''' </summary>
    Private _OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters
    Private _ShippingAccounts As API.GeneralLedgerInfo.IGLShippingAccounts
    Private _AccountMasters As API.GeneralLedgerInfo.IGLAccountMasters
    ''' <summary>
    ''' Stays Nothing until the first issue arrives, so readers of ValidationIssues must allow for
    ''' Nothing. Issues are never removed here.
    ''' </summary>
    Private _ValidationIssues As IIssuesCollection

    Public ReadOnly Property ValidationIssues() As IIssuesCollection Implements IShippingMaintenanceOrders.ValidationIssues
        Get
            Return _ValidationIssues
        End Get
    End Property

    ''' <summary>
    ''' Loaded once, limited to Subsystem INV, and cached. HasValidShippingAccount searches this
    ''' cached set on every call.
    ''' </summary>
    Public ReadOnly Property ShippingAccounts() As API.GeneralLedgerInfo.IGLShippingAccounts
        Get
            If _ShippingAccounts Is Nothing Then
                _ShippingAccounts = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.GeneralLedgerInfo, "GLShippingAccounts"), API.GeneralLedgerInfo.IGLShippingAccounts)
                _ShippingAccounts.Filter.Add("Subsystem", "INV")
                _ShippingAccounts.Fill()
            End If
            Return _ShippingAccounts
        End Get
    End Property

    ''' <summary>
    ''' Loaded once with all accounts of the organization and cached. HasValidShippingAccount looks
    ''' up the order's AR account here by the Account value.
    ''' </summary>
    Public ReadOnly Property AccountMasters() As API.GeneralLedgerInfo.IGLAccountMasters
        Get
            If _AccountMasters Is Nothing Then
                _AccountMasters = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), API.GeneralLedgerInfo.IGLAccountMasters)
                _AccountMasters.Filter.Add("OrganizationId", BusinessContext.OrgId)
                _AccountMasters.Fill()
            End If
            Return _AccountMasters
        End Get
    End Property
    ''' <summary>
    ''' Created but not filled here; FillOrderMasterCollection fills it for the selected orders
    ''' before each action. The web user id given to the constructor is set as its operator alias
    ''' for saves.
    ''' </summary>
    Public ReadOnly Property OrderMasters() As IOrderMasters
        Get
            If _OrderMasters Is Nothing Then
                _OrderMasters = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                _OrderMasters.AddModOperatorAlias = _WebUserId
            End If
            Return _OrderMasters
        End Get
    End Property

    ''' <summary>
    ''' True when any selected item has the address status text "BAD". Fill stores an empty string
    ''' when the column is null, so such items never count.
    ''' </summary>
    Public ReadOnly Property OrderWithABadAddressIsSelected() As Boolean Implements IShippingMaintenanceOrders.OrderWithABadAddressIsSelected
        Get
            For Each lShippingOrd As IShippingMaintenanceOrder In Me.List
                If lShippingOrd.IsSelected AndAlso lShippingOrd.AddressStatusCode = "BAD" Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stops at the first selected item; an empty list or an empty selection gives False.
    ''' </summary>
    Public ReadOnly Property AtLeastOneOrderIsSelectedForProcessing() As Boolean Implements IShippingMaintenanceOrders.AtLeastOneOrderIsSelectedForProcessing
        Get
            For Each lShippingOrd As IShippingMaintenanceOrder In Me.List
                If lShippingOrd.IsSelected Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each public action below follows the same pattern. The private worker runs against the
    ''' current selection, and the Finally block clears IsSelected on every item even when the
    ''' worker throws. Callers must therefore reselect lines before the next action.
    ''' </summary>
    Public Function GenerateInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String() Implements IShippingMaintenanceOrders.GenerateInvoice
        Try
            Return _GenerateInvoice(boolBadAddressOrdersExist)
        Finally
            ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Runs the invoice step and marks the same lines shipped only when the invoice step produced a
    ''' non-empty first message. This works because ClearSelection runs in the Finally, after both
    ''' steps. The invoice messages are returned whether or not marking succeeded; a failed mark
    ''' shows up only through ValidationIssues.
    ''' </summary>
    Public Function GenerateInvoiceAndMarkAsShipped(ByVal boolBadAddressOrdersExist As Boolean) As String() Implements IShippingMaintenanceOrders.GenerateInvoiceAndMarkAsShipped
        Try
            Dim lResult As String() = _GenerateInvoice(boolBadAddressOrdersExist)
            If lResult.Length > 0 AndAlso lResult(0) <> "" AndAlso _MarkAsShipped() Then
                Return lResult
            End If
            Return lResult
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function GeneratePackingSlip() As String() Implements IShippingMaintenanceOrders.GeneratePackingSlip
        Try
            Return _GeneratePackingSlip()
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function GeneratePickList() As String() Implements IShippingMaintenanceOrders.GeneratePickList
        Try
            Return _GeneratePickList()
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function MarkAsShipped() As Boolean Implements IShippingMaintenanceOrders.MarkAsShipped
        Try
            Return _MarkAsShipped()
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function MarkAsBackOrder() As Boolean Implements IShippingMaintenanceOrders.MarkAsBackOrder
        Try
            Return _MarkAsBackOrder()
        Finally
            ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Runs the same worker as GenerateInvoice, so it also assigns fresh invoice numbers to the
    ''' selected lines.
    ''' </summary>
    Public Function PrintInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String() Implements IShippingMaintenanceOrders.PrintInvoice
        Try
            Return _GenerateInvoice(boolBadAddressOrdersExist)
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function PrintLabel() As String() Implements IShippingMaintenanceOrders.PrintLabel
        Try
            Return _PrintLabel()
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function ReGeneratePackingSlip() As String() Implements IShippingMaintenanceOrders.ReGeneratePackingSlip
        Try
            Return _ReGeneratePackingSlip()
        Finally
            ClearSelection()
        End Try
    End Function

    Public Function RegeneratePickList() As String() Implements IShippingMaintenanceOrders.RegeneratePickList
        Try
            Return _ReGeneratePickList()
        Finally
            ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Uses the invoice numbers already stored on the selected lines and assigns no new ones.
    ''' </summary>
    Public Function ReprintInvoice(ByVal boolShowBadAddressOrders As Boolean) As String() Implements IShippingMaintenanceOrders.ReprintInvoice
        Try
            Return _ReGenerateInvoice(boolShowBadAddressOrders)
        Finally
            ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' When no issues exist yet, the passed collection object itself becomes ValidationIssues, so
    ''' later issues are added into that same object. Otherwise each issue is merged one by one,
    ''' skipping keys already present.
    ''' </summary>
    Private Sub AddValidationIssues(ByVal valIssues As IIssuesCollection)
        If _ValidationIssues Is Nothing Then
            _ValidationIssues = valIssues
        Else
            For Each issue As IIssue In valIssues
                AddValidationIssue(issue)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates the collection on first use and ignores an issue whose Key is already present.
    ''' Repeating an action on the same line therefore does not pile up the same message.
    ''' </summary>
    Private Sub AddValidationIssue(ByVal valIssue As IIssue)
        If _ValidationIssues Is Nothing Then
            _ValidationIssues = New IssuesCollection()
        End If
        If Not _ValidationIssues.Contains(valIssue.Key) Then
            _ValidationIssues.Add(valIssue)
        End If

    End Sub

    '****************************** FUNCTIONS *****************************************
    Private Sub Fill(ByVal IsSecondFetch As Boolean)
        ' This overload fills the db hashtable with values matching the parameters that
        ' GetSelectRequest declares, runs the request and loads the rows. The list is cleared
        ' before the query, so a failed or empty query leaves the collection empty.
        Dim db As New Hashtable
        Dim r As CALNENIX.SqlObjects.IQueryResult
        Dim dRow As DataRow
        Dim so As IShippingMaintenanceOrder

        ' We use the Hashtable instead so we can pass nulls as parameter values
        Me.List.Clear()
        With db
            ' These three values are always sent. The rest are added only when the matching
            ' criterion is set, mirroring the If tests in GetSelectRequest.
            .Add("pOrderStatus", "A")

            .Add("pWarehouse", Me.WarehouseId)
            .Add("psubsystem", "INV")


            ' Example: Awaiting_Ship_Confirmation with Awaiting_Invoice adds pLineStatus "A" and
            ' pFullfillStatus "L". Under Shipped only Reprint_Invoices adds values, and it adds
            ' pShipDate only when ShipDate is set.
            Select Case Me.ItemShipmentStatus
                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Back_Order
                    ' we will be displaying the *parent* lines of any component lines so that's
                    ' why we combing the parent's fulfill status and line status as a way to
                    ' filter the orderdetail METAMASTER view
                    ' so we can filter based upon alot of things, line #, order #, order date whatever. 
                    ' but a line needs to qualify to show up in this Awaiting Back Order list.
                    .Add("pLineStatus", "A")
                    Select Case Me.OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Exception_Orders
                            .Add("pFullfillStatus", "N")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Invoice
                            .Add("pFullfillStatus", "L")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Pack_Slip
                            .Add("pFullfillStatus", "L")
                    End Select
                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Shipped
                    Select Case Me.OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Reprint_Invoices
                            .Add("pFullfillStatus", "S")
                            .Add("pInvoicePostedFlag", "Y")
                            If Me.ShipDate <> Nothing Then
                                .Add("pShipDate", Me.ShipDate)
                            End If
                    End Select
                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Ship_Confirmation
                    .Add("pLineStatus", "A")
                    Select Case Me.OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Exception_Orders
                            .Add("pFullfillStatus", "N")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Invoice
                            .Add("pFullfillStatus", "L")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Pack_Slip
                            .Add("pFullfillStatus", "L")
                    End Select
            End Select

            If Me.OrderNumber <> "" Then .Add("pOrderNumber", Me.OrderNumber)
            If Me.OrderDate <> Nothing Then .Add("pOrderDate", Me.OrderDate)

            If Me.ShipVia <> "" Then .Add("pShipVia", Me.ShipVia)
            ' The sub-customer id is sent only together with a master customer id; a sub id on its
            ' own is ignored.
            If Me.ShipMasterCustomerId <> "" Then
                .Add("pShipMasterCustomerId", Me.ShipMasterCustomerId)
                If Me.ShipSubCustomerId <> "" Then
                    .Add("pShipSubCustomerId", Me.ShipSubCustomerId)
                End If
            End If

            ' Zero equals Nothing for an Integer, so a process id of 0 never filters.
            If Me.ProcessId <> Nothing Then .Add("pProcessId", Me.ProcessId)

            If Me.ProductCode <> "" Then .Add("pProductCode", Me.ProductCode)
            If Me.ParentProductCode <> "" Then .Add("pParentProductCode", Me.ParentProductCode)

            If Me.FulfillStatus <> "" Then .Add("pFulfillStatus", Me.FulfillStatus)

        End With

        ' GetSelectRequest reads the same properties and declares the parameter names. The request
        ' and the db values therefore stay in step only as long as both are edited together.
        Dim sr As CALNENIX.SqlObjects.ISelectRequest = Me.GetSelectRequest()

        ' For Awaiting_Ship_Confirmation the first pass fetches a single row; its order number
        ' then becomes a filter and the query runs again. The list therefore ends up holding the
        ' lines of one order only. Every other status fetches at most 500 rows in one pass.
        If Me.ItemShipmentStatus = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Ship_Confirmation And IsSecondFetch = False Then
            sr.MaxRows = 1
        Else
            sr.MaxRows = 500
        End If
        r = App.Execute(sr, db)

        ' When r.Success is False, or no table or rows come back, nothing is loaded and the list
        ' stays empty.
        If r.Success Then
            If r.DataSet IsNot Nothing Then
                If r.DataSet.Tables.Count > 0 Then

                    If r.DataSet.Tables(0).Rows.Count > 0 Then

                        If Me.ItemShipmentStatus = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Ship_Confirmation And IsSecondFetch = False Then

                            ' The order number stays on this collection afterwards. A later Fill()
                            ' therefore remains narrowed to that order until OrderNumber is
                            ' changed or Reset is called.
                            Me.OrderNumber = CStr(r.DataSet.Tables(0).Rows(0)("ORDER_NO"))
                            ' The recursive call passes True, so it loads rows instead of
                            ' recursing again.
                            Me.Fill(True)
                        Else
                            Me._SourceDataset = r.DataSet
                            For Each dRow In r.DataSet.Tables(0).Rows
                                ' AddNew appends, so items keep the query's order by order number
                                ' and line number. FillOrderMasterCollection and the invoice
                                ' numbering rely on the lines of one order being adjacent.
                                so = Me.AddNew()
                                so.SetOrderNumber(dRow("ORDER_NO"))
                                so.SetLineNumber(dRow("ORDER_LINE_NO"))

                                so.SetProductCode(dRow("PRODUCT_CODE"))
                                so.SetParentProductCode(dRow("PARENT_PRODUCT"))
                                so.SetProductDescription(dRow("DESCRIPTION"))
                                so.SetBinLocation(dRow("BIN_LOCATION"))
                                so.SetQuantityRequested(dRow("REQUESTED_QTY"))
                                so.SetQuantityOrdered(dRow("ORDER_QTY"))
                                ' The value comes from the SHIPPED_QTY alias that GetSelectRequest
                                ' maps onto ORDER_QTY, so after Fill it equals the ordered
                                ' quantity.
                                so.SetQuantityShipped(dRow("SHIPPED_QTY"))
                                ' Tracking number, ship date and ship via are set only when the
                                ' column is not null, leaving the item's own value otherwise. The
                                ' address status falls back to an empty string.
                                If dRow("TRACKING_NO") Is DBNull.Value = False Then
                                    so.SetTrackingNumber(dRow("TRACKING_NO"))
                                End If
                                If dRow("SHIP_DATE") Is DBNull.Value = False Then
                                    so.SetShipDate(dRow("SHIP_DATE"))
                                End If
                                If dRow("SHIP_VIA_CODE") Is DBNull.Value = False Then
                                    so.SetShipVia((dRow("SHIP_VIA_CODE")))
                                End If
                                If dRow("ADDRESS_STATUS_CODE") IsNot DBNull.Value Then
                                    so.AddressStatusCode = dRow("ADDRESS_STATUS_CODE")
                                Else
                                    so.AddressStatusCode = ""
                                End If
                            Next

                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the select that Fill runs. It joins order_master to order_detail on ORDER_NO and
    ''' order_detail to CUS_ADDRESS_DETAIL on the four ship-to key columns, returning the listed
    ''' detail columns plus the address status. Parameter names here must match the keys Fill puts
    ''' into its hashtable.
    ''' </summary>
    Private Function GetSelectRequest() As SqlObjects.SelectRequest
        ' One INVOICE_NO column feeds two where expressions, IS NOT NULL and IS NULL. At most one
        ' of them is added, depending on OrderType.
        Dim lInvoiceSelectedColumn As SqlObjects.ISelectedColumn = New SqlObjects.SelectedColumn("order_detail", "INVOICE_NO")
        Dim lSelectCustomerAddressTable As SqlObjects.ISelectTable
        Dim lCusOrderJoin As SqlObjects.ITableJoin
        Dim InvoiceLogical As New SqlObjects.SqlUnaryLogicalExpression(CALNENIX.SqlObjects.SqlUnaryLogicalOperators.IsNotNull, lInvoiceSelectedColumn)
        Dim InvoiceLogicalIsNull As New SqlObjects.SqlUnaryLogicalExpression(CALNENIX.SqlObjects.SqlUnaryLogicalOperators.IsNull, lInvoiceSelectedColumn)

        Dim sr As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("OrderSelector")
        Dim st As SqlObjects.ISelectTable = New SqlObjects.SelectTable("order_master")
        Dim sd As SqlObjects.ISelectTable = New SqlObjects.SelectTable("order_detail")
        lSelectCustomerAddressTable = New SqlObjects.SelectTable("CUS_ADDRESS_DETAIL")
        With sr.Tables
            .Add(st)
            .Add(sd) '*** Also table JOIN below
            .Add(lSelectCustomerAddressTable)
        End With

        With lSelectCustomerAddressTable.ResultColumns
            ' Short.Parse(CStr(n)) just yields the Short n, the ordinal of each result column. The
            ' address status takes 19, after detail columns 0 to 18.
            .Add("ADDRESS_STATUS_CODE", Short.Parse(CStr(19)))
        End With

        With sd.ResultColumns
            .Add("ORDER_NO", Short.Parse(CStr(0)))
            .Add("ORDER_LINE_NO", Short.Parse(CStr(1)))
            .Add("PRODUCT_CODE", Short.Parse(CStr(2)))
            .Add("PARENT_PRODUCT", Short.Parse(CStr(3)))
            .Add("DESCRIPTION", Short.Parse(CStr(4)))
            .Add("BIN_LOCATION", Short.Parse(CStr(5)))

            .Add("REQUESTED_QTY", Short.Parse(CStr(6)))
            .Add("ORDER_QTY", Short.Parse(CStr(7)))


            .Add("ORDER_QTY", "SHIPPED_QTY", Short.Parse(CStr(8)))  ' here we define a computed column field so it appears in the resultDataSet as SHIPPED_QTY

            .Add("TRACKING_NO", Short.Parse(CStr(9)))
            .Add("SHIP_VIA_CODE", Short.Parse(CStr(10)))
            .Add("SHIP_DATE", Short.Parse(CStr(11)))

            .Add("FULFILL_STATUS_CODE", Short.Parse(CStr(12)))
            .Add("FULFILL_DATE", Short.Parse(CStr(13)))
            .Add("SHIPPING_PROCESS_ID", Short.Parse(CStr(14)))
            .Add("INVOICE_NO", Short.Parse(CStr(15)))
            .Add("INVOICE_DATE", Short.Parse(CStr(16)))
            .Add("INVOICE_PRINT_DATE", Short.Parse(CStr(17)))
            .Add("INVOICE_POSTED_FLAG", Short.Parse(CStr(18)))


        End With


        Dim lLeftOmOdJoin As SqlObjects.ITableJoin = New SqlObjects.TableJoin("OmOd", "order_master", "order_detail")


        With lLeftOmOdJoin.ColumnJoins
            .Add("ORDER_NO", "ORDER_NO", SqlObjects.QueryOperatorType.EqualTo)
        End With

        lCusOrderJoin = New SqlObjects.TableJoin("CusOrder", "order_detail", "cus_address_detail")

        With lCusOrderJoin.ColumnJoins
            .Add("SHIP_MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", SqlObjects.QueryOperatorType.EqualTo)
            .Add("SHIP_SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SqlObjects.QueryOperatorType.EqualTo)
            .Add("SHIP_ADDRESS_ID", "CUS_ADDRESS_ID", SqlObjects.QueryOperatorType.EqualTo)
            .Add("SHIP_ADDRESS_TYPE_CODE", "ADDRESS_TYPE_CODE", SqlObjects.QueryOperatorType.EqualTo)

        End With

        With sr.TableJoins
            .Add(lLeftOmOdJoin)
            .Add(lCusOrderJoin)
        End With

        With sr.Parameters  ' (first parameter is the name of the table to which the parameter belongs)
            .Add("order_master", "ORDER_STATUS_CODE", "pOrderStatus", "A")
            .Add("order_detail", "WAREHOUSE_ID", "pWarehouse", WarehouseId)
            .Add("order_detail", "SUBSYSTEM", "pSubsystem", "INV")

            ' Awaiting_Invoice adds INVOICE_NO IS NULL and Awaiting_Pack_Slip adds INVOICE_NO IS
            ' NOT NULL, both with fulfill status "L". The where expression is the only thing that
            ' separates the two lists, and it needs no entry in Fill's hashtable.
            Select Case ItemShipmentStatus
                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Back_Order
                    ' we will be displaying the *parent* lines of any component lines so that's
                    ' why we combing the parent's fulfill status and line status as a way to
                    ' filter the orderdetail METAMASTER view
                    ' so we can filter based upon alot of things, line #, order #, order date whatever. 
                    ' but a line needs to qualify to show up in this Awaiting Back Order list.
                    .Add("order_detail", "LINE_STATUS_CODE", "pLineStatus", "A")
                    Select Case OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Exception_Orders
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "N")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Invoice
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "L")
                            sr.WhereExpressions.Add(InvoiceLogicalIsNull)

                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Pack_Slip
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "L")
                            sr.WhereExpressions.Add(InvoiceLogical)
                    End Select

                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Shipped

                    Select Case OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Reprint_Invoices
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "S")
                            .Add("order_detail", "INVOICE_POSTED_FLAG", "pInvoicePostedFlag", "Y")
                            If Me.ShipDate <> Nothing Then
                                .Add("order_detail", "SHIP_DATE", "pShipDate", Me.ShipDate)
                            End If
                    End Select
                Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceItemShipmentStatus.Awaiting_Ship_Confirmation

                    .Add("order_detail", "LINE_STATUS_CODE", "pLineStatus", "A")

                    Select Case OrderType
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Exception_Orders
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "N")
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Invoice
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "L")
                            sr.WhereExpressions.Add(InvoiceLogicalIsNull)
                        Case CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Awaiting_Pack_Slip
                            .Add("order_detail", "FULFILL_STATUS_CODE", "pFullfillStatus", "L")
                            sr.WhereExpressions.Add(InvoiceLogical)
                    End Select
            End Select

            If Me.OrderNumber <> "" Then .Add("order_detail", "ORDER_NO", "pOrderNumber", Me.OrderNumber)
            If Me.OrderDate <> Nothing Then .Add("order_detail", "ORDER_DATE", "pOrderDate", Me.OrderDate)

            If Me.ShipVia <> "" Then .Add("order_detail", "SHIP_VIA_CODE", "pShipVia", Me.ShipVia)
            If Me.ShipMasterCustomerId <> "" Then
                .Add("order_detail", "SHIP_MASTER_CUSTOMER_ID", "pShipMasterCustomerId", Me.ShipMasterCustomerId)
                If Me.ShipSubCustomerId <> "" Then
                    .Add("order_detail", "SHIP_SUB_CUSTOMER_ID", "pShipSubCustomerId", Me.ShipSubCustomerId)
                End If
            End If

            If Me.ProcessId <> Nothing Then .Add("order_detail", "SHIPPING_PROCESS_ID", "pProcessId", Me.ProcessId)

            If Me.ProductCode <> "" Then .Add("order_detail", "PRODUCT_CODE", "pProductCode", Me.ProductCode)
            If Me.ParentProductCode <> "" Then .Add("order_detail", "PARENT_PRODUCT", "pParentProductCode", Me.ParentProductCode)

            If Me.FulfillStatus <> "" Then .Add("order_detail", "FULFILL_STATUS_CODE", "pFulfillStatus", Me.FulfillStatus)

        End With


        ' Sorting by order number and then line number keeps all lines of one order adjacent.
        ' FillOrderMasterCollection's de-duplication and the per-order invoice numbering depend on
        ' that.
        With sr.OrderByColumns
            .Add("order_detail", "ORDER_NO", True)
            .Add("order_detail", "ORDER_LINE_NO", True)
        End With

        Return sr

    End Function

    '*******************************This function checks if Line has expired authorization or not 
    Private _DefOrderPreAuthFailedDT As DataTable = Nothing
    Private Function ExpiredAuthExistsForOrder(ByVal orderNo As String, ByVal orderLineNo As Integer)
        Dim retVal As Boolean = False

        If _DefOrderPreAuthFailedDT IsNot Nothing Then

            Dim rows() As DataRow = _DefOrderPreAuthFailedDT.Select(String.Format("ORDER_NO='{0}' and ORDER_LINE_NO={1}", orderNo, orderLineNo))
            retVal = (rows.Length > 0)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Creates the two-column table on first use only.
    ''' </summary>
    Private Sub IntializedPreauthDT()
        If Me._DefOrderPreAuthFailedDT Is Nothing Then

            Me._DefOrderPreAuthFailedDT = New DataTable()
            Me._DefOrderPreAuthFailedDT.Columns.Add("ORDER_NO", GetType(String))
            Me._DefOrderPreAuthFailedDT.Columns.Add("ORDER_LINE_NO", GetType(Int16))
        End If
    End Sub

    ''' <summary>
    ''' Adds the order and line once; a second failure for the same pair finds the existing row and
    ''' adds nothing.
    ''' </summary>
    Private Sub AddToFailedAuthDT(ByVal orderNo As String, ByVal orderLineNo As Integer)
        If Me._DefOrderPreAuthFailedDT Is Nothing Then
            IntializedPreauthDT()
        End If

        Dim rows() As DataRow = _DefOrderPreAuthFailedDT.Select(String.Format("ORDER_NO='{0}' and ORDER_LINE_NO={1}", orderNo, orderLineNo))

        If rows.Length = 0 Then
            Dim dr As DataRow = _DefOrderPreAuthFailedDT.NewRow()
            dr("ORDER_NO") = orderNo
            dr("ORDER_LINE_NO") = orderLineNo
            _DefOrderPreAuthFailedDT.Rows.Add(dr)
        End If
    End Sub

    ''' <summary>
    ''' Reloads OrderMasters with just the orders that have a selected line, skipping only
    ''' consecutive repeats, which works because Fill keeps lines sorted. Example: selected lines of
    ''' orders A1, A1, A2 build "', 'A1', 'A2". Removing the first three characters and appending a
    ''' quote gives "'A1', 'A2'" for the In filter. With no selection the buffer stays empty, and
    ''' the cleared collection is not filled.
    ''' </summary>
    Private Sub FillOrderMasterCollection()
        Dim llastOrderNumber As String = ""
        Dim sbOrderNumbersFilter As StringBuilder = New StringBuilder()

        OrderMasters.ClearAll()
        OrderMasters.Filter.Reset()

        For Each so As IShippingMaintenanceOrder In Me
            If so.IsSelected AndAlso String.Compare(llastOrderNumber, so.OrderNumber) <> 0 Then
                llastOrderNumber = so.OrderNumber
                sbOrderNumbersFilter.Append("', '")
                sbOrderNumbersFilter.Append(llastOrderNumber)
            End If
        Next

        If sbOrderNumbersFilter.Length > 3 Then
            OrderMasters.Filter.Add("OrderNumber", CALNENIX.Enumerations.QueryOperatorEnum.In, sbOrderNumbersFilter.Remove(0, 3).ToString() + "'")

            OrderMasters.Fill(False, True, False)
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when the order is not in the loaded OrderMasters or has no detail with that
    ''' line number. It therefore finds only lines whose orders FillOrderMasterCollection loaded.
    ''' </summary>
    Private Function GetOrderDetail(ByVal OrderNumber As String, ByVal LineNumber As Integer) As CALNENIX.API.OrderInfo.IOrderDetail
        Dim lOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim lOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = Nothing

        lOrderMaster = DirectCast(OrderMasters.FindObject("OrderNumber", OrderNumber), CALNENIX.API.OrderInfo.IOrderMaster)

        If lOrderMaster IsNot Nothing Then
            lOrderDetail = DirectCast(lOrderMaster.Details.FindObject("OrderLineNumber", LineNumber), CALNENIX.API.OrderInfo.IOrderDetail)
        End If

        Return lOrderDetail
    End Function

#End Region

#Region " Invoice Process Methods "

    ''' <summary>
    ''' Runs INV620_SP over the lines in Filter, passed as an extra where clause, and then produces
    ''' a report; a job id of 0 draws a new one. boolProdMode chooses run mode PROD with fulfill
    ''' status N, otherwise EDIT with Y. A pick-list run selects report 2 and any other run report
    ''' 1.
    ''' </summary>
    Private Function ExecuteINV620_SP(ByVal Filter As StringBuilder, ByVal boolProdMode As Boolean, ByRef shippingProcessId As Long, ByVal boolPickList As Boolean, ByVal boolPackSlip As Boolean, ByVal boolFinalizeShipping As Boolean, Optional ByVal pTRSJobId As Long = 0) As String()

        Dim lRunMode As String = "EDIT"
        Dim lPickListFlag As String = "N"
        Dim lPackSlipFlag As String = "N"
        Dim lFinalizeShippingFlag As String = "N"
        Dim lFulFillStatus As String = "Y"

        Dim lResult As CALNENIX.SqlObjects.IQueryResult
        Dim i As Integer
        Dim lSelectRequest As CALNENIX.SqlObjects.IQueryRequest
        Dim lStoredProcedureRequest As CALNENIX.SqlObjects.IStoredProcedureRequest
        Dim lReportToPrint As Integer = 0

        Dim retval(1) As String

        If pTRSJobId = 0 Then
            pTRSJobId = App.NextNumber("trs_job", "trs_job_id")
        End If

        lStoredProcedureRequest = New CALNENIX.SqlObjects.StoredProcedureRequest("INV620_SP")

        If boolProdMode Then
            lRunMode = "PROD"
        End If
        If boolProdMode Then
            lFulFillStatus = "N"
        End If

        If boolPickList Then
            lPickListFlag = "Y"
        End If
        If boolPackSlip Then
            lPackSlipFlag = "Y"
        End If
        If boolFinalizeShipping Then
            lFinalizeShippingFlag = "Y"
        End If
        With lStoredProcedureRequest.InvocationParameters
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pn_Trs_Job_ID", pTRSJobId, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Run_Mode", lRunMode, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Org_ID", BusinessContext.OrgId, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Org_Unit_ID", BusinessContext.OrgUnitId, Data.ParameterDirection.Input))

            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pc_PickList_Flag", lPickListFlag, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pc_PackSlip_Flag", lPackSlipFlag, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pc_FinalizeShipping_Flag", lFinalizeShippingFlag, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pd_Process_Date", App.ServerDateTime, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Additional_Filter", Filter.ToString(), Data.ParameterDirection.Input))
            ' The shipping process id is read from the returned data set below, not from these
            ' output items.
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pn_Error_Code", 0, Data.ParameterDirection.Output))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Error_Msg", "", Data.ParameterDirection.Output))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_Log_Msg", "", Data.ParameterDirection.Output))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pv_FulFillStatus", lFulFillStatus, Data.ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("pn_Shipping_Process_ID", 0, Data.ParameterDirection.Output))
        End With

        lSelectRequest = New CALNENIX.SqlObjects.QueryRequest(lStoredProcedureRequest, Nothing)
        lResult = App.Execute(lSelectRequest)

        If lResult.Success = False Then
            Dim lValidationMessages As New System.Text.StringBuilder
            ' Every validation message goes on its own line in one StoredProcedureExecutionError
            ' keyed INV620. The method then returns two empty strings without producing a report.
            For i = 0 To lResult.ValidationMessages.Count - 1
                lValidationMessages.Append(lResult.ValidationMessages(i))
                lValidationMessages.Append(Environment.NewLine)
            Next
            AddValidationIssue(New StoredProcedureExecutionError("INV620", lValidationMessages.ToString()))
            For j As Integer = 0 To 1
                retval(j) = ""
            Next
            Return retval
        End If
        If lResult.DataSet.Tables.Count > 0 Then
            ' The shipping process id comes from the fourth row, second column of the first table,
            ' and only when that cell is non-empty. Otherwise the caller's ByRef value stays
            ' unchanged.
            If lResult.DataSet.Tables(0).Rows.Count > 3 Then
                If lResult.DataSet.Tables(0).Rows(3)(1) <> "" Then
                    shippingProcessId = CLng(lResult.DataSet.Tables(0).Rows(3)(1))
                End If
            End If
        End If


        If boolPickList Then
            lReportToPrint = 2
        Else
            lReportToPrint = 1
        End If

        retval = GenerateReport(pTRSJobId, lReportToPrint, boolProdMode)

        Return retval
    End Function

    ''' <summary>
    ''' Returns two strings. Slot 0 holds the main report output or an error text; slot 1 holds the
    ''' pre-authorization error report when slot 0 is already taken. pReportToPrint 1 is the packing
    ''' slip, 2 the pick list, 3 labels and 5 only the pre-authorization check; any other value
    ''' returns two empty strings at once.
    ''' </summary>
    Private Function GenerateReport(ByVal pTrsJobId As Long, Optional pReportToPrint As Integer = 0, Optional pProdMode As Boolean = True) As String()
        Dim filterDisplayCount0 As Data.DataRow()
        Dim filterDisplayCount1 As Data.DataRow()
        Dim filterDisplayCount2 As Data.DataRow()

        Dim nvcParam As New System.Collections.Specialized.NameValueCollection
        Dim selectedRpt As String = ""
        Dim retVal(1) As String
        For i As Integer = 0 To 1
            retVal(i) = ""
        Next

        ' GetReportCount returns at most two rows, one per status code, so the Select calls below
        ' only test whether each status occurred in this job.
        Dim ds As Data.DataSet = GetReportCount(pTrsJobId)
        Dim dsPreAuthData As Data.DataSet


        If Not ds Is Nothing Then
            Select Case pReportToPrint
                Case 1
                    filterDisplayCount1 = ds.Tables(0).Select(" Status_Code = 'NonErrorRecordExist'")

                    ' Outside production mode the report is always shown; in production it needs
                    ' at least one non-error record. When it is not shown and a bad address
                    ' exists, the bad-address report is picked instead, but only in production
                    ' mode.
                    If Not pProdMode OrElse filterDisplayCount1.Length > 0 Then
                        nvcParam.Add("JOB_ID", pTrsJobId)
                        nvcParam.Add("PROCESSDATE", App.ServerDateTime)
                        nvcParam.Add("NOTE_LINE_1", " ")
                        nvcParam.Add("NOTE_LINE_2", " ")
                        nvcParam.Add("NOTE_LINE_3", " ")
                        nvcParam.Add("NOTE_LINE_4", " ")
                        nvcParam.Add("PROCESSTIME", App.ServerDateTime)
                        nvcParam.Add("APPUSER", App.Context.UserId)
                        selectedRpt = "INV620PackingSlip"

                        filterDisplayCount0 = ds.Tables(0).Select(" Status_Code = 'BadAddressExist'")
                        ' Stores a global flag recording that a packing slip was produced.
                        [Global].GlobalPlaceholder.Store("PACKING_SLIP_GENERATED", "Y")
                    Else
                        filterDisplayCount0 = ds.Tables(0).Select("  Status_Code = 'BadAddressExist'")
                        If filterDisplayCount0.Length > 0 Then
                            If pProdMode Then
                                nvcParam.Add("ORG_ID", BusinessContext.OrgId)
                                nvcParam.Add("ORG_NAME", CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).OrganizationName)
                                nvcParam.Add("JOB_ID", pTrsJobId)
                                nvcParam.Add("PROCESSDATE", App.ServerDateTime)
                                nvcParam.Add("PROCESSTIME", App.ServerDateTime)
                                nvcParam.Add("APPUSER", App.Context.UserId)
                                selectedRpt = "INV620BadAddress"
                            End If

                        End If
                    End If
                Case 2
                    filterDisplayCount1 = ds.Tables(0).Select(" Status_Code = 'NonErrorRecordExist'")
                    If Not pProdMode OrElse filterDisplayCount1.Length > 0 Then
                        nvcParam.Add("JOB_ID", pTrsJobId)
                        nvcParam.Add("PROCESSDATE", App.ServerDateTime)
                        nvcParam.Add("PROCESSTIME", App.ServerDateTime)
                        nvcParam.Add("APPUSER", App.Context.UserId)
                        nvcParam.Add("SUBTITLE", " ")
                        nvcParam.Add("ORG_NAME", BusinessContext.OrgId + "-" + CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).OrganizationName)
                        selectedRpt = "INV620PickList"
                        filterDisplayCount0 = ds.Tables(0).Select("  Status_Code = 'BadAddressExist'")

                    Else
                        filterDisplayCount0 = ds.Tables(0).Select("  Status_Code = 'BadAddressExist'")
                        If filterDisplayCount0.Length > 0 Then
                            If pProdMode Then
                                nvcParam.Add("ORG_ID", BusinessContext.OrgId)
                                nvcParam.Add("ORG_NAME", CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).OrganizationName)
                                nvcParam.Add("JOB_ID", pTrsJobId)
                                nvcParam.Add("PROCESSDATE", App.ServerDateTime)
                                nvcParam.Add("PROCESSTIME", App.ServerDateTime)
                                nvcParam.Add("APPUSER", App.Context.UserId)
                                selectedRpt = "INV620BadAddress"
                            End If
                        End If

                    End If


                ' Labels need only the job id, because GenerateLabelReport has already written the
                ' label rows under that id.
                Case 3
                    nvcParam.Add("JOB_ID", pTrsJobId)
                    selectedRpt = "CUSLABEL_AVERY5161"

                Case 5
                    'we do not add any message in this case
                Case Else

                    Return retVal
            End Select
        Else
            ' With no result set, every report type except 5 puts the error text into slot 0.
            If pReportToPrint <> 5 Then
                retVal(0) = "Error - Main Process - No records found for processing"
            End If
        End If


        ' When no case picked a report, none is shown, and slot 0 stays empty or keeps the error
        ' text.
        If selectedRpt <> "" Then
            retVal(0) = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, selectedRpt, nvcParam, False, "", "", "", "", "", Nothing)
        End If

        ' Every report type except labels then reads the deferred authorization rows for this job.
        ' Any row with non-empty comments adds the pre-authorization error report.
        If pReportToPrint <> 3 Then
            'Check if pre Reject error table exist and it has value
            dsPreAuthData = GetPreAuthReport(pTrsJobId)

            filterDisplayCount2 = dsPreAuthData.Tables(0).Select(" len(comments) > 0 ")
            If filterDisplayCount2.Length > 0 Then
                nvcParam.Clear()
                nvcParam.Add("ORG_ID", BusinessContext.OrgId)
                nvcParam.Add("ORG_NAME", CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).OrganizationName)
                nvcParam.Add("JOB_ID", pTrsJobId)
                nvcParam.Add("PROCESSDATE", App.ServerDateTime)
                nvcParam.Add("PROCESSTIME", App.ServerDateTime)
                nvcParam.Add("APPUSER", App.Context.UserId)
                selectedRpt = "INV620PreAuthError"
                ' Example: when the packing slip filled slot 0, this report goes to slot 1. After
                ' a type 5 call slot 0 is empty, so the report lands in slot 0.
                If retVal(0) <> "" Then
                    retVal(1) = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, selectedRpt, nvcParam, False, "", "", "", "", "", Nothing)
                Else
                    retVal(0) = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, selectedRpt, nvcParam, False, "", "", "", "", "", Nothing)
                End If

            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Reads the rows that AddLineToDeferredReport wrote for the job. The job id is a Long, so
    ''' concatenating it adds only digits to the SQL.
    ''' </summary>
    Public Function GetPreAuthReport(ByVal pTRSJobId As Long) As Data.DataSet
        Dim sqlText As New System.Text.StringBuilder

        Dim req As CALNENIX.DataAccess.RequestSet
        Dim sr As CALNENIX.DataAccess.SimpleRequest

        With sqlText
            .Append("Select trs_job_id, order_no, order_line_no, comments")
            .Append(" From INV620_DEFERRED_AUTH ")
            .Append(" Where TRS_JOB_ID = " + CStr(pTRSJobId))
        End With

        req = New CALNENIX.DataAccess.RequestSet
        Try
            sr = New CALNENIX.DataAccess.SimpleRequest("INV620_DEFERRED_AUTH", sqlText.ToString(), Nothing)
            req.Add(sr)
            Return GetDataSet(req)
        Catch ex As Exception
            Throw
        Finally

            sqlText = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each half of the UNION returns at most one row carrying a fixed status text. Together they
    ''' show whether the job processed any line whose address is not GOOD and any line not flagged
    ''' as an error.
    ''' </summary>
    Private Function GetReportCount(ByVal pTRSJobId As Long) As Data.DataSet
        Dim sqlText As New System.Text.StringBuilder

        Dim req As CALNENIX.DataAccess.RequestSet
        Dim sr As CALNENIX.DataAccess.SimpleRequest

        With sqlText
            .Append(" Select Top 1 'BadAddressExist' as Status_Code From INV620_Processed where ADDRESS_STATUS_CODE <> 'GOOD' ")
            .Append(" and TRS_JOB_ID = " + CStr(pTRSJobId))

            .Append(" UNION ")


            .Append(" Select Top 1 'NonErrorRecordExist' as Status_Code From INV620_Processed where ERROR_RECORD = 'N' ")
            .Append(" and TRS_JOB_ID = " + CStr(pTRSJobId))
        End With

        req = New CALNENIX.DataAccess.RequestSet
        Try
            sr = New CALNENIX.DataAccess.SimpleRequest("INV620_PROCESSED", sqlText.ToString(), Nothing)
            req.Add(sr)
            Return GetDataSet(req)
        Catch ex As Exception
            Throw
        Finally

            sqlText = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds the AR account, then the cached shipping accounts for that ship via, the account's
    ''' company and subsystem INV, and accepts the first one in force on the order date, comparing
    ''' dates only. Example: an account running from day 1 to day 10 is accepted for an order on day
    ''' 10, because the end date is not earlier, but not for day 11. An empty account or method, an
    ''' unknown account or no match gives False.
    ''' </summary>
    Private Function HasValidShippingAccount(ByVal ShippingMethod As String, ByVal OrderDate As Date, ByVal Account As String) As Boolean
        If Account = "" OrElse ShippingMethod = "" Then Return False
        Dim lARAccount As API.GeneralLedgerInfo.IGLAccountMaster = CType(AccountMasters.FindObject("Account", Account), API.GeneralLedgerInfo.IGLAccountMaster)
        If lARAccount Is Nothing Then Return False
        Dim pParams As System.Collections.Specialized.ListDictionary = New System.Collections.Specialized.ListDictionary()
        pParams.Add("ShipViaCode", ShippingMethod)
        pParams.Add("CompanyNumber", lARAccount.CompanyNumberString)
        pParams.Add("Subsystem", "INV")
        Dim lShippingAccount As API.GeneralLedgerInfo.IGLShippingAccount
        Dim lShippingAccounts() As CALNENIX.API.Core.IBusinessObject = ShippingAccounts.FindAll(pParams)
        For Each lShippingAccount In lShippingAccounts
            If lShippingAccount.EffectiveBeginDate.Date <= OrderDate.Date Then
                ' An end date left at the default Date value means the account has no end.
                If lShippingAccount.EffectiveEndDate <> Nothing Then
                    If lShippingAccount.EffectiveEndDate.Date < OrderDate.Date Then
                        Continue For
                    End If
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Called from the Finally of every public action, so a selection never survives an action.
    ''' </summary>
    Private Sub ClearSelection()
        For Each lShipOrder As IShippingMaintenanceOrder In Me
            lShipOrder.IsSelected = False
        Next
    End Sub

    ''' <summary>
    ''' This method will find the detail line's due date.  It is the datePart of the
    ''' <ul>
    ''' <li>the order <b>paymentSchedule</b> (if both the order and the line have schedules)
    ''' <li>the line's invoice date plus the days of the bill-to customer's credit terms
    ''' (or of the org param DEFAULT_CREDIT_TERMS)
    ''' </ul>
    ''' </summary>
    ''' <remarks>
    ''' 1. First check the details paymentSchedules. If filled then pick the due date from there.<br/>
    ''' 2. Otherwise add the credit terms days to the invoice date.<br/>
    ''' 3. If neither applies the server date is returned.
    ''' </remarks>
    Private Function GetDueDate(ByRef detailline As IOrderDetail) As Date
        ' The server date is the fallback result. The method returns the default Date value
        ' (Nothing) when no credit terms are set up, or when the terms chosen give zero days.
        Dim dueDate As Date = App.ServerDateTime.Date
        Dim InvoiceDiff As Short
        Dim DetailCreditTerms As String = String.Empty
        Dim CustomerCreditTerms As String = String.Empty
        Dim OrganizationCreditTerms As String = String.Empty
        Dim dueDateDefaultCode As CALNENIX.API.ApplicationInfo.IApplicationCode = Nothing
        Dim dueDateDefaultOption1 As Integer
        Dim creditInfoList As CALNENIX.API.CustomerInfo.ICustomerCreditInfoList = Nothing
        Dim lOrgId As String = BusinessContext.OrgId
        Dim transactionAmount As Decimal = 0.0
        Dim paymentAmount As Decimal = 0.0

        ' The organization's default terms and their day count (Option1) are read first. They
        ' serve both as fallback terms and as the days used when the customer has the same terms.
        OrganizationCreditTerms = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(lOrgId).DefaultCreditTermsString
        If OrganizationCreditTerms.Length > 0 Then
            dueDateDefaultCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDIT_TERMS", OrganizationCreditTerms)
            If dueDateDefaultCode IsNot Nothing Then
                dueDateDefaultOption1 = CInt(dueDateDefaultCode.Option1)
            End If
        End If

        ' DetailCreditTerms starts empty, so the first test below always passes. With no
        ' organization terms the method stops there; otherwise the organization terms become the
        ' detail terms.
        With (detailline)
            '--------------------------------------------------------
            ' Set "builtin" credit terms to org's 
            '--------------------------------------------------------

            If DetailCreditTerms Is Nothing OrElse (DetailCreditTerms.Length = 0) Then
                If OrganizationCreditTerms.Length = 0 Then
                    Return Nothing
                Else
                    DetailCreditTerms = OrganizationCreditTerms
                End If
            End If
            '--------------------------------------------------------
            ' Get how many days default from applcode
            '--------------------------------------------------------

            creditInfoList = .OrderMaster.BillToCustomer.CreditInfoList
            CustomerCreditTerms = ""
            ' Only the first credit info entry of the bill-to customer is used, and empty terms
            ' there fall back to the organization's.
            If creditInfoList.Count > 0 AndAlso creditInfoList(0).CreditTermsCodeString.Length Then
                CustomerCreditTerms = creditInfoList(0).CreditTermsCodeString
            End If
            If CustomerCreditTerms.Length = 0 Then
                CustomerCreditTerms = OrganizationCreditTerms
            End If
            '--------------------------------------------------------
            ' The detail credit terms may be different from
            ' the customer or org's credit terms.  If so then lookup the new terms.
            '--------------------------------------------------------
            If (CustomerCreditTerms <> DetailCreditTerms) Then
                ' Because DetailCreditTerms now holds the organization terms, this branch runs
                ' when the customer has other terms, and it reads their day count instead. A
                ' missing code or zero days ends the method with Nothing.
                dueDateDefaultCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDIT_TERMS", CustomerCreditTerms)
                If dueDateDefaultCode IsNot Nothing Then
                    InvoiceDiff = CShort(dueDateDefaultCode.Option1)
                End If
                If InvoiceDiff = 0 Then
                    '--------------------------------------------------------
                    ' Credit Terms Code does not specify how many days --
                    '--------------------------------------------------------
                    Return Nothing
                End If
            Else
                ' Same terms as the organization, so the day count read at the start is used.
                InvoiceDiff = CShort(dueDateDefaultOption1)
            End If
            '--------------------------------------------------------
            ' Process the Order's ubPaymentScheudle to calculate
            ' the due date.  paymentSchedules override credit terms.
            ' ubPaymentSchedules are not inflenced by orginial due
            ' dates at all.  Reapply the ubPaymentSchedules due dates.
            '--------------------------------------------------------
            .OrderMaster.PaymentSchedules.IsFilled = False
            ' Payment schedules are used only when both the order and this line have some.
            ' Otherwise a line with a positive total gets the invoice date plus the day count.
            If .OrderMaster.PaymentSchedules.Count > 0 AndAlso .PaymentSchedules.Count > 0 Then
                ' Sums the base amounts of transactions of types 1, 2, 3 and 5, then flips the
                ' sign so that an amount stored as negative becomes positive.
                For ix As Integer = 0 To .OrderTransactions.Count - 1
                    If .OrderTransactions.Item(ix).TransactionTypeCodeString = "1" Or _
                        .OrderTransactions.Item(ix).TransactionTypeCodeString = "2" Or _
                        .OrderTransactions.Item(ix).TransactionTypeCodeString = "3" Or _
                        .OrderTransactions.Item(ix).TransactionTypeCodeString = "5" Then
                        transactionAmount = transactionAmount + .OrderTransactions.Item(ix).BaseAmount
                    End If
                Next
                transactionAmount = transactionAmount * (-1)

                ' Adds each schedule's due amount until the running total reaches the transaction
                ' amount, then takes that next schedule's due date. Example: an amount of 150 with
                ' three schedules of 100 gives totals 100 and 200, and the third schedule's due
                ' date is used. An amount of zero or less takes the first schedule, and running
                ' out of schedules keeps the server date.
                For ix1 As Integer = 0 To .PaymentSchedules.Count - 1
                    If transactionAmount > paymentAmount Then
                        paymentAmount += .PaymentSchedules.Item(ix1).DueAmount
                    Else
                        dueDate = .PaymentSchedules.Item(ix1).DueDate
                        Exit For
                    End If
                Next
            ' A line with a zero or negative total and no schedules keeps the server date.
            ElseIf .BaseTotalAmount > 0 Then

                ' Example: terms of 30 days move the invoice date forward 30 days. Formatting as a
                ' short date and converting back drops the time part.
                dueDate = CDate(Format(DateAdd("d", InvoiceDiff, .InvoiceDate), "short date")) ' the "short date" says Do Not do time
            End If
        End With
        Return dueDate

    End Function

    ''' <summary>
    ''' Uses the date of the open financial batch for this organization and unit when one exists,
    ''' otherwise the server date without time.
    ''' </summary>
    Private Function GetInvoiceDate() As Date
        Dim invoiceDate As Date = App.ServerDateTime.Date

        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
            invoiceDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
        End If
        Return invoiceDate
    End Function

    ''' <summary>
    ''' We must be able to set these items once we pull the invoice no # and INVOICE_POSTED_FLAG = "Y"
    ''' </summary>
    ''' <param name="OrderDetail"></param>
    ''' <param name="Writable"></param>
    ''' <remarks></remarks>
    Private Sub MakeInvoicePropertiesWritable(ByVal OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal Writable As Boolean)
        ' Each property is unlocked both on the object and in its schema's update rule. Callers
        ' pass True just before writing the invoice fields and False right after, so the fields
        ' stay locked outside those writes.
        OrderDetail.ReadOnly("InvoiceNumber") = Not Writable
        OrderDetail.Schema.Item("InvoiceNumber").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoiceDate") = Not Writable
        OrderDetail.Schema.Item("InvoiceDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("DueDate") = Not Writable
        OrderDetail.Schema.Item("DueDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoicePrintDate") = Not Writable
        OrderDetail.Schema.Item("InvoicePrintDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoicePostedFlag") = Not Writable
        OrderDetail.Schema.Item("InvoicePostedFlag").IsReadOnly.OnUpdate = (Not Writable)

    End Sub


    ''' <summary>
    ''' Unlocks FulfillDate, ShipDate and InvoicePostedFlag around the ship-date and
    ''' ship-confirmation writes, using the same bracketing as the invoice helper.
    ''' </summary>
    Private Sub MakeShippingPropertiesWritable(ByVal OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal Writable As Boolean)
        OrderDetail.ReadOnly("FulfillDate") = Not Writable
        OrderDetail.Schema.Item("FulfillDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("ShipDate") = Not Writable
        OrderDetail.Schema.Item("ShipDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoicePostedFlag") = Not Writable
        OrderDetail.Schema.Item("InvoicePostedFlag").IsReadOnly.OnUpdate = Not (Writable)
    End Sub
    ''' <summary>
    ''' Unlocks the status, fulfill and invoice fields that _MarkAsBackOrder resets, in the same
    ''' way.
    ''' </summary>
    Private Sub MakeBackOrderPropertiesWritable(ByVal OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal Writable As Boolean)
        OrderDetail.ReadOnly("LineStatusCode") = Not Writable
        OrderDetail.Schema.Item("LineStatusCode").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("LineStatusDate") = Not Writable
        OrderDetail.Schema.Item("LineStatusDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("FulfillDate") = Not Writable
        OrderDetail.Schema.Item("FulfillDate").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoiceNumber") = Not Writable
        OrderDetail.Schema.Item("InvoiceNumber").IsReadOnly.OnUpdate = (Not Writable)
        OrderDetail.ReadOnly("InvoiceDate") = Not Writable
        OrderDetail.Schema.Item("InvoiceDate").IsReadOnly.OnUpdate = (Not Writable)
    End Sub

    ''' <summary>
    ''' Checks each selected line's ship via and shipping account, gives each order a new invoice
    ''' number and stamps the invoice fields, and saves. It then clears the invoice data on each
    ''' line's type 4 AR transaction, revalidates deferred pre-authorizations and has OrderMasters
    ''' produce the invoices. A blocked component line ends the method before anything is saved,
    ''' returning two Nothing entries.
    ''' </summary>
    Private Function _GenerateInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String()

        Dim shipViaChangePending As Boolean
        Dim ValidShipViaExist As Boolean = False
        Dim ValidOrderSelectedForInvoice As Boolean = True
        Dim groupString1 As New StringBuilder()
        Dim groupString2 As New StringBuilder()
        Dim groupString3 As New StringBuilder()

        Dim lInvoiceAmountTxt As String = ""
        Dim boolProcessSelectedOrders As Boolean = False
        Dim lOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim shippingProcessId As Long = 0

        Dim retVal(1) As String
        Dim lCurrentOrderNumber As String = ""

        FillOrderMasterCollection()

        For Each shipConfirmLine As IShippingMaintenanceOrder In Me
            If shipConfirmLine.IsSelected Then

                lOrderDetail = GetOrderDetail(shipConfirmLine.OrderNumber, shipConfirmLine.LineNumber)
                ' "L" is the parent status accepted for this step; see
                ' IsParentDetailComponentSelectionRequired for the other statuses that pass.
                If IsParentDetailComponentSelectionRequired(lOrderDetail, "L") = True Then
                    Return retVal
                End If
                ' A change is pending when the screen shows a ship via that differs from the
                ' order's; an empty screen value never counts as a change.
                shipViaChangePending = Not ((lOrderDetail.ShipViaCodeString = shipConfirmLine.ShipVia.Code) OrElse (shipConfirmLine.ShipVia.Code = ""))

                Dim lProduct As CALNENIX.API.ProductInfo.IProduct
                lProduct = lOrderDetail.Product

                ' The new ship via is applied only for priced products, and only if it has a valid
                ' shipping account on the order date. Otherwise the change stays pending, and the
                ' line fails the check below.
                If lOrderDetail.ShipViaCodeString <> shipConfirmLine.ShipVia.Code AndAlso
                    shipConfirmLine.ShipVia.Code <> "" AndAlso
                    lProduct.ZeroPriceFlag = False AndAlso
                    HasValidShippingAccount(lOrderDetail.ShipViaCode.List(shipConfirmLine.ShipVia.Code).ToCodeObject().Code, lOrderDetail.OrderDate, lOrderDetail.ARAccount) Then
                    lOrderDetail.ShipViaCode = lOrderDetail.ShipViaCode.List(shipConfirmLine.ShipVia.Code).ToCodeObject()

                    ValidShipViaExist = True
                    shipViaChangePending = False
                End If

                If lOrderDetail.TrackingNumber <> shipConfirmLine.TrackingNumber Then
                    lOrderDetail.TrackingNumber = shipConfirmLine.TrackingNumber
                End If

                ' ShipDate is locked, so it is unlocked only for this one write.
                If lOrderDetail.ShipDate <> shipConfirmLine.ShipDate Then
                    MakeShippingPropertiesWritable(lOrderDetail, True)
                    lOrderDetail.ShipDate = shipConfirmLine.ShipDate
                    MakeShippingPropertiesWritable(lOrderDetail, False)
                End If


                ' Zero-priced products skip the account check entirely.
                If (HasValidShippingAccount(lOrderDetail.ShipViaCodeString, lOrderDetail.OrderDate, lOrderDetail.ARAccount) AndAlso shipViaChangePending = False) OrElse lProduct.ZeroPriceFlag Then

                    If groupString1.Length = 0 Then
                        With groupString1
                            .Append(" inv620_vw.Order_no + CAST(inv620_vw.Order_line_no as Varchar) in  ( ")
                            .Append("'")
                            .Append(Replace(lOrderDetail.OrderNumber, "'", "''"))
                            .Append(lOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With
                        With groupString2
                            .Append(" and inv620_vw.Order_no in  ( ")
                            .Append(CALNENIX.Common.Functions.QuoteString(lOrderDetail.OrderNumber))
                            .Append(",")
                        End With
                    Else
                        With groupString1
                            .Append("'")
                            .Append(Replace(lOrderDetail.OrderNumber, "'", "''"))
                            .Append(lOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With
                        With groupString2
                            .Append(CALNENIX.Common.Functions.QuoteString(lOrderDetail.OrderNumber))
                            .Append(",")
                        End With

                    End If
                    Dim invoiceNumber As Long


                    boolProcessSelectedOrders = True
                    ' A new invoice number is drawn only when the order number differs from the
                    ' previous processed line, so adjacent lines of one order share it. Example:
                    ' number 42 becomes "0000000042".
                    If String.Compare(lCurrentOrderNumber, shipConfirmLine.OrderNumber) <> 0 Then
                        lCurrentOrderNumber = shipConfirmLine.OrderNumber
                        invoiceNumber = App.NextNumber("order_detail", "invoice_no")

                        lInvoiceAmountTxt = invoiceNumber.ToString()
                        lInvoiceAmountTxt = lInvoiceAmountTxt.PadLeft(10, "0"c)
                    End If

                    MakeInvoicePropertiesWritable(lOrderDetail, True)
                    With lOrderDetail
                        .InvoiceNumber = lInvoiceAmountTxt
                        .InvoiceDate = GetInvoiceDate()
                        ' GetDueDate may return Nothing, which stores the default Date value as
                        ' the due date.
                        .DueDate = GetDueDate(lOrderDetail)
                        .InvoicePrintDate = App.ServerDateTime
                        .InvoicePostedFlag = False
                    End With
                    MakeInvoicePropertiesWritable(lOrderDetail, False)
                    ' The invoice number is appended once per line, so an order with two lines
                    ' appears twice in the list passed to GenerateInvoice.
                    With groupString3
                        .Append(", '")
                        .Append(lInvoiceAmountTxt)
                        .Append("'")
                    End With

                    ValidShipViaExist = True
                Else

                    ' The failing line gets an issue on its own detail and in this collection, and
                    ' the remaining lines are still processed.
                    Dim lValidationMessage As String = "Ship Via is not defined or there is an account setup issue for Order " & lOrderDetail.OrderNumber & ", Line Number: " & lOrderDetail.OrderLineNumber & ". Invoice could not be generated."
                    lOrderDetail.ValidationIssues.Add(New ShipViaOrAccountNotDefinedIssue(lOrderDetail, lOrderDetail.UniqueKey, lValidationMessage))
                    AddValidationIssues(lOrderDetail.ValidationIssues())
                End If
            End If

        Next

        ' ValidShipViaExist is also set for every accepted line, so the save runs whenever any
        ' line changed or passed the check.
        If ValidShipViaExist Then
            ValidOrderSelectedForInvoice = OrderMasters.Save()
            AddValidationIssues(OrderMasters.ValidationIssues)
        End If


        ' A failed save stops every later step; the issues copied from OrderMasters explain why.
        If ValidOrderSelectedForInvoice Then
            If boolProcessSelectedOrders Then

                ' Regenerate Order Master so update works on correct row
                FillOrderMasterCollection()
                Dim ShipOrdLine As IShippingMaintenanceOrder = Nothing
                Dim OrderDetail1 As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
                For Each ShipOrdLine In Me
                    If ShipOrdLine.IsSelected Then

                        OrderDetail1 = GetOrderDetail(ShipOrdLine.OrderNumber, ShipOrdLine.LineNumber)
                        If OrderDetail1 IsNot Nothing Then
                            Dim ARTransactionsCollection As CALNENIX.API.AccountingInfo.IARTransactions = Nothing
                            Dim ARTransaction As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
                            Dim bArTransactionPropertiesModified As Boolean = False
                            ' For each selected line, a transaction of type 4 has its AR record
                            ' loaded by number. Only when exactly one record matches is its
                            ' invoice number emptied and its INVOICE_DATE set to null, and then it
                            ' is saved.
                            ARTransaction = CType(OrderDetail1.OrderTransactions.FindObject("TransactionTypeCode", "4"),  _
                                                                  CALNENIX.API.AccountingInfo.IARTransaction)
                            If ARTransaction IsNot Nothing Then
                                ARTransactionsCollection = CType(GetCollection(OrderDetail1.Container.BusinessContext.OrgId, OrderDetail1.Container.BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
                                ARTransactionsCollection.AddModOperatorAlias = _WebUserId
                                With ARTransactionsCollection
                                    .Filter.Add("ARTransactionNumber", ARTransaction.ARTransactionNumber)
                                    .Fill()
                                    If .Count = 1 Then
                                        .Item(0).InvoiceNumber = ""
                                        DirectCast(.Item(0), CALNENIX.API.Core.IBusinessObject).SourceRow("INVOICE_DATE") = System.DBNull.Value
                                        bArTransactionPropertiesModified = True
                                    End If
                                End With
                                If bArTransactionPropertiesModified Then
                                    ARTransactionsCollection.Save()
                                End If
                            End If

                        End If
                    End If
                Next
                ' Drops the leading comma. The space after it stays, as in " '0000000042',
                ' '0000000043'".
                If groupString3.Length > 2 Then
                    groupString3 = groupString3.Remove(0, 1)
                End If
                ' Cuts the trailing comma off each list, closes each with a parenthesis, and
                ' appends the order list to the line list to form one filter.
                groupString1.Remove(groupString1.Length() - 1, 1)
                groupString1.Append(" ) ")
                groupString2.Remove(groupString2.Length() - 1, 1)
                groupString2.Append(" ) ")
                groupString1.Append(groupString2.ToString())

                ' A fresh job id ties the pre-authorization rows written now to the report check
                ' that follows; the same id is passed to GenerateInvoice.
                shippingProcessId = App.NextNumber("trs_job", "trs_job_id")
                RevalidatePreAuthorizations(groupString1.ToString(), shippingProcessId)


                ' Type 5 runs only the pre-authorization check, so retVal(0) holds that report
                ' when any deferred authorization failed.
                retVal = GenerateReport(shippingProcessId, 5, True)

                ' OrderMasters is cast to its concrete class to reach GenerateInvoice. The invoice
                ' number list and the same job id go in.
                Dim actionmsg As String = CType(OrderMasters, CALNENIX.API.Base.OrderInfo.OrderMasters).GenerateInvoice("INVOICE", "INV", "",
                                                                            groupString3.ToString, "", "", boolBadAddressOrdersExist,
                                                                            Nothing, "INV200", shippingProcessId, "", "")

                ' The array always has two slots. The invoice message goes first, and any
                ' pre-authorization report moves to the second slot.
                If retVal.Length() > 0 Then
                    If retVal(0) <> "" Then
                        Dim tempStr As String = retVal(0)
                        retVal(0) = actionmsg
                        retVal(1) = tempStr
                    Else
                        retVal(0) = actionmsg
                    End If
                End If
            End If
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Collects the stored invoice numbers of the selected lines and reprints them through
    ''' GenerateInvoice with process id 0. Lines without an invoice number are skipped; if none has
    ''' one, nothing is printed and two Nothing entries are returned.
    ''' </summary>
    Private Function _ReGenerateInvoice(ByVal boolShowBadAddressOrders As Boolean) As String()

        Dim groupString1 As New StringBuilder()
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Dim validSelection As Boolean
        Dim retVal(1) As String
        validSelection = False

        FillOrderMasterCollection()
        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then

                'The fetch should include the selected orders only
                oOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)
                If IsParentDetailComponentSelectionRequired(oOrderDetail, "L") = True Then
                    Return retVal
                End If
                If oOrderDetail.InvoiceNumber <> "" Then

                    validSelection = True
                    With groupString1
                        .Append(", '")
                        .Append(oOrderDetail.InvoiceNumber)
                        .Append("'")
                    End With
                End If

            End If
        Next
        ' Drops the leading comma left by the ", '" prefix of the first entry.
        If groupString1.Length > 2 Then
            groupString1 = groupString1.Remove(0, 1)
        End If

        If validSelection Then

            Dim actionmsg As String = CType(OrderMasters, CALNENIX.API.Base.OrderInfo.OrderMasters).GenerateInvoice("INVOICE", "INV", "",
                groupString1.ToString(), "", "",
                boolShowBadAddressOrders, Nothing, "INV200", 0, "", "")
            If retVal.Length() > 0 Then
                If retVal(0) <> "" Then
                    Dim tempStr As String = retVal(0)
                    retVal(0) = actionmsg
                    retVal(1) = tempStr
                Else
                    retVal(0) = actionmsg
                End If
            End If

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Sets each selected line, and in one case its parent, to fulfill status "S" with today's
    ''' fulfill date, the screen's ship date and the posted flag, then saves every changed order.
    ''' Returns True when nothing was processed, and False on a blocked component or a failed save.
    ''' </summary>
    Private Function _MarkAsShipped() As Boolean

        Dim boolProcessSelectedOrders As Boolean = False
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail

        Dim success As Boolean = True

        FillOrderMasterCollection()

        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then

                'The fetch should include the selected orders only
                oOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)

                ' When the runtime parameter stops shipping on reject, a line whose
                ' pre-authorization failed earlier in this object's life is skipped without any
                ' issue being added.
                If Not (App.ApplicationRuntimeParameters.StopShippingOnReject AndAlso ExpiredAuthExistsForOrder(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)) Then
                    If IsParentDetailComponentSelectionRequired(oOrderDetail, "S") = True Then
                        Return False
                    End If

                    ' Unlike the invoice, packing-slip and pick-list paths, a changed ship via is
                    ' applied here without a shipping account check.
                    If oOrderDetail.ShipViaCodeString <> ShipConfLine.ShipVia.Code AndAlso ShipConfLine.ShipVia.Code <> "" Then
                        oOrderDetail.ShipViaCode = oOrderDetail.ShipViaCode.List(ShipConfLine.ShipVia.Code).ToCodeObject()
                    End If

                    If oOrderDetail.TrackingNumber <> ShipConfLine.TrackingNumber Then
                        oOrderDetail.TrackingNumber = ShipConfLine.TrackingNumber
                    End If


                    ' PreventRecursion is raised around these writes and lowered afterwards; the
                    ' parent override below uses the same pair on the parent.
                    oOrderDetail.PreventRecursion = True
                    MakeShippingPropertiesWritable(oOrderDetail, True)
                    oOrderDetail.FulfillStatusCode = oOrderDetail.FulfillStatusCode.List.Item("S").ToCodeObject
                    oOrderDetail.FulfillDate = App.ServerDateTime.Date
                    oOrderDetail.ShipDate = ShipConfLine.ShipDate
                    oOrderDetail.InvoicePostedFlag = True
                    MakeShippingPropertiesWritable(oOrderDetail, False)


                    'Lets say a shipment was setup like this: PARENT_PRODUCT CODE A has one component B whose inventory is also available on another orderline of the same order.
                    'Lets say this order is backordered and only on component B item is available on this shipment. The component B would get shipped at the required time,
                    'but the parent A parent will still be stuck at stage 'L'. We are allowing an override action to move parent A to Shipped stage "S" 

                    If oOrderDetail.ParentDetail IsNot Nothing AndAlso oOrderDetail.ParentDetail.LineStatusCodeString = "A" AndAlso oOrderDetail.ParentDetail.Subsystem = "INV" AndAlso
                        oOrderDetail.ParentDetail.Product.ProductTypeCodeString = "S" AndAlso
                        oOrderDetail.ParentDetail.Product.PricingMethodCodeString = "PROD" AndAlso
                        oOrderDetail.ParentDetail.InvoiceDate = Nothing AndAlso
                        String.IsNullOrEmpty(oOrderDetail.ParentDetail.InvoiceNumber) Then
                        ' The parent override applies only to an INV parent whose line status is
                        ' "A", whose product type is "S" with pricing method PROD, and that has no
                        ' invoice date or number yet.
                        Dim blnReadOnlyPrevValue As Boolean

                        oOrderDetail.ParentDetail.PreventRecursion = True
                        MakeShippingPropertiesWritable(oOrderDetail.ParentDetail, True)

                        ' The parent's FulfillStatusCode read-only flag is saved, cleared for the
                        ' write and then restored to its earlier value.
                        oOrderDetail.ParentDetail.InvoicePostedFlag = True
                        blnReadOnlyPrevValue = oOrderDetail.ParentDetail.ReadOnly("FulfillStatusCode")
                        oOrderDetail.ParentDetail.ReadOnly("FulfillStatusCode") = False
                        oOrderDetail.ParentDetail.FulfillStatusCode = oOrderDetail.ParentDetail.FulfillStatusCode.List.Item("S").ToCodeObject
                        oOrderDetail.ParentDetail.ReadOnly("FulfillStatusCode") = blnReadOnlyPrevValue
                        oOrderDetail.ParentDetail.FulfillDate = App.ServerDateTime.Date
                        oOrderDetail.ParentDetail.ShipDate = ShipConfLine.ShipDate
                        ' parent should be stamped with the same invoice #, # date
                        oOrderDetail.ParentDetail.InvoiceNumber = oOrderDetail.InvoiceNumber
                        oOrderDetail.ParentDetail.InvoiceDate = oOrderDetail.InvoiceDate
                        MakeShippingPropertiesWritable(oOrderDetail.ParentDetail, False)
                        oOrderDetail.ParentDetail.PreventRecursion = False
                    End If

                    oOrderDetail.PreventRecursion = False
                    boolProcessSelectedOrders = True
                End If


            End If
        Next
        ' A single Save covers every order touched in the loop.
        If boolProcessSelectedOrders Then

            success = OrderMasters.Save()
            AddValidationIssues(OrderMasters.ValidationIssues)
        End If

        Return success

    End Function
    ''' <summary>
    ''' True runs INV620_SP in PROD mode.
    ''' </summary>
    Private Function _GeneratePackingSlip() As String()
        Return GeneratePackingSlipHelper(True)

    End Function
    ''' <summary>
    ''' False reruns INV620_SP in EDIT mode for slips that were already produced.
    ''' </summary>
    Private Function _ReGeneratePackingSlip() As String()
        Return GeneratePackingSlipHelper(False)

    End Function
    ''' <summary>
    ''' Applies the same ship via and account checks as the invoice path and saves any ship via
    ''' change. It then runs INV620_SP with the packing-slip flag over a filter of line keys and
    ''' order numbers. Returns two empty strings when a component line is blocked, no line qualifies
    ''' or the save fails.
    ''' </summary>
    Private Function GeneratePackingSlipHelper(ByVal pRunMode As Boolean) As String()
        Dim orderselected As Boolean = True
        Dim validOrderSelectedForPackSlip As Boolean
        Dim trsJobIdReturned As Long

        Dim groupString1 As New StringBuilder()
        Dim groupString2 As New StringBuilder()
        Dim ValidShipViaExistForOrderSelection As Boolean = False
        Dim shipViaChangePending As Boolean
        Dim lProcessId As String = CStr(0)
        Dim lProductionMode = pRunMode
        Dim retVal(1) As String
        Dim lOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        validOrderSelectedForPackSlip = False
        For i As Integer = 0 To 1
            retVal(i) = ""
        Next

        FillOrderMasterCollection()

        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then


                lOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)
                If IsParentDetailComponentSelectionRequired(lOrderDetail, "L") = True Then
                    Return retVal
                End If

                shipViaChangePending = Not ((lOrderDetail.ShipViaCodeString = ShipConfLine.ShipVia.Code) OrElse (ShipConfLine.ShipVia.Code = ""))

                Dim lProduct As CALNENIX.API.ProductInfo.IProduct = lOrderDetail.Product

                If lOrderDetail.ShipViaCodeString <> ShipConfLine.ShipVia.Code AndAlso
                    ShipConfLine.ShipVia.Code <> "" AndAlso
                    lProduct.ZeroPriceFlag = False AndAlso
                    HasValidShippingAccount(lOrderDetail.ShipViaCode.List(ShipConfLine.ShipVia.Code).ToCodeObject().Code, lOrderDetail.OrderDate, lOrderDetail.ARAccount) Then

                    lOrderDetail.ShipViaCode = lOrderDetail.ShipViaCode.List(ShipConfLine.ShipVia.Code).ToCodeObject()
                    ValidShipViaExistForOrderSelection = True
                    shipViaChangePending = False
                End If

                If (HasValidShippingAccount(lOrderDetail.ShipViaCodeString, lOrderDetail.OrderDate, lOrderDetail.ARAccount) AndAlso shipViaChangePending = False) OrElse lProduct.ZeroPriceFlag Then

                    If groupString1.Length = 0 Then
                        With groupString1
                            .Append(" inv620_vw.Order_no + CAST(inv620_vw.Order_line_no as Varchar) in  ( ")
                            .Append("'")
                            .Append(Replace(lOrderDetail.OrderNumber, "'", "''"))
                            .Append(lOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With
                        With groupString2
                            .Append(" and inv620_vw.Order_no in  ( ")
                            .Append(CALNENIX.Common.Functions.QuoteString(lOrderDetail.OrderNumber))
                            .Append(",")
                        End With
                    Else
                        With groupString1
                            .Append("'")
                            .Append(Replace(lOrderDetail.OrderNumber, "'", "''"))
                            .Append(lOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With
                        With groupString2
                            .Append(CALNENIX.Common.Functions.QuoteString(lOrderDetail.OrderNumber))
                            .Append(",")
                        End With

                    End If
                    validOrderSelectedForPackSlip = True

                Else
                    Dim lValidationMessage As String = "Ship Via is not defined or there is an account setup issue for Order " & lOrderDetail.OrderNumber & ", Line Number: " & lOrderDetail.OrderLineNumber & ". Packing Slip could not be generated."
                    lOrderDetail.ValidationIssues.Add(New ShipViaOrAccountNotDefinedIssue(lOrderDetail, lOrderDetail.UniqueKey, lValidationMessage))

                    AddValidationIssues(lOrderDetail.ValidationIssues())
                End If
            End If
        Next
        If ValidShipViaExistForOrderSelection Then
            orderselected = OrderMasters.Save()
            AddValidationIssues(OrderMasters.ValidationIssues)

        End If
        If orderselected = True Then

            If validOrderSelectedForPackSlip = True Then

                groupString1.Remove(groupString1.Length() - 1, 1)
                groupString1.Append(" ) ")
                groupString2.Remove(groupString2.Length() - 1, 1)
                groupString2.Append(" ) ")
                groupString1.Append(groupString2.ToString())

                ' The job id is drawn here so that RevalidatePreAuthorizations and INV620_SP write
                ' under the same id, which GenerateReport then reads.
                lProcessId = CStr(App.NextNumber("trs_job", "trs_job_id"))
                RevalidatePreAuthorizations(groupString1.ToString(), CLng(lProcessId))

                retVal = ExecuteINV620_SP(groupString1, lProductionMode, trsJobIdReturned, False, True, False, CLng(lProcessId))

                'Added to fix Defect No.23 - error message is not returned if all of the orders on the detail grid have been processed already
                If trsJobIdReturned <> 0 Then
                    ' ProcessId changes only when the procedure reported a non-zero process id,
                    ' leaving the earlier filter otherwise.
                    ProcessId = trsJobIdReturned
                End If
            End If

        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Returns True and adds an issue when all of these hold: the line is a component of an INV
    ''' parent line whose product is not inventoried but has a warehouse; the parent is not at
    ''' status S, P or FullfillStatusToCheck; and the parent line is not selected too. Example: a
    ''' component selected while its parent is at status N, checked with "L", is blocked unless the
    ''' parent is also selected. Callers stop the whole action on True.
    ''' </summary>
    Private Function IsParentDetailComponentSelectionRequired(ByVal oOrderDetail As IOrderDetail, ByVal FullfillStatusToCheck As String) As Boolean
        Dim strParentDetailfulFillStatus As String
        Dim retVal As Boolean = False
        If oOrderDetail.OrderMaster IsNot Nothing AndAlso oOrderDetail.ParentDetail IsNot Nothing AndAlso
             oOrderDetail.ParentDetail.Subsystem = "INV" Then

            If (oOrderDetail.ParentDetail.Product.InventoryProduct.InventoriedFlag = False) AndAlso
                (String.IsNullOrEmpty(oOrderDetail.ParentDetail.WarehouseIdString) = False) Then
                If oOrderDetail.OrderMaster.IsComponentExistsInParentProduct(oOrderDetail.ParentDetail.ProductId, oOrderDetail.ProductId) = True Then
                    strParentDetailfulFillStatus = oOrderDetail.ParentDetail.FulfillStatusCodeString
                    If Not CALNENIX.Common.Utilities.StringInArr(strParentDetailfulFillStatus, "S", "P") AndAlso
                        Not CALNENIX.Common.Utilities.StringsEqual(oOrderDetail.ParentDetail.FulfillStatusCodeString, FullfillStatusToCheck) Then
                        If Not IsParentSelected(oOrderDetail.ParentDetail.OrderNumber, oOrderDetail.ParentDetail.OrderLineNumber) Then
                            oOrderDetail.ValidationIssues.Add(New ParentDetailOfComponentsNotSelectedIssue(oOrderDetail, oOrderDetail.UniqueKey, String.Format("The Order No. {0} and Line No. {1} need to be shipped to be able to ship the component lines.", oOrderDetail.ParentDetail.OrderNumber, oOrderDetail.ParentDetail.OrderLineNumber)))
                            AddValidationIssues(oOrderDetail.ValidationIssues())
                            retVal = True
                        End If
                    End If
                End If
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Linear search of the selected items for the exact order and line number.
    ''' </summary>
    Private Function IsParentSelected(ByVal OrderNo As String, ByVal OrderLineNumber As Integer) As Boolean
        Dim lParentSelected As Boolean = False
        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then
                If ShipConfLine.OrderNumber = OrderNo AndAlso ShipConfLine.LineNumber = OrderLineNumber Then
                    lParentSelected = True
                    Exit For
                End If
            End If
        Next
        Return lParentSelected

    End Function

#Region "PreAuth stuff "

    ''' <summary>
    ''' Re-authorizes each receipt once per call. Example: after receipt 7 the tracking string is
    ''' ",7,", so a second row for receipt 7 finds ",7," and is skipped, while receipt 77 looks for
    ''' ",77," and is processed. The result of each attempt is not inspected here; failures surface
    ''' through the deferred report and the failed-authorization table.
    ''' </summary>
    Private Sub RevalidatePreAuthorizations(ByVal strFilter As String, ByVal TRSJobId As Long)

        Dim bCommunicationFailure As Boolean
        Dim ErrorMessage As String = String.Empty
        Dim dtAuthInfo As DataSet
        Dim strReceiptsProcessed = ","
        Dim strReceiptnumber As String
        Dim dataRw As DataRow
        dtAuthInfo = GetDataForReAuthorization(strFilter)

        If dtAuthInfo IsNot Nothing AndAlso dtAuthInfo.Tables.Count > 0 AndAlso dtAuthInfo.Tables(0).Rows.Count > 0 Then
            For Each dataRw In dtAuthInfo.Tables(0).Rows

                strReceiptnumber = dataRw("receipt_no").ToString()

                If Not strReceiptsProcessed.Contains("," + strReceiptnumber + ",") Then
                    strReceiptsProcessed = strReceiptsProcessed + strReceiptnumber + ","

                    ReValidateAuthorization(TRSJobId, CStr(dataRw("order_no")), CInt(dataRw("order_line_no")), CLng(dataRw("receipt_no")), CStr(dataRw("deferred_auth_reference")), CLng(dataRw("cus_credit_card_profile_id")), CStr(dataRw("receipt_type_code")), CStr(dataRw("currency_code")), _
                                         CDec(dataRw("xrate")), CStr(dataRw("cc_reference")), "INV620", ErrorMessage, bCommunicationFailure)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Selects deferred receipt transactions of type 9 on the filtered lines that meet one of three
    ''' conditions: the deferred authorization has expired, the card expires before today's
    ''' midnight, or the original authorization already has a SALE request. The caller's filter is
    ''' wrapped in parentheses after these conditions. Grouping per line and receipt, with a
    ''' negative payment sum, keeps only receipts still holding a deferred amount, and the sums are
    ''' negated to positive.
    ''' </summary>
    Private Function GetDataForReAuthorization(ByVal strFilter As String) As Data.DataSet
        Dim sqlText As New System.Text.StringBuilder

        Dim req As CALNENIX.DataAccess.RequestSet
        Dim sr As CALNENIX.DataAccess.SimpleRequest

        With sqlText
            .AppendLine(" select " & vbTab & "inv620_vw.order_no, inv620_vw.order_line_no, inv620_vw.currency_code, ")
            .AppendLine(" r.currency_code receipt_currency_code, r.receipt_no, r.xrate, r.receipt_type_code, ")
            .AppendLine(" r.cc_reference, odr.cus_credit_card_profile_id, odr.deferred_auth_reference, ")
            .AppendLine(" -1*sum(f.base_amount) base_amount, -1*sum(f.payment_amount) payment_amount")
            .AppendLine(" from  inv620_vw (nolock), far_txn f (nolock), far_receipt r (nolock), order_deferred_receipts odr (nolock) ")
            .AppendLine(" where" & vbTab & "inv620_vw.order_no = f.order_no  and" & vbTab & "inv620_vw.order_line_no = f.order_line_no ")
            .AppendLine(" and   odr.order_no = inv620_vw.order_no and odr.order_line_no=inv620_vw.order_line_no")
            .AppendLine(" and" & vbTab & "f.receipt_no = odr.deferred_receipt_no ")
            .AppendLine(" and" & vbTab & "f.receipt_no = r.receipt_no ")
            .AppendLine(" and" & vbTab & "f.txn_type_code = '9' ")
            .AppendLine(" and   (odr.deferred_cc_auth_exp_date < getdate() ")
            ' dateadd(day, 0, datediff(day, 0, getdate())) truncates the current time to midnight.
            .AppendLine(" or    r.cc_expiration_date < dateadd(day,(0),datediff(day,(0),getdate())) ")
            .AppendLine(" or    exists (select 1 from ccp_req_ans (nolock) where ccp_req_ans.original_auth_reference = odr.deferred_auth_reference and ccp_req_ans.req_type_code = 'SALE')) ")
            If Not String.IsNullOrEmpty(strFilter) Then
                .AppendLine(" and ( ")
                .Append(strFilter)
                .Append(")")
            End If
            .AppendLine(" group by  inv620_vw.order_no,  inv620_vw.order_line_no, inv620_vw.currency_code, r.receipt_no, ")
            .AppendLine(" r.currency_code, r.receipt_type_code, r.xrate, r.cc_reference, odr.cus_credit_card_profile_id, odr.deferred_auth_reference ")
            .AppendLine(" having sum(f.payment_amount) < 0")

        End With

        req = New CALNENIX.DataAccess.RequestSet
        Try
            sr = New CALNENIX.DataAccess.SimpleRequest("ReAuthorization Information", sqlText.ToString(), Nothing)
            req.Add(sr)
            Return GetDataSet(req)
        Catch ex As Exception
            Throw
        Finally

            sqlText = Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Moves qualifying selected lines to line status B and fulfill status N, stamps today's dates,
    ''' clears the invoice number and date, and saves. A product that disallows backorders adds a
    ''' GenericError keyed by order and line number. A line meeting neither condition is skipped
    ''' silently. Returns False when nothing was processed.
    ''' </summary>
    Private Function _MarkAsBackOrder() As Boolean

        Dim boolProcessSelectedOrders As Boolean = False
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Dim preventRecursion As Boolean
        Dim success As Boolean = False

        FillOrderMasterCollection()

        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then

                'The fetch should include the selected orders only
                oOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)

                If oOrderDetail.Product.InventoryProduct.AllowBackordersFlag = False Then
                    AddValidationIssue(New GenericError(oOrderDetail, String.Format("{0}{1}", oOrderDetail.OrderNumber, oOrderDetail.OrderLineNumber.ToString()), String.Format("Orderline {0}-{1} cannot be marked as back order.", oOrderDetail.OrderNumber, oOrderDetail.OrderLineNumber.ToString())))

                ElseIf ShipConfLine.QuantityRequested = ShipConfLine.QuantityOrdered OrElse ShipConfLine.QuantityShipped = 0 Then

                    ' The earlier PreventRecursion value is restored afterwards, so a line that
                    ' already had it set keeps it set.
                    preventRecursion = oOrderDetail.PreventRecursion

                    MakeBackOrderPropertiesWritable(oOrderDetail, True)

                    If preventRecursion = False Then
                        oOrderDetail.PreventRecursion = True
                    End If
                    oOrderDetail.LineStatusCode = oOrderDetail.LineStatusCode.List.Item("B").ToCodeObject
                    oOrderDetail.FulfillStatusCode = oOrderDetail.FulfillStatusCode.List.Item("N").ToCodeObject
                    oOrderDetail.LineStatusDate = App.ServerDateTime.Date
                    oOrderDetail.FulfillDate = App.ServerDateTime.Date
                    oOrderDetail.InvoiceNumber = ""
                    oOrderDetail.InvoiceDate = Nothing
                    oOrderDetail.PreventRecursion = preventRecursion
                    MakeBackOrderPropertiesWritable(oOrderDetail, False)

                    boolProcessSelectedOrders = True
                End If


            End If
        Next
        If boolProcessSelectedOrders Then

            success = OrderMasters.Save()
            AddValidationIssues(OrderMasters.ValidationIssues)
        End If

        Return success

    End Function

    Private Function _GeneratePickList() As String()
        Return ReGeneratePickListHelper(True)
    End Function
    Private Function _ReGeneratePickList() As String()
        Return ReGeneratePickListHelper(False)
    End Function
    ''' <summary>
    ''' Runs the same checks as the packing-slip helper, but the filter lists only order-plus-line
    ''' keys. No job id is passed, so ExecuteINV620_SP draws its own, and no pre-authorization
    ''' revalidation runs on this path.
    ''' </summary>
    Private Function ReGeneratePickListHelper(ByVal pRunMode As Boolean) As String()

        Dim orderselected As Boolean = True
        Dim groupString As New StringBuilder()

        Dim ValidOrderSelectedForRegeneratePickList As Boolean
        Dim ValidShipViaExistForOrder As Boolean = False

        Dim lProcessId As Long = 0
        Dim retVal(1) As String

        For i As Integer = 0 To 1
            retVal(i) = ""
        Next

        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        FillOrderMasterCollection()
        For Each ShipConfLine As IShippingMaintenanceOrder In Me
            If ShipConfLine.IsSelected Then

                ' 1. Get the orderdetail matching this (selected) orderline from the OrderMaster collection.
                '    the collection itself is already filtered to only the current page's orderMasters
                oOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)

                'Added to check whether shipvia change and all
                Dim shipViaChangePending As Boolean = Not ((oOrderDetail.ShipViaCodeString = ShipConfLine.ShipVia.Code) OrElse (ShipConfLine.ShipVia.Code = ""))

                Dim lProduct As CALNENIX.API.ProductInfo.IProduct
                lProduct = oOrderDetail.Product

                If oOrderDetail.ShipViaCodeString <> ShipConfLine.ShipVia.Code AndAlso _
                    ShipConfLine.ShipVia.Code <> "" AndAlso _
                    lProduct.ZeroPriceFlag = False AndAlso
                    HasValidShippingAccount(oOrderDetail.ShipViaCode.List(ShipConfLine.ShipVia.Code).ToCodeObject().Code, oOrderDetail.OrderDate, oOrderDetail.ARAccount) Then

                    oOrderDetail.ShipViaCode = oOrderDetail.ShipViaCode.List(ShipConfLine.ShipVia.Code).ToCodeObject()
                    ValidShipViaExistForOrder = True
                    shipViaChangePending = False
                End If

                If (HasValidShippingAccount(oOrderDetail.ShipViaCodeString, oOrderDetail.OrderDate, oOrderDetail.ARAccount) AndAlso shipViaChangePending = False) OrElse lProduct.ZeroPriceFlag Then
                    If groupString.Length = 0 Then
                        With groupString
                            .Append(" inv620_vw.Order_no + CAST(inv620_vw.Order_line_no as Varchar) in  ( ")
                            .Append("'")
                            .Append(Replace(oOrderDetail.OrderNumber, "'", "''"))
                            .Append(oOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With
                    Else
                        With groupString
                            .Append("'")
                            .Append(Replace(oOrderDetail.OrderNumber, "'", "''"))
                            .Append(oOrderDetail.OrderLineNumber)
                            .Append("',")
                        End With

                    End If

                    ValidOrderSelectedForRegeneratePickList = True

                Else
                    'Validation error
                    Dim lValidationMessage As String = "Ship Via is not defined or there is an account setup issue for Order " & oOrderDetail.OrderNumber & ", Line Number: " & oOrderDetail.OrderLineNumber & ". Pick List could not be generated."
                    oOrderDetail.ValidationIssues.Add(New ShipViaOrAccountNotDefinedIssue(oOrderDetail, oOrderDetail.UniqueKey, lValidationMessage))
                    AddValidationIssues(oOrderDetail.ValidationIssues())

                End If
            End If
        Next

        If ValidShipViaExistForOrder Then
            orderselected = OrderMasters.Save()
            AddValidationIssues(OrderMasters.ValidationIssues)
        End If
        If orderselected = True Then

            If ValidOrderSelectedForRegeneratePickList = True Then

                groupString.Remove(groupString.Length() - 1, 1)
                groupString.Append(" ) ")
                ' lProcessId is ByRef and receives the process id that the procedure reported.
                retVal = ExecuteINV620_SP(groupString, pRunMode, lProcessId, True, False, False)
                If lProcessId <> 0 Then
                    ProcessId = lProcessId

                End If
            End If

        End If

        Return retVal
    End Function

#Region "PrintLabel"
#Region "Label Methods "

    ''' <summary>
    ''' Builds a filter on the ship-to key, which is the master customer id, sub customer id and
    ''' address id run together. Example: master "C1", sub 0 and address 5 give 'C105'. Repeated
    ''' keys are harmless inside the IN list.
    ''' </summary>
    Private Function _PrintLabel() As String()
        Dim groupString As New StringBuilder()
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim retVal(1) As String
        Dim lProcessId As Long = 0
        FillOrderMasterCollection()

        For Each ShipConfLine As IShippingMaintenanceOrder In Me

            If ShipConfLine.IsSelected Then
                oOrderDetail = GetOrderDetail(ShipConfLine.OrderNumber, ShipConfLine.LineNumber)

                With groupString
                    If groupString.Length = 0 Then
                        .Append(" MASTER_CUSTOMER_ID + CAST(SUB_CUSTOMER_ID as Varchar) + CAST(CUS_ADDRESS_ID as Varchar) IN  ( ")
                    End If
                    .Append("'")
                    .Append(Replace(oOrderDetail.ShipMasterCustomerId, "'", "''"))
                    .Append(oOrderDetail.ShipSubCustomerId)
                    .Append(oOrderDetail.ShipAddressId)
                    .Append("',")

                End With

            End If
        Next
        If groupString.Length > 0 Then

            groupString.Remove(groupString.Length() - 1, 1)
            groupString.Append(" ) ")
            lProcessId = App.NextNumber("trs_job", "trs_job_id")
            retVal = GenerateLabelReport(groupString, lProcessId)
            ' GenerateReport always returns a two-slot array, so ProcessId takes the label job id
            ' whenever any line was selected.
            If retVal.Length > 0 Then
                ProcessId = lProcessId
            End If

        End If

        Return retVal

    End Function


    ''' <summary>
    ''' Copies distinct address label rows matching the filter into CUS500_LABEL, with TrsJobId as
    ''' the first column. It then shows the label report, type 3, for that job.
    ''' </summary>
    Private Function GenerateLabelReport(ByVal RecordFilter As StringBuilder, ByVal TrsJobId As Long) As String()
        Dim sr As CALNENIX.DataAccess.SimpleRequest = Nothing
        Dim ds As Data.DataSet = Nothing
        Dim insertSql As String

        Dim retVal(1) As String

        insertSql = String.Format("INSERT INTO CUS500_LABEL SELECT DISTINCT {0},MASTER_CUSTOMER_ID,SUB_CUSTOMER_ID,ADDRESS_LABEL,FORMATTED_ADDRESS,FORMATTED_DETAIL, NULL FROM CUS_ADDRESS_VW WHERE {1}", TrsJobId, RecordFilter)
        sr = New CALNENIX.DataAccess.SimpleRequest("CUS500_LABEL", insertSql.ToString(), Nothing)
        ds = ReturnDataTableQuerySimpleRequest(sr)
        retVal = GenerateReport(TrsJobId, 3, True)

        Return retVal
    End Function

    ''' <summary>
    ''' Runs the request through App.GetData and unpacks the result into a DataSet.
    ''' </summary>
    Private Function ReturnDataTableQuerySimpleRequest(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
        Dim request As CALNENIX.DataAccess.RequestSet = Nothing
        Dim myResult As CALNENIX.Interfaces.IResultSet = Nothing
        Dim myDataSet As DataSet = Nothing

        request = New CALNENIX.DataAccess.RequestSet
        myResult = App.GetData(pSelectRequest)
        myDataSet = myResult.Unpack()
        If request IsNot Nothing Then
            request.Clear()
            request = Nothing
        End If
        Return myDataSet
    End Function

#End Region
#End Region
    ''' <summary>
    ''' Re-authorizes a receipt's deferred amounts, returning True when the receipt is not found or
    ''' the renewal succeeds. On failure the line goes into the deferred report and the
    ''' failed-authorization table. A decline that is not a communication failure also zeroes the
    ''' deferred amounts, holds the line when shipping stops on reject, and prefixes the reject
    ''' reason.
    ''' </summary>
    Private Function ReValidateAuthorization(ByVal TRSJobId As Long, ByVal OrderNo As String, ByVal OrderLineNo As Integer,
                                       ByVal ReceiptNumber As Long, ByVal DeferredAuthReference As String,
                                       ByVal CusCreditCardProfileId As Long, ByVal ReceiptTypeCode As String,
                                       ByVal CurrencyCode As String, ByVal ExchangeRate As Decimal,
                                       ByVal CCReference As String, ByVal Application As String,
                                       ByRef ErrorMessage As String, ByRef communicationFailure As Boolean) As Boolean

        Dim DeferredBaseAmount As Decimal
        Dim DeferredPaymentAmount As Decimal
        Dim DeferredTaxAmount As Decimal
        Dim ReceiptTransactions As CALNENIX.API.AccountingInfo.IARReceipts = _
            CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
        Dim ReceiptTransaction As CALNENIX.API.AccountingInfo.IARTransaction
        Dim NewCCReqId As Long
        ReceiptTransactions.Fill(ReceiptNumber)

        If ReceiptTransactions.Count = 0 Then Return True

        ' Deferred amounts are summed only when the receipt has a card reference; otherwise zeros
        ' are passed on. Example: a type 9 transaction with payment -100 and tax ratio 0.1 adds
        ' 100 to payment and 10 to tax.
        If ReceiptTransactions.Item(0).CCReference.Length > 0 Then
            For Each ReceiptTransaction In ReceiptTransactions.Item(0).Transactions
                If ReceiptTransaction.TransactionTypeCodeString = "9" Then
                    DeferredBaseAmount = DeferredBaseAmount + (-1 * ReceiptTransaction.BaseAmount)
                    DeferredPaymentAmount = DeferredPaymentAmount + (-1 * ReceiptTransaction.PaymentAmount)
                    DeferredTaxAmount = DeferredTaxAmount + ((-1 * ReceiptTransaction.PaymentAmount) * ReceiptTransaction.OrderLineInfo.TaxRatio)
                End If
            Next
        End If

        ' NewCCReqId receives the id of the request row that the renewal wrote, which the deferred
        ' report and the reject reason update both use.
        If Not RenewExpiredPreAuth(DeferredAuthReference, CusCreditCardProfileId, DeferredBaseAmount, DeferredPaymentAmount, False, NewCCReqId, ErrorMessage, communicationFailure, DeferredTaxAmount) Then
            AddLineToDeferredReport(TRSJobId, OrderNo, OrderLineNo, ReceiptNumber, NewCCReqId)
            If Not communicationFailure Then
                ' These two updates zero the type 9 transactions and take the deferred part out of
                ' the receipt totals. ReceiptNumber is numeric, so it goes into the SQL as digits.
                ExecuteSQL("Update far_txn Set Actual_Amount=0 , Base_amount=0,Payment_Amount=0 ,Comments='Not Approved' where Actual_Amount <> 0 AND txn_type_code = '9'  AND receipt_no = " + ReceiptNumber.ToString())
                ExecuteSQL("update far_receipt set base_amount = base_amount - base_deferred_amount, actual_amount = actual_amount- actual_deferred_amount, base_deferred_amount = 0, actual_deferred_amount = 0 where receipt_no = " + ReceiptNumber.ToString())
                If (App.ApplicationRuntimeParameters.StopShippingOnReject = True) Then
                    SetLineStatusToHold(OrderNo, OrderLineNo)
                End If
                ' The text passed here is a quoted SQL literal that UpdateRejectReason puts in
                ' front of the stored reject reason.
                UpdateRejectReason(NewCCReqId, "'Deferred Payment for order: " + Replace(OrderNo.ToString(), "'", "''") + ", Receipt: " + ReceiptNumber.ToString() + " is declined. Reject reason - '")

            End If
            ' Recorded for every kind of failure, so ExpiredAuthExistsForOrder can block shipping
            ' this line later in this object's life.
            AddToFailedAuthDT(OrderNo, OrderLineNo)

            Return False
        End If


        Return True


    End Function
    ''' <summary>
    ''' IsNetworkError starts True and is recalculated only after a declined gateway answer. An
    ''' unknown reference, an expired card, a zero request id or a missing new request therefore all
    ''' report as network errors, and ReValidateAuthorization then skips the write-offs.
    ''' </summary>
    Private Function RenewExpiredPreAuth(ByVal DeferredAuthReference As String, ByVal CusCreditCardProfileId As Long, ByVal DeferredBaseAmount As Decimal, ByVal DeferredPaymentAmount As Decimal, ByVal UseOriginalToken As Boolean, ByRef NewCCPReqID As Long, ByRef ErrorMessage As String, ByRef IsNetworkError As Boolean, Optional ByVal DeferredTaxAmount As Decimal = 0) As Boolean
        IsNetworkError = True

        Dim CCPReqAnsOriginal As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers"), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers)
        Dim CCProcessingInterface As CALNENIX.API.Core.CCProcessingInterface
        CCPReqAnsOriginal.Filter.Add("AuthReference", DeferredAuthReference)
        CCPReqAnsOriginal.Fill()
        If CCPReqAnsOriginal.Count = 0 Then
            ErrorMessage = "Invalid Credit Card Authorization reference " + DeferredAuthReference
            Return False
        End If
        Dim CreditCardGateway As String = CCPReqAnsOriginal.Item(0).PaymentHandler
        Dim MerchantId As String = CCPReqAnsOriginal.Item(0).MerchantId

        'If the processor is VANTIV and "PROCESS_EXPIRED_CC" = "Y", don't perform the below expiry check and just process
        'the transaction and return strucured error in the INV620 by passing the orignal request token
        If CreditCardGateway = "VANTIV" AndAlso InterfaceParameters.GetParamDetailValue(CreditCardGateway, MerchantId, "PROCESS_EXPIRED_CC") = "Y" Then
        Else
            ' Compares the year, then the month, against the local clock. Example: a card expiring
            ' in month 3 of the current year counts as expired from month 4 on, while one expiring
            ' in the current month still passes.
            Dim Expired As Boolean
            Dim ExpiredThisYear As Boolean
            Expired = CCPReqAnsOriginal.Item(0).CCExpirationDate.Year < Date.Now.Year
            ExpiredThisYear = CCPReqAnsOriginal.Item(0).CCExpirationDate.Year = Date.Now.Year AndAlso CCPReqAnsOriginal.Item(0).CCExpirationDate.Month < Date.Now.Month

            ' For an expired card no gateway call is made. Instead a new request row copying the
            ' original is written, marked not approved, then reloaded to record the gateway's
            ' reject code and the expiry message.
            If Expired OrElse ExpiredThisYear Then
                Dim RejectCode As String = String.Empty
                ErrorMessage = "Credit card is expired."

                'Add a new request entry for the expired card
                If CreditCardGateway = "VERISIGN" Then
                    RejectCode = "24"
                ElseIf CreditCardGateway = "CYBERSOURCE" Then
                    RejectCode = "202"
                ElseIf CreditCardGateway = "VANTIV" Then
                    RejectCode = "305"
                End If

                Dim ICCPReqAnswers = CCPReqAnsOriginal.AddNew()
                With ICCPReqAnswers

                    ' Copies each insertable, non-autonumbered column from the original. The
                    ' listed columns are overridden, and the authorization, settlement, batch and
                    ' client address columns are left empty.
                    For Each PropInfo As CALNENIX.API.Core.IValuePropertyInfo In .Schema.ValueProperties

                        If Not String.IsNullOrEmpty(PropInfo.ColumnName) AndAlso Not PropInfo.IsAutoNumbered AndAlso Not PropInfo.IsReadOnly.OnInsert Then

                            Select Case PropInfo.ColumnName.ToUpper
                                Case "RECEIPT_NO"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).ReceiptNumber)
                                Case "VOUCHER_NO"
                                    If CCPReqAnsOriginal.Item(0).VoucherNumber > 0 Then
                                        .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).VoucherNumber)
                                    End If
                                Case "ACTUAL_AMOUNT"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).ActualAmount)
                                Case "BASE_AMOUNT"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).BaseAmount)
                                Case "REQ_TYPE_CODE"
                                    .SetPropertyValue(PropInfo, "PRE-AUTH")
                                Case "REQUESTER"
                                    .SetPropertyValue(PropInfo, App.Context.UserId)
                                Case "APPLICATION"
                                    .SetPropertyValue(PropInfo, "INV200")
                                Case "COMMENTS"
                                    .SetPropertyValue(PropInfo, ICCPReqAnswers.GetPropertyValue("CreditCardReqAnswerId"))
                                Case "REQ_TIMESTAMP", "REQ_STATUS_DATE"
                                    .SourceRow.Item(PropInfo.ColumnName) = App.ServerDateTime
                                Case "REQ_STATUS_CODE"
                                    .SetPropertyValue(PropInfo, "NEW-REQUEST")
                                Case "LOG_MESSAGE"
                                    .SetPropertyValue(PropInfo, "New Request Submitted.")
                                Case "ORIGINAL_AUTH_REFERENCE"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).AuthReference)
                                Case "ORIGINAL_REQUEST_TOKEN"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).GetPropertyValue("RequestToken"))
                                Case "ORIGINAL_REQ_TYPE_CODE"
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).GetPropertyValue("ReqTypeCode"))
                                Case "APPROVED_FLAG"
                                    .SetPropertyValue(PropInfo, "N")
                                Case "CC_AUTHORIZATION"
                                Case "SETTLEMENT_NO"
                                Case "BATCH"
                                Case "CUSTOMER_IP_ADDRESS"
                                Case Else
                                    .SetPropertyValue(PropInfo, CCPReqAnsOriginal.Item(0).GetPropertyValue(PropInfo.Name))
                            End Select
                        End If
                    Next
                End With
                NewCCPReqID = ICCPReqAnswers.CreditCardReqAnswerId
                ' The saved row is fetched again by its new id, so the error code and messages are
                ' written on a fresh copy and saved a second time.
                CCPReqAnsOriginal.Save()
                CCPReqAnsOriginal = Nothing
                CCPReqAnsOriginal = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers"), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers)
                CCPReqAnsOriginal.Filter.Add("CreditCardReqAnswerId", NewCCPReqID)
                CCPReqAnsOriginal.Fill()
                CCPReqAnsOriginal.Item(0).ErrorCode = RejectCode
                CCPReqAnsOriginal.Item(0).RejectReason = ErrorMessage
                CCPReqAnsOriginal.Item(0).ResponseMessage = ErrorMessage
                CCPReqAnsOriginal.Save()
                Return False

            End If
        End If

        CCProcessingInterface = New CALNENIX.API.Core.CCProcessingInterface

        ' For the first gateway named in these checks, the first attempt runs with profile id 0. A
        ' declined answer then retries once with UseOriginalToken set, which skips this reset.
        If CCPReqAnsOriginal.Item(0).PaymentHandler = "VERISIGN" AndAlso Not UseOriginalToken Then
            CusCreditCardProfileId = 0
        End If

        ' A returned id of 0 means no request was recorded and is treated as a failure.
        NewCCPReqID = CCProcessingInterface.PerformSecondaryTransaction(CCPReqAnsOriginal.Item(0).OrganizationId, CCPReqAnsOriginal.Item(0).OrganizationUnitId, CCPReqAnsOriginal.Item(0).CreditCardReqAnswerId, CusCreditCardProfileId, CALNENIX.Enumerations.CreditCardInfo.RequestType.PRE_AUTH, DeferredPaymentAmount, DeferredBaseAmount, "", CCPReqAnsOriginal.Item(0).ReceiptNumber, CCPReqAnsOriginal.Item(0).OriginalReceiptNumber, 0, "INV200", ErrorMessage, DeferredTaxAmount, "Y")

        If NewCCPReqID = 0 Then
            Return False

        End If

        CCPReqAnsOriginal = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers"), CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers)
        CCPReqAnsOriginal.Fill(NewCCPReqID)
        If CCPReqAnsOriginal.Count = 0 Then
            ErrorMessage = "Invalid Credit Card Request Id " + NewCCPReqID.ToString()
            Return False
        End If

        ' A declined answer sets IsNetworkError to the opposite of whether the code is in the
        ' gateway's decline list. One gateway is judged by its processor response code, the others
        ' by the error code.
        If CCPReqAnsOriginal.Item(0).ApprovedFlag = False Then
            If CCPReqAnsOriginal.Item(0).PaymentHandler = "VERISIGN" AndAlso Not UseOriginalToken Then
                Return RenewExpiredPreAuth(DeferredAuthReference, CusCreditCardProfileId, DeferredBaseAmount, DeferredPaymentAmount, True, NewCCPReqID, ErrorMessage, IsNetworkError, DeferredTaxAmount)
            Else
                ErrorMessage = CCPReqAnsOriginal.Item(0).RejectReason
                ' Check if this is a network failure.
                If CCPReqAnsOriginal.Item(0).PaymentHandler = "VANTIV" Then
                    IsNetworkError = Not IsCreditCardDeclined(CCPReqAnsOriginal.Item(0).PaymentHandler, CCPReqAnsOriginal.Item(0).ProcessorResponseCode)
                Else
                    IsNetworkError = Not IsCreditCardDeclined(CCPReqAnsOriginal.Item(0).PaymentHandler, CCPReqAnsOriginal.Item(0).ErrorCode)
                End If

                Return False
            End If
        End If

        Return True
    End Function

#Region "Added for Deferred Payment"


    'This method will be used to add a mark on record in INV620_DEFERRED_AUTH table
    'This table is used to create report INV620DeferredPaymentsError which will display list of 
    'records which are deferred payments and transaction will not go by using deferred payment token
    'later at compile time.

    Private Sub AddLineToDeferredReport(ByVal TRSJobID As Long, ByVal OrderNo As String, ByVal OrderLineNo As Integer, ByVal ReceiptNo As Integer, ByVal RequestAnswerId As Long)
        ' Copies receipt and request details into INV620_DEFERRED_AUTH for the job. The NOT EXISTS
        ' guard keeps one row per job, order, line and receipt even when this is called again.
        ' Order numbers go through QuoteString, and numeric ids are written as digits.
        Dim sqlText As New System.Text.StringBuilder

        With sqlText
            .AppendLine(" INSERT INTO INV620_DEFERRED_AUTH (TRS_JOB_ID, ORDER_NO, ORDER_LINE_NO, RECEIPT_TYPE_CODE,CURRENCY_CODE, ")
            .AppendLine(" XRATE, CC_REFERENCE, CC_EXP_DATE, PAYMENT_AMOUNT, BASE_AMOUNT, AUTH_CODE, AUTH_REFERENCE, ")
            .AppendLine(" MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID, CC_NAME, COMMENTS, REQUEST_ID, RECEIPT_NO, ADDOPER, ADDDATE) ")
            .AppendLine(" SELECT ")
            .AppendLine(TRSJobID.ToString())
            .AppendLine(" , ")
            .AppendLine(CALNENIX.Common.Functions.QuoteString(OrderNo))
            .AppendLine(" , ")
            .AppendLine(OrderLineNo.ToString())
            .AppendLine(" , R.RECEIPT_TYPE_CODE, R.CURRENCY_CODE, R.XRATE, R.CC_REFERENCE, R.CC_EXPIRATION_DATE, ")
            .AppendLine(" CCP.ACTUAL_AMOUNT, CCP.BASE_AMOUNT, CCP.CC_AUTHORIZATION, CCP.AUTH_REFERENCE, CCP.MASTER_CUSTOMER_ID, ")
            .AppendLine(" CCP.SUB_CUSTOMER_ID, CCP.CC_NAME, CCP.RESPONSE_MESSAGE, CCP.CCP_REQ_ANS_ID, CCP.RECEIPT_NO, 'INV200', GETDATE() ")
            .AppendLine(" FROM FAR_RECEIPT R, CCP_REQ_ANS CCP WHERE R.RECEIPT_NO = CCP.RECEIPT_NO AND CCP.CCP_REQ_ANS_ID = ")
            .AppendLine(RequestAnswerId.ToString())
            .AppendLine(" AND NOT EXISTS ")
            .AppendLine(" (SELECT 1 FROM INV620_DEFERRED_AUTH WHERE TRS_JOB_ID = ")
            .AppendLine(TRSJobID.ToString())
            .AppendLine(" AND ORDER_NO = ")
            .AppendLine(CALNENIX.Common.Functions.QuoteString(OrderNo))
            .AppendLine(" AND ORDER_LINE_NO = ")
            .AppendLine(OrderLineNo.ToString())
            .AppendLine(" AND RECEIPT_NO = ")
            .AppendLine(ReceiptNo.ToString())
            .AppendLine(" ) ")
        End With

        ExecuteSQL(sqlText.ToString)

    End Sub
#End Region
#Region "Added for deferred payment"

    '
    'This variable is a collection of CCError number per payment Gateway. ErrorNumber list is
    'separeted by commas in the parameter value .
    '
    Private _CreditCardDeclineErrorNumbers As Hashtable
    'This function will determine if the credit card error number qualifies as "card decline" or not
    ' based on parameter setup. When declined it is not a network error.
    Private Function IsCreditCardDeclined(ByVal PaymentGateway As String, ByVal ErrorNumber As String) As Boolean

        ' Reads the gateway's DECLINE_ERROR parameter once and caches it, even when it is empty.
        ' Example: a value of "12, 34" becomes the list 12 and 34 once spaces are removed, so
        ' error number "34" counts as a decline. An empty error number or parameter gives False.
        If Not String.IsNullOrEmpty(ErrorNumber) Then
            If _CreditCardDeclineErrorNumbers Is Nothing Then
                _CreditCardDeclineErrorNumbers = New Hashtable
            End If

            ' Get CCError Number per Gateway for first time.
            If Not _CreditCardDeclineErrorNumbers.ContainsKey(PaymentGateway) Then
                _CreditCardDeclineErrorNumbers.Add(PaymentGateway, InterfaceParameters.GetParamValue(PaymentGateway, "DECLINE_ERROR"))
            End If

            If Not String.IsNullOrEmpty(CStr(_CreditCardDeclineErrorNumbers(PaymentGateway))) Then
                Return CALNENIX.Common.Utilities.StringInArr(ErrorNumber, _CreditCardDeclineErrorNumbers(PaymentGateway).ToString.Replace(" ", String.Empty).Split(","c))
            End If
        End If

        Return False
    End Function
#End Region

#Region "ER20895"
    ''' <summary>
    ''' pstrExpMsg must already be a quoted SQL string, since it is joined to REJECT_REASON with a
    ''' plus sign. Only a row with no settlement number is changed. It gets the negated digits of
    ''' today's date in mm/dd/yyyy form as its settlement number, and its concurrency id is bumped.
    ''' </summary>
    Public Sub UpdateRejectReason(ByVal RequestAnswerId As Long, ByVal pstrExpMsg As String)
        ExecuteSQL("UPDATE CCP_REQ_ANS SET REJECT_REASON = " + pstrExpMsg + "+ REJECT_REASON, SETTLEMENT_NO = -1 * CONVERT(NUMERIC, REPLACE(CONVERT(VARCHAR(10), GETDATE(), 101), '/', '')), MODOPER = 'INV200', MODDATE = GETDATE(), CONCURRENCY_ID = CONCURRENCY_ID + 1 WHERE SETTLEMENT_NO IS NULL AND CCP_REQ_ANS_ID = " + RequestAnswerId.ToString())
    End Sub

    ''' <summary>
    ''' Runs any statement through GetData and ignores the result.
    ''' </summary>
    Private Sub ExecuteSQL(ByVal SQL As String)
        Dim SR As New CALNENIX.DataAccess.SimpleRequest("ExecuteSQL", SQL, Nothing)
        GetData(SR)
    End Sub
#End Region

    Private Sub SetLineStatusToHold(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)

        ' Passes the order, the line and the operator code INV200 to SetLineStatusToHold_SP; the
        ' result is not checked.
        Dim sproc As CALNENIX.SqlObjects.IStoredProcedureRequest = New CALNENIX.SqlObjects.StoredProcedureRequest("SetLineStatusToHold_SP")
        sproc.InvocationParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("OrderNo", OrderNumber, Data.ParameterDirection.Input))
        sproc.InvocationParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("Order_Line", OrderLineNumber, Data.ParameterDirection.Input))
        sproc.InvocationParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ModOper", "INV200", Data.ParameterDirection.Input))

        App.Execute(New CALNENIX.SqlObjects.QueryRequest(sproc, Nothing))

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Disposes the items through Dispose(True) and skips finalization.
    ''' </summary>
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Dim _ProductWarehouse As CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The organization, unit and web user id given here scope every collection fetched, and the
    ''' web user id is set as the operator alias for saves.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal WebUserId As String)
        MyBase.New()
        _BusinessContext = New CALNENIX.API.Core.BusinessContext(OrgId, OrgUnitId)
        _WebUserId = WebUserId
    End Sub

    Public Property ProductWarehouse() As CALNENIX.API.Core.IBusinessObject Implements IShippingMaintenanceOrders.ProductWarehouse
        Get
            Return _ProductWarehouse
        End Get
        Set(ByVal value As CALNENIX.API.Core.IBusinessObject)
            _ProductWarehouse = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor and copied into AddModOperatorAlias of OrderMasters and of each
    ''' ARTransactions collection loaded while invoicing.
    ''' </summary>
    Dim _WebUserId As String

End Class
End Namespace

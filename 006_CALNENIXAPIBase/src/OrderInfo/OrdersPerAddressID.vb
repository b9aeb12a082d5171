' Finds a customer's open orders tied to one address and pushes an address change onto them.
' FillOrdersCollection loads the customer, records the old and new address ids and type codes, and
' queries the open-order function. It adds one item for each line shipped to the address and one
' item for each other order, and every item starts selected. ProcessPrimaryAddressUpdate then runs
' up to three stored procedures in order: propagation to the customer tables, the address update
' on selected orders, and a follow-up for selected line-level ship-to lines. It stops at the first
' failure and records the database messages on the loaded customer, so FillOrdersCollection must
' run first.
Imports System.ComponentModel
Imports System.Text
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core

Imports CALNENIX.SqlObjects
Imports CALNENIX.Common.Functions

Imports System.Data.SqlTypes
Imports CALNENIX.Exceptions

Namespace OrderInfo
    <Serializable(), ListBindable(True), Bindable(True)>
    Public Class OrdersPerAddressID
        Inherits BindingList(Of CALNENIX.API.Core.IOrderPerAddressID)
        Implements CALNENIX.API.Core.IOrdersPerAddressID

        ''' <summary>
        ''' Built in the constructor from the org and unit ids. It supplies the org arguments to the
        ''' open-order query and to the order update procedure, and it selects the cached
        ''' organization settings.
        ''' </summary>
        Private _BusinessContext As CALNENIX.API.Core.BusinessContext

        ''' <summary>
        ''' Customer identity given to the constructor. It is used in the open-order query, in
        ''' AddNewItem's ownership checks and as parameters of the order update.
        ''' </summary>
        Private _MasterCustomerId As String = System.String.Empty
        Private _SubCustomerId As Int32 = 0
        ''' <summary>
        ''' The old and new address ids and type codes are held as strings. FillOrdersCollection
        ''' assigns them from its Int64 arguments, so an address id of 42 is held as "42" and
        ''' compared as text.
        ''' </summary>
        Private _OriginalPrimaryAddressID As String = System.String.Empty
        Private _OriginalAddressTypeCode As String = System.String.Empty
        Private _NewPrimaryAddressID As String = System.String.Empty
        Private _NewPrimaryAddressTypeCode As String = System.String.Empty

        ''' <summary>
        ''' Set by FillOrdersCollection only when exactly one customer matches, otherwise Nothing.
        ''' The propagation step and every failure path read it, so the update path needs it loaded.
        ''' </summary>
        Private _Customer As CALNENIX.API.CustomerInfo.ICustomer

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal MasterCustomerID As String, ByVal SubCustomerID As Int32)
            _BusinessContext = New CALNENIX.API.Core.BusinessContext(OrgId, OrgUnitId)
            _MasterCustomerId = MasterCustomerID
            _SubCustomerId = SubCustomerID
        End Sub

        ''' <summary>
        ''' Returns False at the first failed step, after adding a DatabaseErrorIssue to the
        ''' customer. Returns True when every step that ran succeeded. With no selected items only
        ''' the propagation step runs, and the result is True.
        ''' </summary>
        Public Function ProcessPrimaryAddressUpdate() As Boolean Implements IOrdersPerAddressID.ProcessPrimaryAddressUpdate
            Dim strAppOrgCode As String
            Dim strXMLOrderString As String = System.String.Empty
            Dim strTaxCalcLevelString As String
            Dim strTaxControl As String
            Dim dtOrders As DataTable
            Dim lsapObjects As IStoredProcedureRequest
            Dim lrqRequest As IQueryRequest
            Dim lrsReturnSet As IQueryResult
            Dim sbValidationErrors As StringBuilder
            Dim i As Int32

            'Start with line that gets fired from address changes...
            strAppOrgCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(_BusinessContext.OrgId).DefaultCountryCodeString
            strTaxCalcLevelString = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(_BusinessContext.OrgId).TaxCalcLevelCodeString
            strTaxControl = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(_BusinessContext.OrgId, _BusinessContext.OrgUnitId).TaxControlString

            ' The customer tables are updated before any order is touched, so a failure here
            ' leaves all orders as they were. This call may also fill the new address id and type
            ' code from the customer's primary address, and the order update below passes those
            ' values on.
            If PropogateAddressToCustomerTables() = False Then
                Return False
            End If

            'Update Order Bill address using sprocs
            dtOrders = FillOrderTable(False)
            If dtOrders.Rows.Count > 0 Then
                strXMLOrderString = BuildOrdersToUpdateXMLString(dtOrders)
                If strXMLOrderString.Length > 0 Then
                    ' The XML list of order and line pairs, sent together with the old and new
                    ' address ids and type codes, limits the procedure to exactly the lines chosen
                    ' in this list.
                    lsapObjects = New StoredProcedureRequest("usp_UpdateAddressOnOpenOrders")
                    With lsapObjects.InvocationParameters
                        .Add(New StoredProcedureParameterItem("ip_xml", strXMLOrderString, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_OldAddressID", Me.OriginalPrimaryAddressID, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_NewAddressID", Me.NewPrimaryAddressID, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_OldAddressTypeCode", Me.OriginalAddressTypeCode, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_NewAddressTypeCode", Me.NewPrimaryAddressTypeCode, ParameterDirection.Input))

                        .Add(New StoredProcedureParameterItem("ip_master_customer_id", _MasterCustomerId, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_sub_customer_id", _SubCustomerId, ParameterDirection.Input))

                        ' The acting user comes from the application context, not from this
                        ' object.
                        .Add(New StoredProcedureParameterItem("ip_user_id", [Global].App.Context.UserId, ParameterDirection.Input))

                        .Add(New StoredProcedureParameterItem("ip_org_id", _BusinessContext.OrgId, ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("ip_org_unit_id", _BusinessContext.OrgUnitId, ParameterDirection.Input))
                        ' The output parameters are declared to match the procedure's signature.
                        ' This method judges the outcome only by Success on the returned result
                        ' and does not read them.
                        .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
                        .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
                    End With

                    lrqRequest = New QueryRequest(lsapObjects, Nothing)
                    lrsReturnSet = [Global].App.Execute(lrqRequest)

                    If lrsReturnSet.Success = False Then
                        ' All validation messages are joined into one DatabaseErrorIssue, each
                        ' followed by a newline, so two messages give one issue holding both
                        ' lines.
                        sbValidationErrors = New StringBuilder
                        For i = 0 To (lrsReturnSet.ValidationMessages.Count - 1)
                            sbValidationErrors.Append(lrsReturnSet.ValidationMessages(i))
                            sbValidationErrors.Append(System.Environment.NewLine)
                        Next
                        _Customer.ValidationIssues.Add(New CALNENIX.API.Core.Validation.DatabaseErrorIssue(sbValidationErrors.ToString))
                        Return False
                    End If

                    ' The second pass runs only after the first procedure succeeded. It takes only
                    ' the selected items flagged IsLineShipTo, and if none are flagged the method
                    ' ends with True.
                    dtOrders = FillOrderTable(True) 'ship to only
                    If dtOrders.Rows.Count > 0 Then
                        strXMLOrderString = BuildOrdersToUpdateXMLString(dtOrders)
                        If strXMLOrderString.Length > 0 Then
                            ' This procedure receives only the XML list and the user id; the
                            ' address ids were already applied by the previous steps.
                            lsapObjects = New StoredProcedureRequest("usp_UpdateAfterAddressPropagation")
                            With lsapObjects.InvocationParameters
                                .Add(New StoredProcedureParameterItem("ip_XML", strXMLOrderString, ParameterDirection.Input))
                                .Add(New StoredProcedureParameterItem("ip_user", [Global].App.Context.UserId, ParameterDirection.Input))
                                .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
                                .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))

                                lrqRequest = New QueryRequest(lsapObjects, Nothing)
                                lrsReturnSet = [Global].App.Execute(lrqRequest)

                                ' Same failure handling as the order update: the messages are
                                ' joined onto the customer and False is returned, so the caller
                                ' sees which database step rejected the change.
                                If lrsReturnSet.Success = False Then
                                    sbValidationErrors = New StringBuilder
                                    For i = 0 To (lrsReturnSet.ValidationMessages.Count - 1)
                                        sbValidationErrors.Append(lrsReturnSet.ValidationMessages(i))
                                        sbValidationErrors.Append(System.Environment.NewLine)
                                    Next
                                    _Customer.ValidationIssues.Add(New CALNENIX.API.Core.Validation.DatabaseErrorIssue(sbValidationErrors.ToString))
                                    Return False
                                End If
                            End With

                        End If
                    End If
                End If
            End If

            ' Reached when every executed step succeeded, including the case where no selected
            ' rows existed after propagation.
            Return True

        End Function


        ''' <summary>
        ''' Public, so it can also be called on its own, but it has the same need for a loaded
        ''' _Customer.
        ''' </summary>
        Public Function PropogateAddressToCustomerTables() As Boolean Implements IOrdersPerAddressID.PropogateAddressToCustomerTables

            Dim i As Int32
            Dim lsapObjects As IStoredProcedureRequest
            Dim lrqRequest As IQueryRequest
            Dim lrsReturnSet As IQueryResult
            Dim sbValidationErrors As StringBuilder

            ' When no new address id was supplied, the customer's current primary address becomes
            ' the new one. For example, a primary address with id 57 sets "57" together with that
            ' address's type code.
            If _NewPrimaryAddressID = System.String.Empty Then
                Me._NewPrimaryAddressID = _Customer.PrimaryAddress.CustomerAddressId.ToString
                Me._NewPrimaryAddressTypeCode = _Customer.PrimaryAddress.AddressTypeCodeString
            End If

            lsapObjects = New StoredProcedureRequest("usp_PropagateAddressToCustomerTables")

            With lsapObjects.InvocationParameters
                ' The customer ids here come from the loaded customer object, whereas the order
                ' update passes the ids given to the constructor.
                .Add(New StoredProcedureParameterItem("ip_Master_Customer_Id", _Customer.MasterCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_Sub_Customer_Id", _Customer.SubCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_OldAddressID", Me.OriginalPrimaryAddressID, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_NewAddressID", Me.NewPrimaryAddressID, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_OldAddressTypeCode", Me.OriginalAddressTypeCode, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_NewAddressTypeCode", Me.NewPrimaryAddressTypeCode, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
            End With

            lrqRequest = New QueryRequest(lsapObjects, Nothing)
            lrsReturnSet = [Global].App.Execute(lrqRequest)

            ' A failure adds the joined database messages to the customer and returns False.
            ' ProcessPrimaryAddressUpdate then stops before touching orders.
            If lrsReturnSet.Success = False Then
                sbValidationErrors = New StringBuilder
                For i = 0 To (lrsReturnSet.ValidationMessages.Count - 1)
                    sbValidationErrors.Append(lrsReturnSet.ValidationMessages(i))
                    sbValidationErrors.Append(System.Environment.NewLine)
                Next
                _Customer.ValidationIssues.Add(New CALNENIX.API.Core.Validation.DatabaseErrorIssue(sbValidationErrors.ToString))
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Sets Selected on every item through the Item property. Those flags decide which rows
        ''' FillOrderTable sends to the procedures.
        ''' </summary>
        Public Sub SelectAll() Implements IOrdersPerAddressID.SelectAll
            Dim i As Int32
            For i = 0 To (Count - 1)
                Item(i).Selected = True
            Next
        End Sub

        ''' <summary>
        ''' Clears Selected on every item. A following update then propagates to the customer tables
        ''' only and sends no orders.
        ''' </summary>
        Public Sub UnSelectAll() Implements IOrdersPerAddressID.UnSelectAll
            Dim i As Int32
            For i = 0 To (Count - 1)
                Item(i).Selected = False
            Next
        End Sub

        Public Sub FillOrdersCollection(ByVal CusAddressID As Int64, ByVal AddressTypeCode As String, ByVal NewCusAddressID As Int64, ByVal NewAddressTypeCode As String) Implements IOrdersPerAddressID.FillOrdersCollection
            Dim ds As System.Data.DataSet
            Dim sReq As SimpleRequest = Nothing
            Dim scListOfOtherOrderNumbers As New Specialized.StringCollection
            Dim scListOfLineBillToOrderNumbers As New Specialized.StringCollection
            Dim i As Integer, j As Integer
            Dim dr As DataRow
            Dim collOrders As CALNENIX.API.CustomerInfo.ICustomers

            ' Loads the customers matching the constructor's ids through the generic collection
            ' factory.
            collOrders = [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.CustomerInfo, "Customers")
            collOrders.Fill(_MasterCustomerId, _SubCustomerId)
            ' Any count other than exactly one, whether none or several, leaves _Customer as
            ' Nothing and returns at once. The list and the address properties stay unchanged in
            ' that case.
            If collOrders.Count = 1 Then
                Me._Customer = collOrders(0)
            Else
                Me._Customer = Nothing 'something has gone wrong so set to nothing
                Exit Sub
            End If

            ' The Int64 ids are stored in their string form. These values drive the ownership
            ' flags in AddNewItem and the procedure parameters later.
            Me.OriginalPrimaryAddressID = CusAddressID
            Me.OriginalAddressTypeCode = AddressTypeCode
            Me.NewPrimaryAddressID = NewCusAddressID
            Me.NewPrimaryAddressTypeCode = NewAddressTypeCode

            ' Only the first table of the result is read. Each row is an order line carrying the
            ' address and customer columns that AddNewItem reads.
            sReq = New SimpleRequest("Orders",
                                    CreateQuearyForOrderList(CusAddressID), Nothing)
            ds = ReturnDataTableQuery(sReq)

            'First compile list of order numbers whose line level ship to address matches, to exclude from other collection
            For i = 0 To ds.Tables(0).Rows.Count - 1
                dr = ds.Tables(0).Rows(i)
                If String.Compare(dr("line_level_ship_address_id"), CusAddressID.ToString) = 0 Then
                    AddNewItem(ds.Tables(0).Rows(i))
                    If Not scListOfLineBillToOrderNumbers.Contains(dr("Order_NO").ToString) Then
                        scListOfLineBillToOrderNumbers.Add(dr("Order_NO").ToString)
                    End If
                    If scListOfOtherOrderNumbers.Contains(dr("Order_NO").ToString) Then
                        scListOfOtherOrderNumbers.Remove(dr("Order_NO").ToString)
                    End If
                Else
                    If Not scListOfOtherOrderNumbers.Contains(dr("Order_NO").ToString) AndAlso
                        Not scListOfLineBillToOrderNumbers.Contains(dr("Order_NO").ToString) Then
                        scListOfOtherOrderNumbers.Add(dr("Order_NO").ToString)
                    End If
                End If
            Next

            ' The second pass adds one item per remaining order, taken from its first row in table
            ' order. In the example it adds B/1, so the list ends with two items: A/1 and B/1.
            For i = 0 To scListOfOtherOrderNumbers.Count - 1
                For j = 0 To ds.Tables(0).Rows.Count - 1
                    If ds.Tables(0).Rows(j)("Order_No").ToString = scListOfOtherOrderNumbers(i) Then
                        AddNewItem(ds.Tables(0).Rows(j))
                        Exit For
                    End If
                Next
            Next

        End Sub

        ''' <summary>
        ''' The key is ORDER_NO plus ORDER_LINE_NO, so adding the same order and line pair twice
        ''' makes DataTable throw a ConstraintException.
        ''' </summary>
        Private Function GetOrdersTableSchema() As DataTable
            Dim dt As New DataTable
            With dt
                .TableName = "Orders"
                .Columns.Add("ORDER_NO", GetType(System.String))
                .Columns.Add("ORDER_LINE_NO", GetType(System.Int32))
            End With
            With dt
                Dim c(1) As DataColumn
                c(0) = dt.Columns(0)
                c(1) = dt.Columns(1)
                .PrimaryKey = c
            End With

            Return dt
        End Function

        ''' <summary>
        ''' Copies selected items into the keyed table. With OnlyShipTo False it keeps every
        ''' selected item; with True it keeps only selected items also flagged IsLineShipTo.
        ''' </summary>
        Private Function FillOrderTable(ByVal OnlyShipTo As Boolean) As DataTable
            Dim drNewRow As DataRow = Nothing
            Dim dtTable As DataTable
            Dim i As Int32

            dtTable = GetOrdersTableSchema()

            For i = 0 To (Count - 1)
                If Me(i).Selected Then
                    ' The empty branch lets line-level ship-to items fall through and be added
                    ' when OnlyShipTo is set, while the ElseIf skips every other item.
                    If OnlyShipTo AndAlso Me(i).IsLineShipTo Then
                    ElseIf OnlyShipTo Then
                        Continue For
                    End If

                    drNewRow = dtTable.NewRow()
                    drNewRow("ORDER_NO") = Me(i).OrderNumber
                    drNewRow("ORDER_LINE_NO") = Me(i).OrderLineNumber
                    dtTable.Rows.Add(drNewRow)
                End If
            Next

            Return dtTable

        End Function

        Private Function BuildOrdersToUpdateXMLString(ByVal dtOrders As DataTable) As String
            Dim sbXmlData As New StringBuilder
            For Each drRow As DataRow In dtOrders.Rows
                With sbXmlData
                    .AppendFormat("<{0} ", "ORDERDATA")
                    ' Argument {1} is a single double quote, so the value is written between
                    ' quotes as an attribute.
                    .AppendFormat("ORDER_NO={1}{0}{1}", drRow("ORDER_NO").ToString, """")
                    .Append(" ")
                    .AppendFormat("ORDER_LINE_NO={1}{0}{1}", drRow("ORDER_LINE_NO").ToString, """")
                    .Append(" />")
                End With

            Next

            Return sbXmlData.ToString
        End Function

        ''' <summary>
        ''' Builds one selected item from a query row and decides its address roles.
        ''' </summary>
        Private Sub AddNewItem(ByVal dataRow As DataRow)
            Dim newChildItem As OrderPerAddressID = Nothing
            With dataRow
                newChildItem = New OrderPerAddressID
                newChildItem.Selected = True
                newChildItem.OrderNumber = .Item("Order_No")

                ' Each role flag needs the address id to match and both customer ids to match. A
                ' row with the same address id but a different customer is left unflagged.
                If String.Compare(.Item("line_level_ship_address_id"), OriginalPrimaryAddressID.ToString) = 0 AndAlso
                   String.Compare(.Item("line_ship_master_customer_id"), _MasterCustomerId) = 0 AndAlso
                   .Item("line_ship_sub_customer_id") = _SubCustomerId Then
                    newChildItem.IsLineShipTo = True
                End If
                newChildItem.OrderLineNumber = .Item("Order_Line_No")
                newChildItem.OrderDate = .Item("Order_Date")
                newChildItem.Subsystem = .Item("Subsystem")
                newChildItem.OrderStatus = .Item("Line_Status_Code")
                newChildItem.ProductName = .Item("Description")

                If String.Compare(.Item("bill_address_id"), OriginalPrimaryAddressID.ToString) = 0 AndAlso
                   String.Compare(.Item("bill_master_customer_id"), _MasterCustomerId) = 0 AndAlso
                   .Item("bill_sub_customer_id") = _SubCustomerId Then
                    newChildItem.IsMasterBillTo = True
                End If
                If String.Compare(.Item("ship_address_id"), OriginalPrimaryAddressID.ToString) = 0 AndAlso
                   String.Compare(.Item("ship_master_customer_id"), _MasterCustomerId) = 0 AndAlso
                   .Item("ship_sub_customer_id") = _SubCustomerId Then
                    newChildItem.IsMasterShipTo = True
                End If

                ' The customer ids on the item always come from the line-level ship columns,
                ' whichever role flags were set.
                newChildItem.MasterCustomerID = .Item("line_ship_master_customer_id").ToString
                newChildItem.SubCustomerID = CType(.Item("line_ship_sub_customer_id"), Integer)
                newChildItem.ShipToName = .Item("Last_First_Name").ToString
                ' Goes through this class's Add, so the item's Container points at this list.
                Add(newChildItem)
            End With
        End Sub

        ''' <summary>
        ''' Sends the request through the application's data call and returns the unpacked DataSet.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As System.Data.DataSet
            Dim lrsRequestSet As RequestSet = Nothing
            Dim lrsResultSet As IResultSet = Nothing

            ReturnDataTableQuery = Nothing

            lrsRequestSet = New RequestSet

            lrsResultSet = [Global].App.GetData(CType(pSelectRequest, CALNENIX.Interfaces.IRequest))

            ReturnDataTableQuery = lrsResultSet.Unpack()

            If lrsRequestSet IsNot Nothing Then
                lrsRequestSet.Clear()
                lrsRequestSet = Nothing
            End If
        End Function

        ''' <summary>
        ''' Builds a select from the table-valued function udf_GetOpenOrders. Its arguments are, in
        ''' order, the address id, the quoted master customer id, the sub customer id, the quoted
        ''' org id and the quoted org unit id. The numbers go in as plain text, so address 42 with
        ''' sub customer 0 gives "42" and "0".
        ''' </summary>
        Private Function CreateQuearyForOrderList(ByVal CusAddressID As Int64) As String

            Dim returnValue As New Text.StringBuilder
            With returnValue
                .Append(" select * From  DBO.[udf_GetOpenOrders] ( ")
                .Append(CusAddressID.ToString)
                .Append(" , ")
                .Append(QuoteString(_MasterCustomerId))
                .Append(" , ")
                .Append(_SubCustomerId.ToString)
                .Append(" , ")
                .Append(QuoteString(_BusinessContext.OrgId))
                .Append(" , ")
                .Append(QuoteString(_BusinessContext.OrgUnitId))
                .Append(")")
            End With

            Return returnValue.ToString
        End Function

        ''' <summary>
        ''' Exposes the protected OnListChanged so code outside the class can raise ListChanged with
        ''' its own arguments.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)
            MyBase.OnListChanged(e)
        End Sub


#Region "BindingList overrides"

        Public Sub Dispose() Implements IOrdersPerAddressID.Dispose
            ' Only items that implement IDisposable are disposed before the list is emptied.
            For Each orderItem As CALNENIX.API.Core.IOrderPerAddressID In Items
                Dim disposableItem As IDisposable = TryCast(orderItem, IDisposable)
                If disposableItem IsNot Nothing Then
                    disposableItem.Dispose()
                End If
            Next
            Me.Clear()
        End Sub

        ''' <summary>
        ''' Empties the list only; the address properties and the loaded customer are kept.
        ''' </summary>
        Public Sub Reset() Implements IOrdersPerAddressID.Reset
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oOrderPerAddressID As CALNENIX.API.Core.IOrderPerAddressID) Implements IOrdersPerAddressID.Add
            ' Container is set before the base Add raises its ItemAdded change.
            oOrderPerAddressID.Container = Me
            MyBase.Add(oOrderPerAddressID)
        End Sub

        ''' <summary>
        ''' An index out of range raises a CalnenixException with Warning severity, not the base list's
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal Index As Integer) As CALNENIX.API.Core.IOrderPerAddressID Implements IOrdersPerAddressID.Item
            Get
                ' Valid indexes run from 0 to Count-1, so with two items an index of 2 throws.
                If Index >= 0 And Index < Me.Count Then
                    Return Items(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.Warning)
                End If
            End Get
        End Property

        Public ReadOnly Property BusinessContext As BusinessContext Implements IOrdersPerAddressID.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

        ''' <summary>
        ''' These are plain stored values. Both update steps send them as procedure parameters, so
        ''' changing them between FillOrdersCollection and the update changes what is sent.
        ''' </summary>
        Public Property OriginalPrimaryAddressID As String Implements IOrdersPerAddressID.OriginalPrimaryAddressID
            Get
                Return _OriginalPrimaryAddressID
            End Get
            Set(value As String)
                _OriginalPrimaryAddressID = value
            End Set
        End Property

        Public Property OriginalAddressTypeCode As String Implements IOrdersPerAddressID.OriginalAddressTypeCode
            Get
                Return _OriginalAddressTypeCode
            End Get
            Set(value As String)
                _OriginalAddressTypeCode = value
            End Set
        End Property

        ''' <summary>
        ''' If this is left empty, the propagation step fills it from the customer's primary
        ''' address.
        ''' </summary>
        Public Property NewPrimaryAddressID As String Implements IOrdersPerAddressID.NewPrimaryAddressID
            Get
                Return _NewPrimaryAddressID
            End Get
            Set(value As String)
                _NewPrimaryAddressID = value
            End Set
        End Property

        Public Property NewPrimaryAddressTypeCode As String Implements IOrdersPerAddressID.NewPrimaryAddressTypeCode
            Get
                Return _NewPrimaryAddressTypeCode
            End Get
            Set(value As String)
                _NewPrimaryAddressTypeCode = value
            End Set
        End Property

#End Region

    End Class
End Namespace

' Holds a bindable list of refund records for one organization and org unit, and loads it from the
' far_refund_info_vw view. Fill builds a SQL filter from the customer role, date range, subsystem
' and order number, and runs it through App.GetData. It then clears the list and adds one record
' per voucher number. Records made with CreateNew or passed to Add get this list as their
' Container, and Dispose disposes each record before emptying the list. The business context set
' in the constructor supplies the org filters and the default look-back period for every fill.
Imports CALNENIX.API.Core
Imports CALNENIX.Common.Functions
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.CommunicationLayer

Namespace AccountingInfo
    ''' <summary>
    ''' The attributes let data-binding designers treat the list as a bindable source while keeping
    ''' it out of the designer toolbox.
    ''' </summary>
    <Serializable(), ComponentModel.ListBindable(True), ComponentModel.BindableAttribute(True), ComponentModel.ToolboxItem(False)>
    Public Class RefundAnalysisList
        Inherits ComponentModel.BindingList(Of IRefundAnalysis)
        Implements IRefundAnalysisList

        ''' <summary>
        ''' Set once in the constructor; its OrgId and OrgUnitId restrict every query and select the
        ''' cached unit settings used for the default start date.
        ''' </summary>
        Private _BusinessContext As BusinessContext

        ''' <summary>
        ''' Exposes the protected OnListChanged so code outside the list can make bound controls
        ''' refresh, for example after changing a property of an item already in the list.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As ComponentModel.ListChangedEventArgs)
            OnListChanged(e)
        End Sub

        Public Overloads Sub Dispose() Implements IRefundAnalysisList.Dispose
            ' The loop variable is the concrete RefundAnalysis type, so each item is expected to
            ' be one; null slots are skipped, and Clear runs last so the records are disposed
            ' before the list drops them.
            Dim oRefundAnalysis As RefundAnalysis
            For Each oRefundAnalysis In Items
                If oRefundAnalysis IsNot Nothing Then
                    oRefundAnalysis.Dispose()
                End If
            Next
            Clear()
        End Sub


        ''' <summary>
        ''' Hides the base indexer. An index outside 0 to Count-1 throws CalnenixException instead of
        ''' the framework's out-of-range exception.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal Index As Integer) As IRefundAnalysis Implements IRefundAnalysisList.Item
            Get
                If Index >= 0 AndAlso Index < Count Then
                    Return Items.Item(Index)
                End If
                Throw New Exceptions.CalnenixException("Invalid Index Specified.")
            End Get
        End Property

        ''' <summary>
        ''' Empties the list; on a BindingList this raises a single ListChanged reset notification.
        ''' </summary>
        Public Sub Reset() Implements IRefundAnalysisList.Reset
            Clear()
        End Sub

        ''' <summary>
        ''' The new record points back at this list through Container but is not added to it; the
        ''' caller must pass it to Add, as FillInformation does.
        ''' </summary>
        Public Function CreateNew() As IRefundAnalysis Implements IRefundAnalysisList.CreateNew
            Dim oRefundAnalysis As IRefundAnalysis = New RefundAnalysis

            oRefundAnalysis.Container = Me
            Return oRefundAnalysis

        End Function

        ''' <summary>
        ''' Sets Container before adding so ListChanged handlers already see the link; the returned
        ''' index is the new last position, e.g. 2 when the list held two items.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IRefundAnalysis) As Integer Implements IRefundAnalysisList.Add
            Item.Container = Me
            MyBase.Add(Item)
            Return Count() - 1
        End Function

        ''' <summary>
        ''' FillBy chooses which customer role must match MasterCustomerId and SubCustomerId: BILL,
        ''' SHIP, PAYOR, a pair of them, or ANY. Empty strings for the date, subsystem and order
        ''' arguments drop those filters, except FromDate, which gets a default.
        ''' </summary>
        Public Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String) Implements IRefundAnalysisList.Fill
            FillInformation(MasterCustomerId, SubCustomerId, FillBy, FromDate, ToDate, Subsystem, OrderNo)
        End Sub

        Private Sub FillInformation(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String)
            Dim oDS As DataSet = Nothing
            Dim oRefundAnalysis As RefundAnalysis
            Dim oSqlStatement As New System.Text.StringBuilder
            Dim oSelectRequest As SimpleRequest = Nothing
            Dim NumberMonths As Int32
            With oSqlStatement
                .Length = 0

                .Append(" select distinct order_no, voucher_no, txn_date, voucher_label_name, voucher_status_code, Comments, voucher_master_customer_id, ")
                .Append(" voucher_sub_customer_id, check_no, check_date, Credit_Card_Flag, CC_Authorization, bill_master_customer_id, bill_sub_customer_id, ")
                .Append(" ship_master_customer_id, ship_sub_customer_id, Actual_Refund_Amount, paypal_flag ")
                .Append("  from far_refund_info_vw  ")
                ' The always-true condition lets every later filter begin with And, whichever ones
                ' are added.
                .Append(" where  1=1 ")


                ' Combined modes OR the role pairs together inside parentheses so the org and date
                ' filters still apply to all of them; a FillBy value matching none of these
                ' strings adds no customer filter, and the query then spans every customer of the
                ' org unit.
                If FillBy = "BILL" Then
                    .Append(" and bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and bill_sub_customer_id = " & SubCustomerId.ToString)

                ElseIf FillBy = "SHIP" Then
                    .Append(" and ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and ship_sub_customer_id = " & SubCustomerId.ToString)

                ElseIf FillBy = "PAYOR" Then
                    .Append(" And receipt_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString)

                ElseIf FillBy = "BILL-SHIP" Then
                    .Append(" and (( ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and ship_sub_customer_id = " & SubCustomerId.ToString & ")")
                    .Append(" or (bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and bill_sub_customer_id = " & SubCustomerId.ToString & "))")

                ElseIf FillBy = "PAYOR-SHIP" Then
                    .Append(" and (( ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and ship_sub_customer_id = " & SubCustomerId.ToString & ")")
                    .Append(" or (receipt_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and receipt_sub_customer_id = " & SubCustomerId.ToString & "))")

                ElseIf FillBy = "PAYOR-BILL" Then
                    .Append(" and (( receipt_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and receipt_sub_customer_id = " & SubCustomerId.ToString & ")")
                    .Append(" or (bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" and bill_sub_customer_id = " & SubCustomerId.ToString & "))")
                ElseIf FillBy = "ANY" Then
                    .Append(" And (( receipt_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString & ")")
                    .Append(" OR (ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" And ship_sub_customer_id = " & SubCustomerId.ToString & ")")
                    .Append(" OR (bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    .Append(" And bill_sub_customer_id = " & SubCustomerId.ToString & "))")
                End If
                .Append(" And org_id = " & QuoteString(BusinessContext.OrgId))
                .Append(" And org_unit_id = " & QuoteString(BusinessContext.OrgUnitId))

                ' In VB a Nothing string equals an empty one here, so both take the default: the
                ' server's current date moved back by the unit's DefaultFinancialAnalysis months.
                ' For example, a setting of 6 starts six months before today, while 0 or less
                ' starts at today.
                If FromDate = "" Then
                    FromDate = App.ServerDateTime.Date.ToShortDateString
                    NumberMonths = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).DefaultFinancialAnalysis
                    If NumberMonths > 0 Then
                        FromDate = CDate(FromDate).AddMonths(-NumberMonths).ToShortDateString
                    End If
                End If
                .Append(" And txn_date >= " & QuoteString(InvariantDateFormat(FromDate)))
                ' Without ToDate there is no upper bound; the Subsystem and OrderNo filters are
                ' likewise added only when given.
                If Not ToDate = "" Then .Append(" And txn_date <= " & QuoteString(InvariantDateFormat(ToDate)))
                If Not String.IsNullOrEmpty(Subsystem) Then .Append(" And Subsystem = " & QuoteString(Subsystem))
                If Not OrderNo = "" Then
                    .Append(" And order_no = " & QuoteString(OrderNo))
                End If
            End With
            oSelectRequest = New SimpleRequest("OrderTransactions", oSqlStatement.ToString, Nothing)

            ' The query runs before Reset, so if it throws, the list keeps its earlier contents.
            oDS = ReturnDataTableQuery(oSelectRequest)

            ' The list is always cleared, so a query with no rows leaves it empty.
            Reset()
            ' A missing DataSet, no table or no rows all leave the now-empty list as the result.
            If Not oDS Is Nothing AndAlso oDS.Tables.Count > 0 AndAlso oDS.Tables(0).Rows.Count > 0 Then

                ' The view can return several rows for one voucher, since select distinct compares
                ' all columns such as differing order numbers. Each row is therefore checked
                ' against the records already added, and only the first row per voucher_no is
                ' kept; the check scans the whole list for every row.
                For iTxn As Integer = 0 To oDS.Tables(0).Rows.Count - 1
                    'show only one voucher(payment)
                    Dim l = From o In Me
                            Where o.VoucherNumber = oDS.Tables(0).Rows(iTxn).Item("voucher_no")
                            Select o

                    If l.Count = 0 Then

                        ' CreateNew links the record to this list; it is filled from the row and
                        ' added at the end of the block.
                        oRefundAnalysis = CreateNew()

                        With oDS.Tables(0).Rows(iTxn)
                            oRefundAnalysis.OrderNumber = CStr(.Item("order_no"))
                            oRefundAnalysis.VoucherNumber = CStr(.Item("voucher_no"))

                            ' DBNull.ToString returns an empty string, so a null column maps to an
                            ' empty property rather than reaching CStr; the same pattern covers
                            ' the authorization, label and comments columns.
                            If .Item("check_no").ToString.Length = 0 Then
                                oRefundAnalysis.CheckNumber = ""
                            Else
                                oRefundAnalysis.CheckNumber = CStr(.Item("check_no"))
                            End If

                            ' A null check date leaves CheckDate at the record's own default.
                            If IsDBNull(.Item("check_date")) = False Then
                                oRefundAnalysis.CheckDate = CDate(.Item("check_date"))
                            End If

                            If .Item("CC_Authorization").ToString.Length = 0 Then
                                oRefundAnalysis.CCAuthorization = ""
                            Else
                                oRefundAnalysis.CCAuthorization = CStr(.Item("CC_Authorization"))
                            End If
                            If .Item("voucher_label_name").ToString.Length = 0 Then
                                oRefundAnalysis.VoucherLabelName = ""
                            Else
                                oRefundAnalysis.VoucherLabelName = CStr(.Item("voucher_label_name"))
                            End If
                            If .Item("Comments").ToString.Length = 0 Then
                                oRefundAnalysis.Comments = ""
                            Else
                                oRefundAnalysis.Comments = CStr(.Item("Comments"))
                            End If
                            ' Only the exact value Y gives True; any other value, such as N, gives
                            ' False.
                            If .Item("Credit_Card_Flag") = "Y" Then
                                oRefundAnalysis.CreditCardFlag = True
                            Else
                                oRefundAnalysis.CreditCardFlag = False
                            End If
                            If .Item("paypal_flag") = "Y" Then
                                oRefundAnalysis.PayPalFlag = True
                            Else
                                oRefundAnalysis.PayPalFlag = False
                            End If

                            ' These columns are assigned without null checks, so the view is
                            ' expected to supply values for them.
                            oRefundAnalysis.TxnDate = CDate(.Item("txn_date"))
                            oRefundAnalysis.VoucherStatusCodeString = .Item("voucher_status_code")
                            oRefundAnalysis.VoucherMasterCustomerId = .Item("voucher_master_customer_id")
                            oRefundAnalysis.VoucherSubCustomerId = .Item("voucher_sub_customer_id")
                            oRefundAnalysis.BillMasterCustomerId = .Item("bill_master_customer_id")
                            oRefundAnalysis.BillSubCustomerId = .Item("bill_sub_customer_id")
                            oRefundAnalysis.ShipMasterCustomerId = .Item("ship_master_customer_id")
                            oRefundAnalysis.ShipSubCustomerId = .Item("ship_sub_customer_id")
                            oRefundAnalysis.RefundAmount = CDec(.Item("Actual_Refund_Amount"))

                        End With

                        ' Add sets Container again and appends the record, so later rows with the
                        ' same voucher number are found by the check above.
                        Add(oRefundAnalysis)
                    End If
                Next
            End If


        End Sub

        ''' <summary>
        ''' Wraps App.GetData and unpacks its result set; any exception reaches the caller, and a
        ''' Nothing result is handled by the checks in FillInformation.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
            Dim oReqSet As RequestSet = Nothing
            Dim oResultSet As Interfaces.IResultSet = Nothing
            Dim ds As DataSet = Nothing
            Try
                oReqSet = New RequestSet

                oResultSet = App.GetData(pSelectRequest)
                ds = oResultSet.Unpack
            Catch ex As Exception
                Throw ex
            Finally
                If oReqSet IsNot Nothing Then
                    oReqSet.Clear()
                    oReqSet = Nothing
                End If
            End Try
            Return ds

        End Function
        ''' <summary>
        ''' OrgId and OrgUnitId are fixed for the list's lifetime, since the BusinessContext
        ''' property is read-only.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub


        Public ReadOnly Property BusinessContext() As BusinessContext Implements IRefundAnalysisList.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

    End Class
End Namespace

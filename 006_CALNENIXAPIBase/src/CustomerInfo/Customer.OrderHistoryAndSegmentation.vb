' Extends the generated customer with order-history lookups, segmentation checks for committees,
' and properties that forward to a linked fund-raising customer. CustomerOrderHistories overloads
' pass defaults down to the ten-argument version. That version builds SQL filter text with
' FilterForOrderHistory, fills one or two OrderHistoryViewList collections, and stores running
' totals on the customer. The two segmentation properties cache a lookup built by
' GetSegmentationSelectRequest in backing fields, so later reads skip the query. The private
' helpers below handle age, recent orders and duplicate checks; each builds its own query from
' MasterCustomerId and SubCustomerId.
#Region " Imports "

Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.InvoiceInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

#End Region

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer


#Region " Variables "

#End Region

#Region " Base Overrides "

#Region " Properties "

        Public Overrides Property AnonymousFlag() As Boolean
            Get
                ' When a fund-raising customer is attached, its flag wins over the base value.
                Dim blnAnonymousFlag As Boolean
                If Me.FundRaisingCustomer Is Nothing Then
                    blnAnonymousFlag = MyBase.AnonymousFlag
                Else
                    blnAnonymousFlag = Me.FundRaisingCustomer.AnonymousFlag
                End If
                Return blnAnonymousFlag
            End Get
            Set(ByVal value As Boolean)
                Dim dtStatusDate As Date = Date.MinValue
                ' The base value is always written, and the linked fund-raising customer is kept
                ' in step when present. That way both sides of the getter agree.
                MyBase.AnonymousFlag = value
                If Me.FundRaisingCustomer IsNot Nothing Then
                    Me.FundRaisingCustomer.AnonymousFlag = value
                End If
                ' An anonymous customer gets a read-only AcknowledgementName field; clearing the
                ' flag makes it editable again.
                Me.[ReadOnly]("AcknowledgementName") = value
                ' Runs only while the object is not yet dirty. The status date moves back one day
                ' and is then restored, so its final value is unchanged but its setter has run
                ' twice.
                If Not Me.IsDirty Then
                    dtStatusDate = Me.CustomerStatusDate
                    Me.CustomerStatusDate = Me.CustomerStatusDate.AddDays(-1)
                    Me.CustomerStatusDate = dtStatusDate
                End If
                ' Called last so the acknowledgement name is derived after the flag, read-only
                ' state and status date are all settled.
                Me.SetAcknowledgementName()
            End Set
        End Property

        Public Overrides Property AcknowledgementName() As String
            Get
                ' Precedence: the fund-raising customer's name comes first, then a non-empty base
                ' value, and finally LabelName as a fallback.
                If Me.FundRaisingCustomer IsNot Nothing Then
                    Return Me.FundRaisingCustomer.AcknowledgementName
                End If
                If MyBase.AcknowledgementName.Length > 0 Then
                    Return MyBase.AcknowledgementName
                End If
                Return Me.LabelName
            End Get
            Set(ByVal value As String)
                Dim dtStatusDate As Date = Date.MinValue
                MyBase.AcknowledgementName = value
                If Me.FundRaisingCustomer IsNot Nothing Then
                    ' Copies the base value back after assignment rather than the raw argument, so
                    ' both objects hold whatever the base setter stored.
                    Me.FundRaisingCustomer.AcknowledgementName = MyBase.AcknowledgementName
                End If
                ' Same status-date round trip as in AnonymousFlag: the value is unchanged, but the
                ' setter runs on a clean object.
                If Not Me.IsDirty Then
                    dtStatusDate = Me.CustomerStatusDate
                    Me.CustomerStatusDate = Me.CustomerStatusDate.AddDays(-1)
                    Me.CustomerStatusDate = dtStatusDate
                End If
            End Set
        End Property

#End Region

#Region " Methods "

        Public Overloads Overrides Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList

            ' Passes "ALL" for the donation argument. FilterForOrderHistory only acts on
            ' "donationonly" or "nodonation", so no donation condition is added.
            Return Me.CustomerOrderHistories(DateFrom, DateTo, FillBy, ContractID, Account, LineStatus, Subsystem, "ALL")

        End Function

        ''' <summary>
        ''' Lists orders placed for this customer as an employer within the given order-date range,
        ''' inclusive at both ends.
        ''' </summary>
        Public Overrides Function GetEmployeeOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date) As IOrderEmployeeHistoryViewList
            Dim oColl As IOrderEmployeeHistoryViewList = Nothing
            oColl = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderEmployeeHistoryViewList")
            ' Only record type "C" gets filtered and filled. For any other type the collection
            ' comes back unfilled.
            If Me.RecordType = "C" Then
                oColl.Filter.Add("EmployerMasterCustomerId", QueryOperatorEnum.Equal, Me.MasterCustomerId)
                oColl.Filter.Add("EmployerSubCustomerId", QueryOperatorEnum.Equal, Me.SubCustomerId)
                oColl.Filter.Add("OrderDate", QueryOperatorEnum.GreaterOrEqual, DateFrom)
                oColl.Filter.Add("OrderDate", QueryOperatorEnum.LessOrEqual, DateTo)
                oColl.Fill()
            End If
            Return oColl
        End Function

        Public Overloads Overrides Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList

            ' An empty product type adds no product filter, and False skips the pledge and
            ' deferred totals.
            Return Me.CustomerOrderHistories(DateFrom, DateTo, FillBy, ContractID, Account, LineStatus, Subsystem, Donation, "", False)

        End Function

        ''' <summary>
        ''' Returns order history lines matched by FillBy and the other filters, sorted newest order
        ''' first and by line number within an order. As a side effect it sets the
        ''' TotalXxxForOrderHistoryRecords properties from the returned rows.
        ''' </summary>
        Public Overloads Overrides Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String, ByVal ProductType As String, ByVal EvaluateFNDSummaries As Boolean) As CALNENIX.API.OrderInfo.IOrderHistoryViewList

            Dim orderHistoryViewList, shipHistoryViewList, list As IOrderHistoryViewList
            Dim masterCustomerFilterItem, shipFilterItem As FilterItem
            Dim sortProperties(2) As ISortPropertyInfo

            orderHistoryViewList = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderHistoryViewList")
            shipHistoryViewList = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderHistoryViewList")
            ' "NONE" (any case) is served by two separate queries: one on the bill-to customer and
            ' one on the ship-to customer. Every other FillBy value, including "BOTH", goes
            ' through the single query in the Else branch.
            If StringsEqual(FillBy.ToUpper, "NONE") Then
                masterCustomerFilterItem = New FilterItem(FilterForOrderHistory(DateFrom, DateTo, "BILL", ContractID, Account, LineStatus, Subsystem, Donation, ProductType))
                orderHistoryViewList.Filter.Add(masterCustomerFilterItem)
                orderHistoryViewList.Fill()

                shipFilterItem = New FilterItem(FilterForOrderHistory(DateFrom, DateTo, "SHIP", ContractID, Account, LineStatus, Subsystem, Donation, ProductType))
                shipHistoryViewList.Filter.Add(shipFilterItem)
                shipHistoryViewList.Fill()
                ' The merge and re-sort happen only when either query returned rows. When both are
                ' empty, the unfilled-again step is skipped and the empty bill list is returned as
                ' is.
                If orderHistoryViewList.Dataset.Tables(orderHistoryViewList.Schema.TableName).Rows.Count <> 0 OrElse shipHistoryViewList.Dataset.Tables(shipHistoryViewList.Schema.TableName).Rows.Count <> 0 Then
                    ' Ship rows are merged into the bill list's DataSet. The False argument means
                    ' the merge does not preserve existing changes, so incoming rows with the same
                    ' key overwrite matching bill rows rather than being kept aside.
                    orderHistoryViewList.Dataset.Merge(shipHistoryViewList.Dataset, False)
                    ' Resetting the filter and clearing IsFilled lets the next Fill run again. It
                    ' runs with a trivial "1"="1" filter and the sort set up below, instead of the
                    ' bill-only filter.
                    orderHistoryViewList.Filter.Reset()
                    orderHistoryViewList.IsFilled = False
                    orderHistoryViewList.Filter.Add("1", "1")

                    sortProperties(0) = New SortPropertyInfo("OrderDate", SortDirection.Descending)
                    sortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                    sortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)
                    orderHistoryViewList.Sort(sortProperties)
                    orderHistoryViewList.Fill()
                End If
                list = orderHistoryViewList
            Else
                list = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderHistoryViewList")
                list.Filter.Add(New FilterItem(FilterForOrderHistory(DateFrom, DateTo, FillBy, ContractID, Account, LineStatus, Subsystem, Donation, ProductType)))
                sortProperties(0) = New SortPropertyInfo("OrderDate", SortDirection.Descending)
                sortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                sortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)
                list.Sort(sortProperties)
                list.Fill()
            End If

            ' With no rows, every total is zeroed, including the pledge-related ones. With rows
            ' and EvaluateFNDSummaries False, those pledge-related totals keep whatever values
            ' they had before.
            If list.Count > 0 Then
                Me.TotalAmountForOrderHistoryRecords = CDec(list.Dataset.Tables(0).Compute("SUM(Actual_Total_Amount)", ""))
                Me.TotalBalanceForOrderHistoryRecords = CDec(list.Dataset.Tables(0).Compute("SUM(Open_Balance)", ""))
                If EvaluateFNDSummaries Then
                    ' DataTable.Compute yields DBNull when no row matches the filter, which CDec
                    ' cannot convert. Counting matching rows first avoids that and uses 0 instead.
                    If list.Dataset.Tables(0).Select("Product_Type_Code <> 'PLEDGE'").Length > 0 Then
                        Me.TotalNonPledgeAmountForOrderHistoryRecords = CDec(list.Dataset.Tables(0).Compute("Sum(Actual_Total_Amount)", "Product_Type_Code <> 'PLEDGE'"))
                    Else
                        Me.TotalNonPledgeAmountForOrderHistoryRecords = 0
                    End If

                    If list.Dataset.Tables(0).Select("Product_Type_Code = 'PLEDGE'").Length > 0 Then
                        Me.TotalPledgeAmountForOrderHistoryRecords = CDec(list.Dataset.Tables(0).Compute("SUM(Actual_Total_Amount)", "Product_Type_Code = 'PLEDGE'"))
                    Else
                        Me.TotalPledgeAmountForOrderHistoryRecords = 0
                    End If

                    Me.TotalDeferredPledgeAmountForOrderHistoryRecords = CDec(list.Dataset.Tables(0).Compute("SUM(BAL_LESS_DEF_RCPT)", ""))

                    ' Must run after both TotalBalanceForOrderHistoryRecords and
                    ' TotalDeferredPledgeAmountForOrderHistoryRecords are assigned, since it adds
                    ' those two freshly computed values.
                    Me.TotalBalancePlusTotalDeferredForOrderHistoryRecords = Me.TotalBalanceForOrderHistoryRecords + Me.TotalDeferredPledgeAmountForOrderHistoryRecords

                End If
            Else
                Me.TotalAmountForOrderHistoryRecords = 0
                Me.TotalBalanceForOrderHistoryRecords = 0

                Me.TotalNonPledgeAmountForOrderHistoryRecords = 0
                Me.TotalPledgeAmountForOrderHistoryRecords = 0
                Me.TotalBalancePlusTotalDeferredForOrderHistoryRecords = 0
                Me.TotalDeferredPledgeAmountForOrderHistoryRecords = 0
            End If
            Return list

        End Function

        ''' <summary>
        ''' Builds a SQL WHERE fragment that starts with " 1=1 " so every optional condition can be
        ''' appended with a leading "And". Example: FillBy "BILL", Account "SUB", SubCustomerId 0,
        ''' no other filters gives " 1=1  and bill_master_customer_id = &lt;quoted id&gt; and
        ''' bill_sub_customer_id &lt;&gt; 0".
        ''' </summary>
        Private Function FilterForOrderHistory(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal strDonation As String, ByVal ProductType As String) As String

            Dim tmpFilterText As New StringBuilder
            With tmpFilterText
                .Append(" 1=1 ")
                ' Donation matching ignores case. Any value other than the two keywords, such as
                ' "ALL", leaves donation lines unfiltered.
                If strDonation.ToLower = "donationonly" Then
                    .Append(" And DONATION_FLAG='Y'")
                ElseIf strDonation.ToLower = "nodonation" Then
                    .Append(" And DONATION_FLAG='N'")
                End If
                If (Not ProductType Is Nothing AndAlso ProductType.Length > 0) Then
                    .Append(" And PRODUCT_TYPE_CODE = " & QuoteString(ProductType))
                End If

                If (Not Subsystem Is Nothing AndAlso Subsystem.Length > 0) Then
                    .Append(" And Subsystem = " & QuoteString(Subsystem))
                End If

                ' A Date equal to Nothing (Date.MinValue) means no bound on that side. Set dates
                ' are written in the invariant format and quoted.
                If DateFrom <> Nothing Then
                    .Append(" And order_date >= " & Common.Functions.QuoteString(Common.Functions.InvariantDateFormat(DateFrom)))
                End If

                If DateTo <> Nothing Then
                    .Append(" And order_date <= " & Common.Functions.QuoteString(Common.Functions.InvariantDateFormat(DateTo)))
                End If

                If ContractID.Length > 0 Then
                    .Append(" And adv_contract_id = " & Common.Functions.QuoteString(ContractID))
                End If

                ' "A" and "P" (any case) match the line status code directly. "OPEN" instead keeps
                ' invoiced lines with a non-zero open balance. Any other non-empty value adds
                ' nothing.
                If LineStatus.Length > 0 Then
                    If StringsEqual(LineStatus.ToUpper, "A") OrElse StringsEqual(LineStatus.ToUpper, "P") Then
                        .Append(" And line_status_code = " & Common.Functions.QuoteString(LineStatus))
                    ElseIf StringsEqual(LineStatus.ToUpper, "OPEN") Then
                        .Append(" And OPEN_BALANCE <> 0 ")
                        .Append(" And invoice_no is not null ")
                    End If
                End If

                If FillBy.Length > 0 Then
                    ' "BOTH" requires the line to match the customer as ship-to AND as bill-to.
                    ' The "NONE" branch below builds the same shape joined with OR.
                    If StringsEqual(FillBy, "BOTH") Then
                        .Append(" And (( SHIP_MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))
                        ' Account narrows the sub-customer. "MASTER" keeps sub id 0. "SUB" keeps
                        ' this sub id, or any non-zero sub id when this customer is itself sub 0.
                        ' An empty or other value leaves only the master id test, so the closing
                        ' parenthesis is still appended.
                        If Account.Length > 0 AndAlso StringsEqual(Account, "MASTER") Then
                            .Append(" And ship_sub_customer_id = 0)")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account, "SUB") Then
                            .Append(" And ship_sub_customer_id ")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId)
                            .Append(")")
                        Else
                            .Append(")")
                        End If
                        ' The outer parenthesis opened with the ship condition is closed by the
                        ' "))" appended in whichever bill branch runs, keeping the AND group
                        ' balanced.
                        .Append(" AND (BILL_MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))

                        If Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "MASTER") Then
                            .Append(" And bill_sub_customer_id = 0))")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "SUB") Then
                            .Append(" And bill_sub_customer_id ")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId)
                            .Append("))")
                        Else
                            .Append("))")
                        End If
                    ElseIf StringsEqual(FillBy, "BILL") Then
                        .Append(" and bill_master_customer_id = ")
                        .Append(QuoteString(Me.MasterCustomerId))

                        If Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "MASTER") Then
                            .Append(" and bill_sub_customer_id = 0 ")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "SUB") Then
                            .Append(" and bill_sub_customer_id")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId.ToString)
                        End If
                    ElseIf StringsEqual(FillBy.ToUpper, "SHIP") Then
                        .Append(" and ship_master_customer_id = ")
                        .Append(QuoteString(Me.MasterCustomerId))

                        If Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "MASTER") Then
                            .Append(" and ship_sub_customer_id = 0 ")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "SUB") Then
                            .Append(" and ship_sub_customer_id")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId.ToString)
                        End If
                    ElseIf StringsEqual(FillBy.ToUpper, "NONE") Then
                        .Append(" And (( SHIP_MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))
                        If Account.Length > 0 AndAlso StringsEqual(Account, "MASTER") Then
                            .Append(" And ship_sub_customer_id = 0)")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account, "SUB") Then
                            .Append(" And ship_sub_customer_id ")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId)
                            .Append(")")
                        Else
                            .Append(")")
                        End If
                        .Append(" OR (BILL_MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))

                        If Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "MASTER") Then
                            .Append(" And bill_sub_customer_id = 0))")
                        ElseIf Account.Length > 0 AndAlso StringsEqual(Account.ToUpper, "SUB") Then
                            .Append(" And bill_sub_customer_id ")
                            If Me.SubCustomerId = 0 Then
                                .Append(" <> ")
                            Else
                                .Append(" = ")
                            End If
                            .Append(Me.SubCustomerId)
                            .Append("))")
                        Else
                            .Append("))")
                        End If
                    End If
                End If
            End With

            Return tmpFilterText.ToString

        End Function

#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns true if committee representing customer's PrimaryCommittee is segmented for the users current business context. 
        ''' false if committee is not segmented for users current business context
        ''' </summary>
        Public Overrides ReadOnly Property IsSegmentationExistsForPrimaryCommittee() As Boolean
            Get
                ' When segmentation is not enforced for the current org and org unit, every
                ' committee counts as segmented.
                If Not IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                    Me._IsSegmentationExistsForPrimaryCommittee = True
                Else
                    ' The query runs only until one succeeds. After a success the fetched flag
                    ' holds, and later reads return the cached field. A failed query leaves the
                    ' flag unset, so the next read retries.
                    If Not Me._IsFetchedSegmentationForPrimaryCommittee AndAlso Not Me.PrimaryCommitteeMembership Is Nothing Then
                        If IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                            Dim oResult As CALNENIX.SqlObjects.IQueryResult = App.Execute(GetSegmentationSelectRequest(Me.PrimaryCommitteeMembership.CommitteeCustomerId, Me.PrimaryCommitteeMembership.CommitteeSubId))
                            If oResult.Success Then
                                Me._IsFetchedSegmentationForPrimaryCommittee = True
                                ' A committee counts as segmented when the first row's first
                                ' column, the segment id, is non-empty.
                                If oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0 Then
                                    Me._IsSegmentationExistsForPrimaryCommittee = True
                                End If
                            End If
                        End If
                    End If
                End If

                Return Me._IsSegmentationExistsForPrimaryCommittee
            End Get

        End Property

        ''' <summary>
        ''' Returns true if committee representing customer's COMSubgroupInfo is segmented for the users current business context. 
        ''' false if committee is not segmented for users current business context
        ''' </summary>
        Public Overrides ReadOnly Property IsSegmentationExistsForCOMSubgroupCommittee() As Boolean
            Get
                ' Same pattern as the primary-committee property, applied to the committee held in
                ' COMSubgroupInfo and its own pair of cached fields.
                If Not IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                    Me._IsSegmentationExistsForCOMSubgroupCommittee = True
                Else
                    If Not Me._IsFetchedSegmentationExistsForCOMSubgroupCommittee AndAlso Not Me.COMSubgroupInfo Is Nothing Then
                        If IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                            Dim oResult As CALNENIX.SqlObjects.IQueryResult = App.Execute(GetSegmentationSelectRequest(Me.COMSubgroupInfo.MasterCustomerId, Me.COMSubgroupInfo.SubCustomerId))
                            If oResult.Success Then
                                Me._IsFetchedSegmentationExistsForCOMSubgroupCommittee = True
                                If oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0 Then
                                    Me._IsSegmentationExistsForCOMSubgroupCommittee = True
                                End If
                            End If
                        End If
                    End If
                End If

                Return Me._IsSegmentationExistsForCOMSubgroupCommittee
            End Get

        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds a parameterised select of CUS_SEGMENT_ID from CUS_SEGMENT_MEMBER for one
        ''' customer. Membership is qualified by the current org id, the org unit id and the fixed
        ''' rule code "ORG_UNIT". The values travel as parameters instead of being concatenated into
        ''' SQL.
        ''' </summary>
        Private Function GetSegmentationSelectRequest(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As CALNENIX.SqlObjects.ISelectRequest
            Dim oSelectRequest As CALNENIX.SqlObjects.SelectRequest = Nothing

            oSelectRequest = New CALNENIX.SqlObjects.SelectRequest("oSelectRequest")
            oSelectRequest.Tables.Add("CUS_SEGMENT_MEMBER", "CUS_SEGMENT_MEMBER")

            oSelectRequest.Tables("CUS_SEGMENT_MEMBER").ResultColumns.Add("CUS_SEGMENT_ID", "CUS_SEGMENT_ID")

            oSelectRequest.QueryParameters.Add(New ParameterItem("CUS_SEGMENT_MEMBER", "SEGMENT_QUALIFIER1", "SEGMENT_QUALIFIER1", Me.BusinessContext.OrgId))
            oSelectRequest.QueryParameters.Add(New ParameterItem("CUS_SEGMENT_MEMBER", "SEGMENT_QUALIFIER2", "SEGMENT_QUALIFIER2", Me.BusinessContext.OrgUnitId))
            oSelectRequest.QueryParameters.Add(New ParameterItem("CUS_SEGMENT_MEMBER", "SEGMENT_RULE_CODE", "SEGMENT_RULE_CODE", "ORG_UNIT"))
            oSelectRequest.QueryParameters.Add(New ParameterItem("CUS_SEGMENT_MEMBER", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
            oSelectRequest.QueryParameters.Add(New ParameterItem("CUS_SEGMENT_MEMBER", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))

            Return oSelectRequest
        End Function

        ''' <summary>
        ''' Returns whole years between BirthDate and the server's current date, or -1 when no birth
        ''' date is set. Example: birthday in month 6 day 15, server date in month 6 day 14, and a
        ''' year difference of 24 gives 23, because the birthday has not come yet this year.
        ''' </summary>
        Private Function CalculateAgeInYears() As Integer
            Dim intAge As Integer = -1

            If Me.BirthDate <> Nothing Then
                intAge = (App.ServerDateTime.Year - Me.BirthDate.Year)
                If (App.ServerDateTime.Month < Me.BirthDate.Month) OrElse _
                    (App.ServerDateTime.Month = Me.BirthDate.Month AndAlso _
                     App.ServerDateTime.Day < Me.BirthDate.Day) Then
                    intAge = intAge - 1
                End If
            End If

            Return intAge
        End Function

        ''' <summary>
        ''' Finds the most recent order lines where this customer is bill-to or ship-to, then fills
        ''' an OrderHistoryViewList restricted to exactly those lines. MaxRows 0 means no TOP clause
        ''' and no row limit.
        ''' </summary>
        Private Function GetRecentOrderHistoryViewList(Optional ByVal MaxRows As Integer = 0) As IOrderHistoryViewList

            Dim strSql As New StringBuilder
            Dim orderListRequest As SimpleRequest
            Dim orderList As DataSet
            Dim orderHistoryViewList As IOrderHistoryViewList
            Dim oSbFilter As New StringBuilder
            Dim oSbOrderNo As New StringBuilder
            Dim oSbOrderPlusLineNo As New StringBuilder
            Dim isOrderPriorRec As Boolean = False

            strSql.Append("Select ")
            If MaxRows > 0 Then
                strSql.AppendFormat("Top {0} ", MaxRows)
            End If
            strSql.Append("ORDER_NO,ORDER_LINE_NO,ORDER_DATE ")
            strSql.Append("From ( Select ORDER_DETAIL.ORDER_NO,ORDER_DETAIL.ORDER_LINE_NO,ORDER_MASTER.ORDER_DATE From ORDER_MASTER (NoLock) ")
            strSql.Append("Inner Join ORDER_DETAIL (NoLock) On ORDER_MASTER.ORDER_NO = ORDER_DETAIL.ORDER_NO ")
            ' Quotes are doubled and a Nothing master id becomes an empty string before the id is
            ' inlined into the SQL text. The sub id is numeric and inserted as is.
            strSql.AppendFormat("where BILL_MASTER_CUSTOMER_ID = '{0}' AND BILL_SUB_CUSTOMER_ID = {1} ", If(Me.MasterCustomerId, "").Replace("'", "''"), Me.SubCustomerId.ToString)
            ' UNION, not UNION ALL, drops lines matched both as bill-to and ship-to, so such a
            ' line uses only one TOP slot.
            strSql.Append(" UNION   ")
            strSql.Append("Select ORDER_DETAIL.ORDER_NO,ORDER_DETAIL.ORDER_LINE_NO,ORDER_MASTER.ORDER_DATE From ORDER_MASTER (NoLock) ")
            strSql.Append("Inner Join ORDER_DETAIL (NoLock) On ORDER_MASTER.ORDER_NO = ORDER_DETAIL.ORDER_NO ")
            strSql.AppendFormat("where ORDER_DETAIL.SHIP_MASTER_CUSTOMER_ID = '{0}' AND ORDER_DETAIL.SHIP_SUB_CUSTOMER_ID = {1} ) A order by ORDER_DATE desc,ORDER_NO desc,ORDER_LINE_NO asc", If(Me.MasterCustomerId, "").Replace("'", "''"), Me.SubCustomerId.ToString)
            orderListRequest = New SimpleRequest("GetOrders", strSql.ToString)
            orderList = ReturnDataTableQuery(orderListRequest)
            If Not orderList Is Nothing AndAlso orderList.Tables.Count > 0 AndAlso orderList.Tables(0).Rows.Count > 0 Then
                ' Collects two comma lists from the result rows: quoted order numbers, and quoted
                ' "order-line" keys. Example: rows (X1,1) and (X1,2) give 'X1','X1' and
                ' 'X1-1','X1-2'. Rows with a null order number are skipped.
                For Each row As DataRow In orderList.Tables(0).Rows
                    If row("ORDER_NO") IsNot DBNull.Value Then
                        If isOrderPriorRec Then
                            oSbOrderNo.Append(",")
                            oSbOrderPlusLineNo.Append(",")
                        End If
                        oSbOrderNo.AppendFormat("'{0}'", row("ORDER_NO"))
                        If row("ORDER_LINE_NO") IsNot DBNull.Value Then
                            oSbOrderPlusLineNo.AppendFormat("'{0}-{1}'", row("ORDER_NO"), row("ORDER_LINE_NO"))
                        End If
                        isOrderPriorRec = True
                    End If
                Next
            End If

            orderHistoryViewList = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderHistoryViewList")

            ' When no order rows were found, the list is returned unfilled with no filter applied.
            If Not String.IsNullOrEmpty(oSbOrderNo.ToString) AndAlso Not String.IsNullOrEmpty(oSbOrderPlusLineNo.ToString) Then
                With orderHistoryViewList
                    With .Filter
                        With oSbFilter
                            .Append(" ( ")
                            .Append(String.Format(" ORDER_NO In ({0})", oSbOrderNo.ToString))
                            ' Order number alone would pull in every line of a matched order. The
                            ' concatenated ORDER_NO-ORDER_LINE_NO key keeps only the exact lines
                            ' the first query returned.
                            .Append(String.Format(" and ORDER_NO+'-'+Cast(ORDER_LINE_NO as varchar(3)) in ({0})", oSbOrderPlusLineNo.ToString))
                            .Append(" ) ")
                        End With
                        .Add(New FilterItem(oSbFilter.ToString))
                    End With
                    ' The same MaxRows cap is applied to the fill, so the view list holds at most
                    ' as many rows as the first query selected.
                    .MaximumRows = MaxRows
                    .Fill()
                End With
            End If

            Return orderHistoryViewList

        End Function

        ''' <summary>
        ''' Returns True when a customer row with this master and sub id already exists, using a
        ''' count(*) query.
        ''' </summary>
        Private Function IsCustomerDuplicate(ByVal pstrMasterCustomerID As String, ByVal pintSubCustomerID As Integer) As Boolean

            Dim dst As DataSet = Nothing
            Dim Rq As New DataAccess.SelectRequest

            Try
                With Rq
                    ''Set the request's properties
                    .AddTable("customer")
                    .AddColumn("count(*)")
                    .AddCondition("master_customer_id=" & QuoteString(pstrMasterCustomerID))
                    .AddCondition("sub_customer_id=" & pintSubCustomerID.ToString)
                End With

                ' If the result is Nothing or does not hold exactly one table, execution leaves
                ' the If without a Return. The function then returns the VB default of False.
                dst = ReturnDataTableQuery(Rq)

                If Not (dst Is Nothing) AndAlso dst.Tables.Count = 1 Then
                    If Convert.ToDouble(dst.Tables(0).Rows(0).Item(0)) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If

            Catch ex As Exception
                ' Any failure during the query is reported as a duplicate, so callers act as if
                ' the id is taken.
                Return True
            Finally
                ' The Finally block clears and disposes the DataSet on every path, including the
                ' early Returns inside Try.
                If Not (dst Is Nothing) Then
                    dst.Clear()
                    dst.Dispose()
                    dst = Nothing
                End If
                dst = Nothing
                Rq = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Checks if Customer's duplicate record list has changed or not.
        ''' </summary>
        ''' <param name="latDupArrList">The current list of duplicate customer records.</param>
        ''' <returns>If the list for customer has changed return false else true</returns>
        ''' <remarks>
        ''' The lists hold master customerid+subcustomerid of the duplicate customer records found. 
        ''' If the duplicate records change due to say a duplicate customer record created or deleted etc. then the lists 
        ''' will not match.
        ''' </remarks>
        Private Function IsDuplicateListSame(ByVal latDupArrList As ArrayList) As Boolean
            Dim strWork As String

            IsDuplicateListSame = True
            ' The stored list held in _oCustomerArrayList is compared with the new one. Differing
            ' counts, or a cancelled duplicate check, mean "changed" without looking at entries.
            If Me._oCustomerArrayList.Count <> latDupArrList.Count OrElse _IsDuplicateCheckCancelled Then
                ' any difference in # of entries - the lists don't match
                IsDuplicateListSame = False
            Else
                If Me._oCustomerArrayList.Count = 0 AndAlso latDupArrList.Count = 0 Then
                    ' both lists are empty - they're identical
                    IsDuplicateListSame = True
                Else
                    ' same number of entries, check each
                    IsDuplicateListSame = True
                    ' With equal counts, each stored entry must appear in the new list. Example:
                    ' stored "A0","B0" against new "B0","A0" gives True, since order does not
                    ' matter.
                    For Each strWork In Me._oCustomerArrayList
                        If latDupArrList.Contains(strWork) = False Then
                            ' not found in the other list - the lists don't match
                            IsDuplicateListSame = False
                            Exit For
                        End If
                    Next
                End If
            End If

        End Function

#End Region

    End Class

End Namespace

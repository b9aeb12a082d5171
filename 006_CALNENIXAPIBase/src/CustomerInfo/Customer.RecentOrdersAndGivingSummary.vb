' Lazily loads and caches the related data of one customer, keyed by MasterCustomerId and
' SubCustomerId: order history, AR receipts and vouchers, committee memberships, fund-raising
' appeal activities, employees, live relationships and a giving summary. Most properties check a
' backing field and, on first read, get a collection from GetCollection, attach filters (several
' are raw SQL fragments built with QuoteString), call Fill and keep the result for later reads.
' The donation amount, date, gift-name and pledge properties all share one data table built by
' PopulateGivingAnalysisInformation. Each of them reads one column of its first row and falls back
' to zero, an empty string or a default date when there is no row or the value is DBNull. Filters
' that depend on dates compare against CALNENIX.Global.App.ServerDateTime.Date.
#Region " Imports "

Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.ActivityInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo

#End Region

Namespace CustomerInfo

	Partial Public Class Customer
		Inherits CALNENIX.API.Generated.CustomerInfo.Customer


#Region " ActiveCommitteeMembershipsCurrent "

#End Region

#Region " OrdersPlacedRecently "

        ''' <summary>
        ''' Built and filled once, then served from _OrdersPlacedRecently. It matches order lines
        ''' billed to this customer, and no row cap is set on the collection here.
        ''' </summary>
        Public Overrides ReadOnly Property OrdersPlacedRecently() As IOrderHistoryViewList
            Get
                Dim oFilterText As System.Text.StringBuilder = Nothing
                If _OrdersPlacedRecently Is Nothing Then
                    _OrdersPlacedRecently = GetCollection(Of IOrderHistoryViewList)()
                    With _OrdersPlacedRecently
                        .SortProperties.Add(New SortPropertyInfo("OrderDate", SortDirection.Descending))
                        .SortProperties.Add(New SortPropertyInfo("OrderNumber", SortDirection.Descending))
                        .SortProperties.Add(New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending))
                        oFilterText = New StringBuilder
                        With oFilterText
                            .Append(" ( ")
                            ' The master id goes through QuoteString, while the sub id is appended
                            ' as bare numeric text. The fragment is wrapped in parentheses so it
                            ' stays one term when combined with other filters.
                            .Append(" bill_master_customer_id=" + Common.Functions.QuoteString(MasterCustomerId))
                            .Append(" and bill_sub_customer_id=" + SubCustomerId.ToString)
                            .Append(" ) ")
                        End With
                        .Filter.Add(New FilterItem(oFilterText.ToString()))
                        .Fill()
                    End With
                End If
                Return _OrdersPlacedRecently
            End Get
        End Property

#End Region

#Region " LastOrderPlaced "

        ''' <summary>
        ''' The cache holds the one-item list from GetRecentOrderHistoryViewList(1), not the item.
        ''' The Count check therefore runs on every read, and an empty list gives Nothing each time
        ''' without a new query.
        ''' </summary>
        Public Overrides ReadOnly Property LastOrderPlaced() As IOrderHistoryView
            Get
                If _LastOrderPlaced Is Nothing Then
                    _LastOrderPlaced = GetRecentOrderHistoryViewList(1)
                End If
                If _LastOrderPlaced.Count > 0 Then
                    Return _LastOrderPlaced.Item(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " ARReceipts "

        ''' <summary>
        ''' Nothing is cached here. Each read re-sorts the base collection by receipt number
        ''' descending, then by receipt date descending, and returns that same base collection.
        ''' </summary>
        Public Overrides ReadOnly Property ARReceipts As IARReceipts
            Get
                ' In VB, an upper bound of 1 declares two elements, at indexes 0 and 1.
                Dim SortProperties(1) As ISortPropertyInfo
                SortProperties(0) = New SortPropertyInfo("ReceiptNumber", SortDirection.Descending)
                SortProperties(1) = New SortPropertyInfo("ReceiptDate", SortDirection.Descending)
                MyBase.ARReceipts.Sort(SortProperties)
                Return MyBase.ARReceipts
            End Get
        End Property

#End Region

#Region " ARVouchers "

        ''' <summary>
        ''' Each read re-sorts the base voucher collection by TransactionDate before returning it.
        ''' </summary>
        Public Overrides ReadOnly Property ARVouchers As IARVouchers
            Get
                MyBase.ARVouchers.Sort("TransactionDate")
                Return MyBase.ARVouchers
            End Get
        End Property

#End Region

#Region " GetCurrentActiveCommitteeMemberships "

        ''' <summary>
        ''' Cached in _ActiveCommitteeMembershipsCurrent. Membership rows must have begun by today,
        ''' have status ACTIVE, and have no end date or an end date on or after today.
        ''' </summary>
        Public Overrides ReadOnly Property GetCurrentActiveCommitteeMemberships() As ICommitteeMemberListViewList
            Get
                If _ActiveCommitteeMembershipsCurrent Is Nothing Then
                    _ActiveCommitteeMembershipsCurrent = GetCollection(Of ICommitteeMemberListViewList)()
                    _ActiveCommitteeMembershipsCurrent.Filter.Add("MemberMasterCustomerId", MasterCustomerId)
                    _ActiveCommitteeMembershipsCurrent.Filter.Add("MemberSubCustomerId", SubCustomerId.ToString)
                    ' Today's server date is taken without its time part and formatted through
                    ' InvariantDateFormat, so BeginDate is compared against a date-only value.
                    _ActiveCommitteeMembershipsCurrent.Filter.Add("BeginDate", QueryOperatorEnum.LessThanOrEqual, Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date))
                    _ActiveCommitteeMembershipsCurrent.Filter.Add("ParticipationStatusCode", "ACTIVE")
                    ' isnull replaces a missing End_Date with today, so an open-ended membership
                    ' passes because today >= today. A membership that ended yesterday fails. The
                    ' fragment names the database column End_Date, not the property name.
                    _ActiveCommitteeMembershipsCurrent.Filter.Add(New FilterItem("isnull(End_Date, " & Functions.QuoteString(Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date)) & ")  >=  " & Functions.QuoteString(Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date)) & ""))
                    _ActiveCommitteeMembershipsCurrent.Fill()
                End If
                Return _ActiveCommitteeMembershipsCurrent
            End Get
        End Property
#End Region

#Region " GetCommitteeMemberListViewListWithFilter "
        ''' <summary>
        ''' Builds and fills a new, uncached committee-member list for this customer on every call.
        ''' The enum adds the date window: Current means begun by today and not ended before today,
        ''' Future means beginning after today, and Past means EndDate before today. Unlike
        ''' GetCurrentActiveCommitteeMemberships, no participation-status filter is added.
        ''' </summary>
        Private Function GetCommitteeMemberListViewListWithFilter(ByVal pCommitteeMembership As CommitteeMembershipEnum) As ICommitteeMemberListViewList
            Dim oCMVL As ICommitteeMemberListViewList
            oCMVL = Me.GetCollection(Of ICommitteeMemberListViewList)()
            With oCMVL
                With .Filter
                    .Add("MemberMasterCustomerId", QueryOperatorEnum.Equal, MasterCustomerId)
                    .Add("MemberSubCustomerId", QueryOperatorEnum.Equal, SubCustomerId.ToString)
                    ' An enum value other than these three adds no date condition, so every
                    ' membership of the customer would be returned.
                    Select Case pCommitteeMembership
                        Case CommitteeMembershipEnum.Current
                            .Add("BeginDate", QueryOperatorEnum.LessThanOrEqual, Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date))
                            .Add(New FilterItem("isnull(End_Date, " & Functions.QuoteString(Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date)) & ")  >=  " & Functions.QuoteString(Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date)) & ""))
                        Case CommitteeMembershipEnum.Future
                            .Add("BeginDate", QueryOperatorEnum.GreaterThan, Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date))
                        Case CommitteeMembershipEnum.Past
                            .Add("EndDate", QueryOperatorEnum.LessThan, Functions.InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date))
                    End Select
                End With
                ' Fill runs at once. Each call therefore hits the data source, which is why the
                ' three properties below keep their own cached result.
                .Fill()
            End With
            Return oCMVL
        End Function

#End Region

#Region " CommitteeMembershipsCurrent "

        ''' <summary>
        ''' First read fills _CommitteeMembershipsCurrent through the shared helper; Future and Past
        ''' below follow the same pattern with their own fields.
        ''' </summary>
        Public Overrides ReadOnly Property CommitteeMembershipsCurrent() As ICommitteeMemberListViewList
            Get
                If _CommitteeMembershipsCurrent Is Nothing Then
                    _CommitteeMembershipsCurrent = GetCommitteeMemberListViewListWithFilter(CommitteeMembershipEnum.Current)
                End If
                Return _CommitteeMembershipsCurrent
            End Get
        End Property

#End Region

#Region " CommitteeMembershipsFuture "

        Public Overrides ReadOnly Property CommitteeMembershipsFuture() As ICommitteeMemberListViewList
            Get
                If _CommitteeMembershipsFuture Is Nothing Then
                    _CommitteeMembershipsFuture = GetCommitteeMemberListViewListWithFilter(CommitteeMembershipEnum.Future)
                End If
                Return _CommitteeMembershipsFuture
            End Get
        End Property

#End Region

#Region " CommitteeMembershipsPast "

        Public Overrides ReadOnly Property CommitteeMembershipsPast() As ICommitteeMemberListViewList
            Get
                If _CommitteeMembershipsPast Is Nothing Then
                    _CommitteeMembershipsPast = GetCommitteeMemberListViewListWithFilter(CommitteeMembershipEnum.Past)
                End If
                Return _CommitteeMembershipsPast
            End Get
        End Property

#End Region

#Region " FundRaisingAppealActivityDetails "

        ''' <summary>
        ''' On first read the helper builds, registers and fills the child collection under this
        ''' name in Children. MyBase.FundRaisingAppealActivityDetails is returned after that.
        ''' </summary>
        Public Overrides ReadOnly Property FundRaisingAppealActivityDetails() As ICustomerActivities
            Get
                If Not Me.Children.Contains("FundRaisingAppealActivityDetails") Then
                    CreateFundRaisingAppealActivityDetailsCollection(Me.Schema.Item("FundRaisingAppealActivityDetails"))
                End If
                Return MyBase.FundRaisingAppealActivityDetails
            End Get
        End Property

        ''' <summary>
        ''' When Children already holds the named collection, this only fetches it and does not
        ''' filter or fill it again. Otherwise it creates the target collection, resolves the
        ''' relationship schema if needed, sets the fill mode, and registers the collection in
        ''' Children. It then filters to this customer's activities whose appeal activity belongs to
        ''' the current organization and organization unit, and fills it.
        ''' </summary>
        Private Sub CreateFundRaisingAppealActivityDetailsCollection(ByVal oProperty As IListPropertyInfo)
            Dim oCollection As IBusinessObjectCollection
            Dim oPair As IRelationshipPair
            Dim oRelationship As IRelationship
            Dim sPropertyName As String = String.Empty
            Dim oFilterText As System.Text.StringBuilder

            oCollection = Nothing
            oRelationship = Nothing
            oPair = Nothing
            oFilterText = New StringBuilder

            sPropertyName = oProperty.Name
            If Me.Children.Contains(sPropertyName) Then
                oCollection = Me.Children.Item(sPropertyName)
            Else
                oRelationship = oProperty.Relationship
                oCollection = Me.GetCollection(oRelationship.TargetCollectionInterface, sPropertyName, Me)
                ' Each relationship pair has its source property looked up on this object's schema
                ' and its target property on the new collection's schema. SchemaResolved is then
                ' set so later calls with the same relationship object skip this lookup.
                If Not oRelationship.SchemaResolved Then
                    oRelationship.SourceSchema = Me.Schema
                    oRelationship.TargetSchema = oCollection.Schema
                    For Each oPair In oRelationship
                        oPair.SourceProperty = Me.Schema.Item(oPair.SourcePropertyName)
                        oPair.TargetProperty = oCollection.Schema.Item(oPair.TargetPropertyName)
                    Next
                    oRelationship.SchemaResolved = True
                End If
                ' With no container the collection fills only when asked explicitly; otherwise it
                ' takes the container's fill mode.
                If Me.Container Is Nothing Then
                    oCollection.FillMode = CollectionFillModeEnum.ExplicitOnly
                Else
                    oCollection.FillMode = Me.Container.FillMode
                End If
                ' Registration happens before Fill, so from here on the getter's Contains check is
                ' true. It stays true even if the Fill below throws.
                Me.Children.Add(sPropertyName, oCollection)

                With oFilterText
                    .Append(" master_customer_id=" + Common.Functions.QuoteString(MasterCustomerId))
                    .Append(" and sub_customer_id=" + SubCustomerId.ToString)
                    ' The subquery collects the appeal activity ids this customer has in
                    ' cus_activity whose fnd_appeal_activity row carries BusinessContext.OrgId and
                    ' OrgUnitId. Rows whose ids are not in that set are excluded.
                    .Append(" and fnd_appeal_activity_id in")
                    .Append(" (  ")
                    .Append(" select ca.fnd_appeal_activity_id from fnd_appeal_activity faa, cus_activity ca  where ")
                    .Append("  ca.master_customer_id=" + Common.Functions.QuoteString(MasterCustomerId))
                    .Append(" and ca.sub_customer_id=" + SubCustomerId.ToString)
                    .Append(" and ca.fnd_appeal_activity_id = faa.fnd_appeal_activity_id")
                    .Append(" and faa.org_id=" + Common.Functions.QuoteString(BusinessContext.OrgId))
                    .Append(" and faa.org_unit_id=" + Common.Functions.QuoteString(BusinessContext.OrgUnitId))
                    .Append(" ) ")
                End With

                With oCollection
                    .Filter.Add(New FilterItem(oFilterText.ToString()))
                    .Fill()
                End With
            End If
        End Sub
#End Region

#Region " Age "

		''' <summary>
		''' CalculateAgeInYears drives the text. A negative result gives an empty string, 1 gives "1
		''' yr", and any other value is formatted as plural, so 0 gives "0 yrs" and 42 gives "42
		''' yrs".
		''' </summary>
		Public Overrides ReadOnly Property Age As String
			Get
				Dim iAge As Integer = CalculateAgeInYears()

				If iAge < 0 Then
					Return String.Empty
				End If
				If iAge = 1 Then
					Return ("1 yr")
				Else
					Return String.Format("{0} yrs", iAge)
				End If

			End Get
		End Property

#End Region

#Region " EmployeesforMatchingGiftPlan "

        ''' <summary>
        ''' A separate Boolean flag marks the load as done because FillEmployeesData can return
        ''' Nothing. A null check alone would repeat the query on every read when there are no
        ''' employees.
        ''' </summary>
        Public Overrides ReadOnly Property EmployeesforMatchingGiftPlan() As ICustomers
            Get
                If Not _boolEmployeesforMatchingGiftPlanFilled Then
                    _EmployeesforMatchingGiftPlan = FillEmployeesData(True)
                    _boolEmployeesforMatchingGiftPlanFilled = True
                End If
                Return _EmployeesforMatchingGiftPlan
            End Get
        End Property
#End Region

#Region " Employees "
        ''' <summary>
        ''' Not cached, so each read runs the full employee query again.
        ''' </summary>
        Public Overrides ReadOnly Property Employees() As ICustomers
            Get
                Return FillEmployeesData(False)
            End Get
        End Property
#End Region

#Region " FillEmployeesData "
        ''' <summary>
        ''' Finds customers linked to this customer by an Employment relationship, then loads each
        ''' as a full customer object. The flag chooses the extra condition: False needs
        ''' reciprocal_code 'Employer', and True needs PRIMARY_EMPLOYER_FLAG 'Y'. The query result
        ''' costs one extra Fill per returned row.
        ''' </summary>
        Private Function FillEmployeesData(ByVal IsMatchingGiftPlan As Boolean) As ICustomers
            Dim oRequest As SelectRequest = New SelectRequest
            Dim oDS As DataSet = Nothing
            Dim oEmployeeCust As ICustomers = Nothing
            Dim oEmployeeDetailsColl As ICustomers = Nothing
            Dim oReturnValue As ICustomers

            Try
                With oRequest
                    ' distinct keeps a customer with several matching relationship rows to a
                    ' single row.
                    .AddColumn("distinct customer.*")
                    .AddTable("customer")
                    .AddTable("cus_relationship")

                    .AddCondition("customer.master_customer_id=cus_relationship.master_customer_id")
                    .AddCondition("customer.sub_customer_id=cus_relationship.sub_customer_id")

                    .AddCondition("cus_relationship.relationship_type = 'Employment'")
                    If Not IsMatchingGiftPlan Then
                        .AddCondition("cus_relationship.reciprocal_code = 'Employer'")
                    Else
                        .AddCondition("CUS_RELATIONSHIP.PRIMARY_EMPLOYER_FLAG = 'Y'")
                    End If

                    ' The related side of the relationship is this customer, so the rows returned
                    ' are the customers on the other end of it.
                    .AddCondition("cus_relationship.related_master_customer_id=" & Functions.QuoteString(MasterCustomerId))
                    .AddCondition("cus_relationship.related_sub_customer_id=" & SubCustomerId.ToString)
                End With


                oDS = ReturnDataTableQuery(oRequest)
                With oDS
                    ' Any result other than exactly one table with at least one row gives Nothing
                    ' rather than an empty collection, so callers must test for Nothing.
                    If .Tables.Count = 1 AndAlso .Tables(0).Rows.Count > 0 Then

                        oEmployeeCust = Me.GetCollection(Of ICustomers)()

                        For Each oEmployeeRow As DataRow In .Tables(0).Rows
                            ' A new filtered collection is filled for each row. A row whose
                            ' customer does not load is skipped, so the result can hold fewer
                            ' items than the query returned.
                            oEmployeeDetailsColl = Me.GetCollection(Of ICustomers)()
                            With oEmployeeDetailsColl
                                With .Filter
                                    .Add("MasterCustomerId", oEmployeeRow("MASTER_CUSTOMER_ID"))
                                    .Add("SubCustomerId", oEmployeeRow("SUB_CUSTOMER_ID"))
                                End With
                                .Fill()
                                If .Count > 0 Then
                                    oEmployeeCust.Add(oEmployeeDetailsColl.Item(0))
                                End If
                            End With
                        Next

                        oReturnValue = oEmployeeCust
                    Else
                        oReturnValue = Nothing
                    End If
                End With
            Catch excError As Exception

                Throw excError
            Finally
                ' The data set is disposed in Finally whether the query and loading succeeded or
                ' threw.
                If Not oDS Is Nothing Then
                    With oDS
                        .Dispose()
                    End With
                End If
                oDS = Nothing

                oRequest = Nothing

            End Try
            Return oReturnValue
        End Function

#End Region


#Region " LastReceipt "

        ''' <summary>
        ''' _LastReceipt caches the single newest receipt billed to this customer. When none is
        ''' found it stays Nothing, so the next read checks again. If _LastReceipts is still filled,
        ''' that check only re-reads its Count without querying.
        ''' </summary>
        Public Overrides ReadOnly Property LastReceipt() As IARReceipt
            Get
                If _LastReceipt Is Nothing Then

                    If _LastReceipts Is Nothing OrElse Not _LastReceipts.IsFilled Then
                        Dim oSortProperties(1) As ISortPropertyInfo
                        oSortProperties(0) = New SortPropertyInfo("ReceiptNumber", SortDirection.Descending)
                        oSortProperties(1) = New SortPropertyInfo("ReceiptDate", SortDirection.Descending)

                        _LastReceipts = Me.GetCollection(Of IARReceipts)

                        With _LastReceipts

                            With .Filter
                                .Add(New FilterItem("bill_master_customer_id=" & QuoteString(MasterCustomerId)))
                                .Add(New FilterItem("bill_sub_customer_id=" & SubCustomerId.ToString))
                            End With
                            ' At most one row is requested. Sort is set before Fill and called
                            ' again after it, and the second call reorders whatever rows were
                            ' loaded.
                            .MaximumRows = 1
                            .Sort(oSortProperties)
                            .Fill()
                            .Sort(oSortProperties)
                        End With
                    End If
                    ' Only an exact count of one sets the cache; an empty result leaves
                    ' _LastReceipt as Nothing.
                    If _LastReceipts.Count = 1 Then
                        _LastReceipt = _LastReceipts.Item(0)
                    End If


                End If
                Return _LastReceipt
            End Get
        End Property

#End Region

#Region " RecentReceipts "

        Public Overrides ReadOnly Property RecentReceipts() As IARReceipts
            Get

                ' The collection is reloaded when there is none yet or the previous one reports it
                ' is not filled. It holds up to five receipts billed to this customer, newest
                ' receipt number first.
                If _oRecentReceipts Is Nothing OrElse Not _oRecentReceipts.IsFilled Then
                    Dim oSortProperties(1) As ISortPropertyInfo
                    oSortProperties(0) = New SortPropertyInfo("ReceiptNumber", SortDirection.Descending)
                    oSortProperties(1) = New SortPropertyInfo("ReceiptDate", SortDirection.Descending)
                    _oRecentReceipts = Me.GetCollection(Of IARReceipts)
                    With _oRecentReceipts
                        With .Filter
                            .Add(New FilterItem("bill_master_customer_id=" & QuoteString(MasterCustomerId)))
                            .Add(New FilterItem("bill_sub_customer_id=" & SubCustomerId.ToString))
                            ' The correlated NOT EXISTS refers to FAR_RECEIPT.RECEIPT_NO and drops
                            ' any receipt with even one FAR_TXN row for this customer whose
                            ' ACTUAL_AMOUNT is 0. A receipt with both a zero row and a 50.00 row
                            ' is therefore excluded.
                            .Add(New FilterItem(" NOT EXISTS ( SELECT 1 FROM FAR_TXN WHERE FAR_TXN.RECEIPT_NO=FAR_RECEIPT.RECEIPT_NO AND " &
                                                "BILL_MASTER_CUSTOMER_ID =" & QuoteString(MasterCustomerId) & " AND BILL_SUB_CUSTOMER_ID= " & SubCustomerId.ToString & " AND ACTUAL_AMOUNT=0 )"))
                        End With
                        .MaximumRows = 5
                        .Sort(oSortProperties)
                        .Fill()
                        .Sort(oSortProperties)
                    End With
                End If

                Return _oRecentReceipts
            End Get
        End Property

#End Region

#Region " RecentOrders "
        ''' <summary>
        ''' Up to the list returned by GetRecentOrderHistoryViewList(5) is cached. It is reloaded
        ''' when absent or not filled, and a non-empty result is sorted with the same three keys as
        ''' OrdersPlacedRecently.
        ''' </summary>
        Public Overrides ReadOnly Property RecentOrders() As IOrderHistoryViewList
            Get
                ' An upper bound of 2 declares three elements, one per sort key.
                Dim SortProperties(2) As ISortPropertyInfo
                If _RecentOrders Is Nothing OrElse Not _RecentOrders.IsFilled Then
                    _RecentOrders = GetRecentOrderHistoryViewList(5)
                    If _RecentOrders.Count > 0 Then
                        SortProperties(0) = New SortPropertyInfo("OrderDate", SortDirection.Descending)
                        SortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                        SortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)
                        _RecentOrders.Sort(SortProperties)
                    End If
                End If
                Return _RecentOrders
            End Get
        End Property

#End Region

#Region " LiveRelationships "

        ''' <summary>
        ''' Built once from Relationships and kept in _oLiveRelationships. Later changes to
        ''' Relationships are not reflected until a new customer object is used.
        ''' </summary>
        Public Overrides ReadOnly Property LiveRelationships() As ICustomerRelationships
            Get

                If _oLiveRelationships Is Nothing Then
                    _oLiveRelationships = GetCollection(Of ICustomerRelationships)()
                    For Each oRelationship As ICustomerRelationship In Me.Relationships
                        ' DateTime.MinValue stands for no end date, so such relationships are
                        ' always kept. Otherwise one ending yesterday is skipped and one ending
                        ' today is kept, because only dates strictly before today are dropped.
                        If oRelationship.EndDate <> DateTime.MinValue Then
                            If oRelationship.EndDate < CALNENIX.Global.App.ServerDateTime.Date Then
                                Continue For
                            End If
                        End If
                        _oLiveRelationships.Add(oRelationship)
                    Next
                End If

                Return _oLiveRelationships
            End Get
        End Property

#End Region


		''' <summary>
		''' Runs the giving analysis at most once per customer object; each giving property calls
		''' this first, so only the first such read does the work. The organization unit comes from
		''' the application data cache for the current OrgId and OrgUnitId. The filter fragment uses
		''' the cr alias for this customer's ids.
		''' </summary>
		Private Sub PopulateGivingAnalysisInformation()
			If _GivingAnalysisInformation Is Nothing Then
				Dim appOrgUnit As IApplicationOrganizationUnit = CALNENIX.API.CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId)
				_GivingAnalysisInformation = appOrgUnit.ComputeFundGivingAnalysis(True, "giving analysis", String.Format(" cr.MASTER_CUSTOMER_ID={0} and cr.SUB_CUSTOMER_ID={1} ", Functions.QuoteString(MasterCustomerId), SubCustomerId.ToString), "customer", MasterCustomerId, SubCustomerId)


			End If

		End Sub


		Public Overrides ReadOnly Property TotalGiftAmount As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' Only the first row is read. An empty table or a DBNull total gives 0, and the
				' Double literal is widened to Decimal.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("total_to_date_amount") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("total_to_date_amount"))
			End Get

		End Property


		Public Overrides ReadOnly Property GiftThisYearAmount As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' Same rule as TotalGiftAmount: no row or DBNull in year_to_date_amount gives 0.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("year_to_date_amount") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("year_to_date_amount"))
			End Get

		End Property


		Public Overrides ReadOnly Property LargestDonationDate As DateTime
			Get
				PopulateGivingAnalysisInformation()
				' New Date is DateTime.MinValue, which this and the other donation dates return
				' when there is no row or the column is DBNull.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("largest_order_date") Is System.DBNull.Value Then Return New Date
				Return CDate(_GivingAnalysisInformation.Rows(0)("largest_order_date"))
			End Get

		End Property

		Public Overrides ReadOnly Property LargestDonationAmount As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' Read from largest_base_total_amount with the same zero fallback.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("largest_base_total_amount") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("largest_base_total_amount"))
			End Get

		End Property


        ''' <summary>
        ''' Returns the description of the code, not the code itself. When there is no
        ''' FundRaisingCustomer it returns an empty string.
        ''' </summary>
        Public Overrides ReadOnly Property DonorGivingClassCode() As String
            Get
                If FundRaisingCustomer Is Nothing Then
                    Return ("")
                Else
                    Return FundRaisingCustomer.DonorGivingClassCode.Description
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same shape as DonorGivingClassCode, reading the status code's description.
        ''' </summary>
        Public Overrides ReadOnly Property DonorGivingStatusCode() As String
            Get
                If FundRaisingCustomer Is Nothing Then
                    Return ("")
                Else
                    Return FundRaisingCustomer.DonorGivingStatusCode.Description
                End If
            End Get
        End Property


        Public Overrides ReadOnly Property FirstDonationDate As DateTime
			Get
				PopulateGivingAnalysisInformation()
				' first_order_date of the shared analysis row, or MinValue when missing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("first_order_date") Is System.DBNull.Value Then Return New Date
				Return CDate(_GivingAnalysisInformation.Rows(0)("first_order_date"))
			End Get

		End Property

		Public Overrides ReadOnly Property FirstDonationAmount As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' first_base_total_amount of the shared analysis row, or 0 when missing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("first_base_total_amount") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("first_base_total_amount"))
			End Get

		End Property


		Public Overrides ReadOnly Property LastDonationDate As DateTime
			Get
				PopulateGivingAnalysisInformation()
				' last_order_date of the shared analysis row, or MinValue when missing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("last_order_date") Is System.DBNull.Value Then Return New Date
				Return CDate(_GivingAnalysisInformation.Rows(0)("last_order_date"))
			End Get

		End Property

		Public Overrides ReadOnly Property LastDonationAmount As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' last_base_total_amount of the shared analysis row, or 0 when missing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("last_base_total_amount") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("last_base_total_amount"))
			End Get

		End Property

		Public Overrides ReadOnly Property LastDonationGiftName As String
			Get
				PopulateGivingAnalysisInformation()
				' A missing row or a DBNull gift name gives String.Empty rather than Nothing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("last_donation_gift_name") Is System.DBNull.Value Then Return String.Empty
				Return CStr(_GivingAnalysisInformation.Rows(0)("last_donation_gift_name"))
			End Get

		End Property


		Public Overrides ReadOnly Property PledgeCurrentBalance As Decimal
			Get
				PopulateGivingAnalysisInformation()
				' pledge_balance of the shared analysis row, or 0 when missing.
				If _GivingAnalysisInformation.Rows.Count = 0 OrElse _GivingAnalysisInformation.Rows(0)("pledge_balance") Is System.DBNull.Value Then Return 0.0
				Return CDec(_GivingAnalysisInformation.Rows(0)("pledge_balance"))
			End Get

		End Property
		''' <summary>
		''' Writes AcknowledgementName from the anonymous flag, then leaves the property locked only
		''' for anonymous records.
		''' </summary>
		Private Sub SetAcknowledgementName()
			' The property must be writable before the assignment below can set it.
			[ReadOnly]("AcknowledgementName") = False
			' The fund-raising record holds no default communication in this data model, so the
			' name is always set.
			If AnonymousFlag = True Then
				' Anonymous records get this fixed text in place of the label name.
				AcknowledgementName = "Anonymous"
			Else
				AcknowledgementName = LabelName
			End If
			' Locking follows AnonymousFlag: the name "Anonymous" cannot be edited, while a
			' label-based name stays editable.
			[ReadOnly]("AcknowledgementName") = AnonymousFlag
		End Sub
	End Class

End Namespace

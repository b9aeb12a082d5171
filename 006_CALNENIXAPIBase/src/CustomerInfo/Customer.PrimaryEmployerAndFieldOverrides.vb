Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.BusinessData
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Constants
Imports CALNENIX.DataAccess
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Base.CommitteeInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Base.AdvertisingInfo

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer


#Region "Datasheet Properties"

#Region "Communications Corporate"

        ' Partial class; method to apply to customer communications; filtered on customer

        ''' <summary>
        ''' fill the corporate/company communication from the cus_communication table
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub FillCommunicationsCorporateData()
            Dim oSelect As New DataAccess.SelectRequest ' SelectRequest object for the query
            Dim oData As DataSet = Nothing ' dataset for holding the data
            Dim oNewRow As DataRow = Nothing ' new row to insert into the new datatable
            Dim oOldRow As DataRow = Nothing ' row from the original datatable
            Dim oColumn As DataColumn = Nothing ' current column for the where clauses of the original table

            Try 'catch any unexpected exceptions

                ' setup the primary key record instance for the query request
                With oSelect
                    .AddColumn("cus_communication.*") ' all columns of the datatable
                    .AddTable("cus_communication") ' MAIN table is the first table added
                    .AddTable("cus_relationship") ' add the customer relationship
                    ' The communications belong to the related customer, the employer, and not to
                    ' this customer. There is no end-date condition here, so ended primary
                    ' employments still match.
                    .AddCondition("cus_communication.master_customer_id=cus_relationship.related_master_customer_id")  ' first the where conditions for the data join
                    .AddCondition("cus_communication.sub_customer_id=cus_relationship.related_sub_customer_id")
                    .AddCondition("cus_relationship.primary_employer_flag='Y'")
                    .AddCondition("cus_relationship.relationship_type = 'Employment'")
                    .AddCondition("cus_relationship.reciprocal_code = 'Employer'")
                    .AddCondition("cus_relationship.master_customer_id=" & Functions.QuoteString(MasterCustomerId))    ' then apply the primary key record restrictions
                    .AddCondition("cus_relationship.sub_customer_id=" & SubCustomerId.ToString)
                End With

                ' get the data
                oData = ReturnDataTableQuery(oSelect) ' apply the where conditions and the ordering

                ' A new collection is taken on every call, replacing any earlier one.
                Me._CommunicationsCorporate = DirectCast(Me.GetCollection(Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunications"), Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)


                ' fill the CustomerCommunications data with the data
                With oData
                    ' No rows or an unexpected table count leaves the collection empty.
                    If .Tables.Count = 1 AndAlso .Tables(0).Rows.Count > 0 Then
                        ' have data - only have one table
                        For Each oOldRow In oData.Tables(0).Rows    ' iterate through all the rows of data in the original datatable
                            oNewRow = Me._CommunicationsCorporate.Table.NewRow  ' create a new row in the memory table
                            For Each oColumn In oData.Tables(0).Columns ' assign each of the column values from Original to memory table
                                oNewRow.Item(oColumn.ColumnName) = oOldRow.Item(oColumn.ColumnName)
                            Next ' for each column in the original data
                            Me._CommunicationsCorporate.Table.Rows.Add(oNewRow)
                            oNewRow.AcceptChanges() ' a stored record, not a new one
                            Me._CommunicationsCorporate.FillList(New DataRow() {oNewRow}, True) ' add this record to the internal database collection
                        Next ' for each row all the query selections on whole company for this individual
                    End If ' root records have data to fill from
                End With ' oData

            Catch ex As Exception
                Throw ex
            Finally
                If oData IsNot Nothing Then
                    With oData
                        ' Cleared before disposal so the rows are released as well.
                        .Clear() ' reset it
                        .Dispose() ' and destroy it
                    End With ' oData
                End If ' if memory structure allocated
                oData = Nothing
                oSelect = Nothing
            End Try ' exception handling

        End Sub


#End Region

#Region "Communication History Deleted Property"
        ''' <summary>
        ''' The history of deleted communications (phone, email, ...) of this customer
        ''' </summary>
        ''' <value></value>
        ''' <returns>CustomerCommunicationHistories collection</returns>
        ''' <remarks>history records whose communication no longer exists</remarks>
        Public Overrides ReadOnly Property DeletedCommHistories() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories
            Get
                ' fill when not yet filled
                If Me._DeletedCommHistories Is Nothing OrElse Not Me._DeletedCommHistories.IsFilled Then
                    ' Upper bound 3 gives four sort keys.
                    Dim osortorders(3) As ISortPropertyInfo
                    osortorders(0) = New SortPropertyInfo("CommLocationCode")
                    osortorders(1) = New SortPropertyInfo("CommTypeCode")
                    osortorders(2) = New SortPropertyInfo("OldFormattedPhoneAddress")
                    osortorders(3) = New SortPropertyInfo("NewFormattedPhoneAddress")
                    Me._DeletedCommHistories = DirectCast(Me.GetCollection(Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunicationHistories"), Global.CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories)
                    With Me._DeletedCommHistories
                        ' filter just to chosen contact
                        With .Filter
                            ' The master id is quoted as a string and the sub id is numeric.
                            .Add(New FilterItem("MASTER_CUSTOMER_ID = " & Functions.QuoteString(Me.MasterCustomerId)))
                            .Add(New FilterItem("SUB_CUSTOMER_ID = " & Me.SubCustomerId.ToString))
                            ' This raw SQL refers to CUS_COMM_HISTORY by name, so it depends on
                            ' the collection querying that table unaliased. It keeps history rows
                            ' whose type and location no longer exist as a current communication
                            ' of the same customer.
                            .Add(New FilterItem(" NOT EXISTS (" &
                                                " SELECT 1 FROM " &
                                                " CUS_COMMUNICATION CC" &
                                                " WHERE " &
                                                " CC.MASTER_CUSTOMER_ID = CUS_COMM_HISTORY.MASTER_CUSTOMER_ID AND" &
                                                " CC.SUB_CUSTOMER_ID = CUS_COMM_HISTORY.SUB_CUSTOMER_ID AND" &
                                                " CC.COMM_TYPE_CODE = CUS_COMM_HISTORY.COMM_TYPE_CODE AND" &
                                                " CC.COMM_LOCATION_CODE = CUS_COMM_HISTORY.COMM_LOCATION_CODE" &
                                                " ) "))
                        End With ' filter
                        .Sort(osortorders)
                        .Fill()
                        .Sort(osortorders)
                    End With
                End If
                Return Me._DeletedCommHistories
            End Get
        End Property
#End Region

#Region "Primary Employer Properties"

        ''' <summary>
        ''' Full customer data for the primary employer in the relationships table
        ''' </summary>
        ''' <value></value>
        ''' <returns>ICustomer</returns>
        ''' <remarks>Uses the employment relationship with the employer reciprocal code</remarks>
        Public Overrides ReadOnly Property PrimaryEmployer() As Global.CALNENIX.API.CustomerInfo.ICustomer
            Get
                ' PrimaryEmployer and ParentCompany share one filled flag and one fill. That fill
                ' sets only the one that fits the record type, so the other stays Nothing. The
                ' flag is set after the fill, so a fill that throws is retried on the next read.
                If Not Me._boolPrimaryEmployerFilled Then
                    Me.FillPrimaryEmployerData(False)
                    Me._boolPrimaryEmployerFilled = True
                End If
                Return Me._PrimaryEmployer
            End Get
        End Property

        ''' <summary>
        ''' Full customer data for the parent company (corporation) for the subsidiary, business.
        ''' </summary>
        ''' <value></value>
        ''' <returns>ICustomer</returns>
        ''' <remarks>Uses the corporate relationship with the parent reciprocal code</remarks>
        Public Overrides ReadOnly Property ParentCompany() As Global.CALNENIX.API.CustomerInfo.ICustomer
            Get
                If Not Me._boolPrimaryEmployerFilled Then
                    Me.FillPrimaryEmployerData(False)
                    Me._boolPrimaryEmployerFilled = True
                End If
                Return Me._ParentCompany
            End Get
        End Property

        ''' <summary>
        ''' Full customer data for the Matching Gift Plan employers in the relationships table
        ''' </summary>
        ''' <value></value>
        ''' <returns>ICustomer</returns>
        ''' <remarks>Uses the employment relationship with the employee relationship code</remarks>
        Public Overrides ReadOnly Property MatchingGiftPlanPrimaryEmployer() As Global.CALNENIX.API.CustomerInfo.ICustomer
            Get
                ' Has its own flag because the matching gift plan fill is a separate query from
                ' the employer or parent fill.
                If Not Me._boolMatchingGiftPlanPrimaryEmployerFilled Then
                    Me.FillPrimaryEmployerData(True)
                    Me._boolMatchingGiftPlanPrimaryEmployerFilled = True
                End If
                Return Me._MatchingGiftPlanPrimaryEmployer
            End Get
        End Property

        ''' <summary>
        ''' Fill data on the primary employer
        ''' </summary>
        ''' <param name="IsMatchingGiftPlan">Populate the matching gift plan primary employer of this customer</param>
        ''' <remarks></remarks>
        Private Sub FillPrimaryEmployerData(ByVal IsMatchingGiftPlan As Boolean)
            Dim oSelect As DataAccess.SelectRequest = Nothing 'SelectRequest object for the query
            Dim oData As DataSet = Nothing ' dataset for the query
            Dim oOldRow As DataRow = Nothing ' row from the original datatable
            Dim oCustomer As ICustomer = Nothing ' customer business object
            Dim oColumn As DataColumn = Nothing ' current column for the where clauses of the original table
            Dim oNewRow As DataRow = Nothing ' new row to insert into the new datatable
            Dim oCustomers As ICustomers = Nothing ' collection of customers from the datatable row primary keys

            Try

                ' The matching gift plan query is built whatever the record type. Otherwise "I"
                ' looks for the employer and "C" for the corporate parent. Any other record type
                ' builds no query and leaves all three results Nothing.
                If IsMatchingGiftPlan Then
                    ' First setup the primary key record instance for the query request
                    oSelect = New DataAccess.SelectRequest ' SelectRequest object for the query
                    With oSelect
                        .AddColumn("customer.*") ' all columns of the datatable
                        .AddTable("customer") ' MAIN table is the first table added
                        .AddTable("cus_relationship") ' add the customer relationship
                        .AddCondition("customer.master_customer_id=cus_relationship.related_master_customer_id")  ' first the where conditions for the data join
                        .AddCondition("customer.sub_customer_id=cus_relationship.related_sub_customer_id")
                        .AddCondition("cus_relationship.primary_employer_flag='Y'")
                        .AddCondition("cus_relationship.relationship_type = 'Employment'")
                        ' The matching gift plan matches on relationship_code 'Employee', while
                        ' the individual branch matches on reciprocal_code 'Employer'.
                        .AddCondition("cus_relationship.relationship_code = 'Employee'")
                        .AddCondition("cus_relationship.master_customer_id=" & Functions.QuoteString(MasterCustomerId))    ' then apply the primary key record restrictions
                        .AddCondition("cus_relationship.sub_customer_id=" & SubCustomerId.ToString)
                        ' A relationship counts while its end date is today or later on the
                        ' server, or empty. One ending today still matches. The date is quoted in
                        ' the invariant format so it does not depend on the server culture.
                        .AddCondition(" ( CUS_RELATIONSHIP.END_DATE >= " & Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime.Date)) & " OR CUS_RELATIONSHIP.END_DATE IS NULL )")
                    End With
                ElseIf Utilities.StringsEqual(RecordType, "I") Then
                    ' First setup the primary key record instance for the query request
                    oSelect = New DataAccess.SelectRequest ' SelectRequest object for the query
                    With oSelect
                        .AddColumn("customer.*") ' all columns of the datatable
                        .AddTable("customer") ' MAIN table is the first table added
                        .AddTable("cus_relationship") ' add the customer relationship
                        .AddCondition("customer.master_customer_id=cus_relationship.related_master_customer_id")  ' first the where conditions for the data join
                        .AddCondition("customer.sub_customer_id=cus_relationship.related_sub_customer_id")
                        .AddCondition("cus_relationship.primary_employer_flag='Y'")
                        .AddCondition("cus_relationship.relationship_type = 'Employment'")
                        .AddCondition("cus_relationship.reciprocal_code = 'Employer'")
                        .AddCondition("cus_relationship.master_customer_id=" & Functions.QuoteString(MasterCustomerId))    ' then apply the primary key record restrictions
                        .AddCondition("cus_relationship.sub_customer_id=" & SubCustomerId.ToString)
                        .AddCondition(" ( CUS_RELATIONSHIP.END_DATE >= " & Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime.Date)) & " OR CUS_RELATIONSHIP.END_DATE IS NULL )")
                    End With
                ElseIf Utilities.StringsEqual(RecordType, "C") Then ' 'I' for individual 'C' for company record type
                    ' First setup the primary key record instance for the query request
                    oSelect = New DataAccess.SelectRequest ' SelectRequest object for the query
                    With oSelect
                        .AddColumn("customer.*") ' all columns of the datatable
                        .AddTable("customer") ' MAIN table is the first table added
                        .AddTable("cus_relationship") ' add the customer relationship
                        .AddCondition("customer.master_customer_id=cus_relationship.related_master_customer_id")  ' first the where conditions for the data join
                        .AddCondition("customer.sub_customer_id=cus_relationship.related_sub_customer_id")
                        ' The parent company needs no primary_employer_flag, only an active
                        ' CORPORATE relationship of this company as SUBSIDIARY with reciprocal
                        ' PARENT.
                        .AddCondition("cus_relationship.relationship_type = 'CORPORATE'")
                        .AddCondition("cus_relationship.RELATIONSHIP_CODE = 'SUBSIDIARY'")
                        .AddCondition("cus_relationship.reciprocal_code = 'PARENT'")
                        .AddCondition("cus_relationship.master_customer_id=" & Functions.QuoteString(MasterCustomerId))    ' then apply the primary key record restrictions
                        .AddCondition("cus_relationship.sub_customer_id=" & SubCustomerId.ToString)
                        .AddCondition(" ( CUS_RELATIONSHIP.END_DATE >= " & Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime.Date)) & " OR CUS_RELATIONSHIP.END_DATE IS NULL )")
                    End With
                End If

                If oSelect IsNot Nothing Then
                    oData = Me.ReturnDataTableQuery(oSelect) ' HARD-CODED WHERE-CLAUSE SQL!


                    ' use the info as the metadata for a business object
                    With oData
                        If .Tables.Count = 1 AndAlso .Tables(0).Rows.Count > 0 Then
                            ' have data - only have one table
                            oOldRow = oData.Tables(0).Rows(0) ' get the row from the original query datatable
                            oNewRow = oOldRow.Table.NewRow  ' create a new row in the memory table
                            For Each oColumn In oData.Tables(0).Columns ' assign each of the column values from Original to memory table
                                oNewRow.Item(oColumn.ColumnName) = oOldRow.Item(oColumn.ColumnName)
                            Next ' for each column in the original data
                            ' first fill the collection that contains the only our one object
                            oCustomers = DirectCast(Me.GetCollection(Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers"), Global.CALNENIX.API.CustomerInfo.ICustomers)
                            With oCustomers
                                ' filter before the fill
                                With .Filter
                                    .Add("MasterCustomerId", CStr(oNewRow.Item("MASTER_CUSTOMER_ID")))
                                    .Add("SubCustomerId", CStr(oNewRow.Item("SUB_CUSTOMER_ID")))
                                End With ' customer filter
                                .Fill()
                                If .Count > 0 Then
                                    If IsMatchingGiftPlan Then
                                        Me._MatchingGiftPlanPrimaryEmployer = oCustomers.Item(0)
                                    Else
                                        ' Only "I" and "C" build a non-gift query, so the Else
                                        ' branch here is reached only for company records.
                                        If Utilities.StringsEqual(RecordType, "I") Then
                                            Me._PrimaryEmployer = oCustomers.Item(0)
                                        Else
                                            Me._ParentCompany = oCustomers.Item(0)
                                        End If
                                    End If

                                End If
                            End With
                        End If
                    End With
                End If

            Catch ex As Exception
                Throw ex
            Finally
                ' Disposed in Finally so the dataset is released even when the query or the copy
                ' throws.
                If oData IsNot Nothing Then
                    oData.Dispose() ' destroy the dataset
                End If
                oData = Nothing
                oSelect = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' True if the customer has current memberships
        ''' </summary>
        ''' <value></value>
        ''' <returns>boolean flag of yes if there are current memberships</returns>
        ''' <remarks>comes from the current memberships</remarks>
        Public Overrides ReadOnly Property IsMemberFlag() As Boolean
            Get
                ' The answer depends only on whether any current membership exists; an empty list
                ' gives False.
                If Not _boolIsMemberFlagFilled Then
                    _IsMemberFlag = MembershipsCurrent.Count > 0
                End If
                Return Me._IsMemberFlag
            End Get
        End Property

#End Region

#Region "Active Orders with Balance Due Property"
        ''' <summary>
        ''' The collection of the orders of this customer with a balance due
        ''' </summary>
        ''' <value></value>
        ''' <returns>OrderMaster collection</returns>
        ''' <remarks>orders with a balance greater than zero, sorted by order number</remarks>
        Public Overrides ReadOnly Property OrdersWithBalances() As IOrderMasters
            Get
                Dim olist As Global.CALNENIX.API.OrderInfo.IOrderMasters = MyBase.OrdersWithBalances
                Dim oNewList As Global.CALNENIX.API.OrderInfo.IOrderMasters = DirectCast(Me.GetCollection(Global.CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), Global.CALNENIX.API.OrderInfo.IOrderMasters)
                For Each orderMaster As Global.CALNENIX.API.OrderInfo.IOrderMaster In olist
                    ' Only strictly positive balances are kept, so zero and credit balances are
                    ' left out. The base collection itself is left unchanged.
                    If orderMaster.OrderBalance > 0 Then
                        oNewList.Add(orderMaster)
                    End If
                Next
                ' Sorted only after filtering, so the order is by order number whatever order the
                ' base collection had.
                oNewList.Sort("OrderNumber")
                Return oNewList
            End Get
        End Property
#End Region

#Region "Annual Income Range Code Overrides"

        Public Overrides Property AnnualIncomeRangeCode() As ICode
            Get
                Return MyBase.AnnualIncomeRangeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.AnnualIncomeRangeCode = value
                ' Checked after the value is stored, using the string form of the new value.
                ValidateIsColumnSettableForRecordType(C_ANNUAL_INCOME_RANGE_CODE, AnnualIncomeRangeCodeString)
            End Set
        End Property

#End Region

#Region "Bill Primary Account Flag Overrides"

        Public Overrides Property BillPrimaryAccountFlag() As Boolean
            Get
                Return MyBase.BillPrimaryAccountFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.BillPrimaryAccountFlag = value
                ' Setting False is never validated; only turning the flag on is checked against
                ' the record type.
                If value Then
                    ValidateIsColumnSettableForRecordType(C_BILL_PRIMARY_ACCOUNT_FLAG,
                        CStr(BillPrimaryAccountFlag))
                End If
            End Set
        End Property

#End Region

#Region "Ethnicity Overrides"

        Public Overrides Property EthnicityCode() As ICode
            Get
                Return MyBase.EthnicityCode
            End Get
            Set(ByVal value As ICode)
                MyBase.EthnicityCode = value
                ValidateIsColumnSettableForRecordType(C_ETHNICITY_CODE, EthnicityCodeString)
            End Set
        End Property

#End Region

#Region "Gender Code Overrides"

        Public Overrides Property GenderCode() As ICode
            Get
                Return MyBase.GenderCode
            End Get
            Set(ByVal value As ICode)
                MyBase.GenderCode = value
                ' Recomputed after the base value is stored so the salutation uses the new gender
                ' code.
                ComputeFormalSalutation()
                ValidateIsColumnSettableForRecordType(C_GENDER_CODE, GenderCodeString)
            End Set
        End Property

#End Region

#Region "MaritalStatusCode Overrides"

        Public Overrides Property MaritalStatusCode() As ICode
            Get
                Return MyBase.MaritalStatusCode
            End Get
            Set(ByVal value As ICode)
                MyBase.MaritalStatusCode = value
                ' Recomputed after the base value is stored so the salutation uses the new marital
                ' status.
                ComputeFormalSalutation()
            End Set
        End Property

#End Region

#Region "Job Function Code Overrides"

        Public Overrides Property JobFunctionCode() As ICode
            Get
                Return MyBase.JobFunctionCode
            End Get
            Set(ByVal value As ICode)
                MyBase.JobFunctionCode = value
                ValidateIsColumnSettableForRecordType(C_JOB_FUNCTION_CODE, JobFunctionCodeString)
            End Set
        End Property

#End Region

#Region "Revenue Range Code Overrides"

        Public Overrides Property RevenueRangeCode() As ICode
            Get
                Return MyBase.RevenueRangeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.RevenueRangeCode = value
                ValidateIsColumnSettableForRecordType(
                    C_REVENUE_RANGE_CODE, RevenueRangeCodeString)
            End Set
        End Property

#End Region

#Region "Staff Range Code Overrides"

        Public Overrides Property StaffRangeCode() As ICode
            Get
                Return MyBase.StaffRangeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.StaffRangeCode = value
                ValidateIsColumnSettableForRecordType(C_STAFF_RANGE_CODE, StaffRangeCodeString)

            End Set
        End Property

#End Region

#Region "Tax Exempt ID Overrides"

        Public Overrides Property TaxExemptId() As String
            Get
                Return MyBase.TaxExemptId
            End Get
            Set(ByVal value As String)
                MyBase.TaxExemptId = value
                ValidateIsColumnSettableForRecordType(C_TAX_EXEMPT_ID, TaxExemptId)
            End Set
        End Property

#End Region

#Region "VAT ID Overrides"

        Public Overrides Property VATId() As String
            Get
                Return MyBase.VATId
            End Get
            Set(ByVal value As String)
                MyBase.VATId = value
                ValidateIsColumnSettableForRecordType(C_VAT_ID, VATId)
            End Set
        End Property

#End Region

#Region "Nickname Overrides"

        Public Overrides Property Nickname() As String
            Get
                Return MyBase.Nickname
            End Get
            Set(ByVal value As String)
                MyBase.Nickname = value
                ValidateIsColumnSettableForRecordType(C_NICKNAME, Nickname)
            End Set
        End Property

        ''' <summary>
        ''' true if the nick name is the same as the first name
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property IsNickNameSameAsFirstName() As Boolean
            Get
                Return Utilities.StringsEqual(Nickname, FirstName)
            End Get
        End Property

#End Region


#Region "Purchase Analysis Property"
        ''' <summary>
        ''' sum of products and sum of purchases by division
        ''' </summary>
        ''' <value></value>
        ''' <returns>bdo PurchaseAnaylsis </returns>
        ''' <remarks><list>
        ''' <item>DATABASE collection created on demand by id</item>
        ''' </list></remarks>
        Public Overrides ReadOnly Property CustomerPurchaseAnalysis() As Global.CALNENIX.API.Core.IPurchaseAnalysis
            Get
                ' "CUS" is used for an advertising customer and "AGN" for an agency only. With
                ' neither, the result stays Nothing and is checked again on the next read.
                If Me._oCustomerPurchaseAnalysis Is Nothing Then
                    If AdvertisingCustomer IsNot Nothing Then
                        _oCustomerPurchaseAnalysis = New AdvertisingInfo.PurchaseAnalysis(MasterCustomerId, SubCustomerId, "CUS")
                    Else
                        If AdvertisingCustomer Is Nothing AndAlso AdvertisingAgencyCustomer IsNot Nothing Then
                            _oCustomerPurchaseAnalysis = New AdvertisingInfo.PurchaseAnalysis(MasterCustomerId, SubCustomerId, "AGN")
                        End If
                    End If
                End If ' nothing allocated
                Return Me._oCustomerPurchaseAnalysis
            End Get
        End Property
#End Region

#Region "UnsubscribedOptions Property"
        ''' <summary>
        ''' collection of unsubscribed options for a customer
        ''' </summary>
        ''' <value>BPO collection </value>
        ''' <returns>the UnSubscribedOptionsList collection of CustomerUnSubscribedOption</returns>
        ''' <remarks></remarks>
        Public Overrides Property UnsubscribedOptions() As Global.CALNENIX.API.Core.IUnSubscribedOptionsList
            Get
                ' A non-empty OptionType that differs from the previous one refills the list
                ' filtered to that type. _OldOptionType changes only in the OptionType setter, so
                ' every read while the two differ refills again.
                If Not String.IsNullOrEmpty(OptionType) AndAlso Not Utilities.StringsEqual(OptionType, _OldOptionType) Then
                    ' is a selection of types of mailing on this page
                    _oUnsubscribedOptionsList = New UnSubscribedOptionsList ' unsubscribed options list
                    _oUnsubscribedOptionsList.Fill(MasterCustomerId, SubCustomerId, OptionType) ' get mailing types selection list
                End If ' selection or no changes detected

                ' The full unfiltered list is loaded when OptionType has just been cleared or when
                ' no list exists yet.
                If (String.IsNullOrEmpty(OptionType) AndAlso Not Utilities.StringsEqual(OptionType, _OldOptionType)) OrElse _oUnsubscribedOptionsList Is Nothing Then
                    _oUnsubscribedOptionsList = New UnSubscribedOptionsList ' unsubscribed options list
                    _oUnsubscribedOptionsList.Fill(MasterCustomerId, Me.SubCustomerId)
                End If ' selection cleared or not yet filled
                Return _oUnsubscribedOptionsList
            End Get
            Set(value As Global.CALNENIX.API.Core.IUnSubscribedOptionsList)
                ' A list set here can still be replaced by a refill on the next read while
                ' OptionType differs from the previous value.
                _oUnsubscribedOptionsList = value
            End Set
        End Property
#End Region

#Region "Option Type Property Override"
        Public Overrides Property OptionType As String
            Get
                Return MyBase.OptionType
            End Get
            Set(value As String)
                ' The previous value is kept before the overwrite so the UnsubscribedOptions
                ' getter can detect a change. Example: setting "A" then "B" leaves the old value
                ' "A". Setting "B" twice leaves old and new both "B".
                _OldOptionType = MyBase.OptionType
                MyBase.OptionType = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' This property specifies if this committee has a committee structure enforced on it. Turning the enforcement on for a modified committee
        ''' is refused when the positions or the number of members per position of the current members do not fit the current committee structure.
        ''' </summary>
        Public Overrides Property EnforceCommitteeStructureFlag() As Boolean
            Get
                Return MyBase.EnforceCommitteeStructureFlag
            End Get
            Set(ByVal Value As Boolean)
                ' Read before the base assignment so the cache clear below compares the old value
                ' with the new one.
                Dim bOriginalValue As Boolean = MyBase.EnforceCommitteeStructureFlag
                ' The new value must be stored before the two checks below run. Both return True
                ' at once while the flag is off, so checking first would always pass.
                MyBase.EnforceCommitteeStructureFlag = Value

                If bOriginalValue <> Value Then
                    ' Cleared only on an actual change, so setting the same value again keeps the
                    ' cached position codes.
                    App.CodeCache.Clear("CommitteePositionCode")
                End If
                Dim cannotChangeEnforceStructureFlag As Boolean = False
                ' Only the change from "N" to True on an existing record is checked, using the
                ' value as first loaded rather than the previous set. New records and turning the
                ' flag off are never blocked. Assert is still called on every set, with False when
                ' no check applied.
                If Me.ObjectState = BusinessObjectState.Modify AndAlso Me.GetOriginalPropertyValue("EnforceCommitteeStructureFlag") = "N" And Me.EnforceCommitteeStructureFlag Then
                    If Not Me.IsMemberPositionAllowedInStructure() OrElse Not Me.AreNoOfCommitteeMembersPerPositionValid() Then
                        cannotChangeEnforceStructureFlag = True
                    End If
                End If
                CannotChangeCommitteeEnforceFlag.Assert(cannotChangeEnforceStructureFlag, Me)
            End Set
        End Property

        Private Function IsMemberPositionAllowedInStructure() As Boolean
            If Not Me.EnforceCommitteeStructureFlag Then Return True
            Dim CurrentCommitteeMasterStructure As ICommitteeStructureMaster = CommitteeStructureMasters.GetCurrentCommitteeStructure(MasterCustomerId, SubCustomerId)
            Dim committeestructuredetails As ICommitteeStructureDetails = Nothing
            If CurrentCommitteeMasterStructure IsNot Nothing Then committeestructuredetails = CurrentCommitteeMasterStructure.Details
            ' With no current structure, or a structure with no detail rows, every position is
            ' allowed.
            If committeestructuredetails IsNot Nothing AndAlso committeestructuredetails.Count > 0 Then
                For Each member As ICommitteeMember In CommitteeMembers
                    ' A member counts only when active today on the server date: begun on or
                    ' before today, and with no end date (MinValue) or an end date of today or
                    ' later. Example: on 10 March, a member ending 10 March counts and one ending
                    ' 9 March does not.
                    If member.BeginDate.Date <= App.ServerDateTime.Date AndAlso
                       ((member.EndDate.Date = DateTime.MinValue) OrElse member.EndDate.Date >= App.ServerDateTime.Date) Then
                        ' Any detail row with the member's position code is enough. The number of
                        ' members per position is checked separately.
                        Dim searchresult As IBusinessObject() = DirectCast(committeestructuredetails, IBusinessObjectCollection).FindAll("PositionCode", member.PositionCodeString)
                        If searchresult Is Nothing OrElse searchresult.Length = 0 Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        End Function

        Private Function AreNoOfCommitteeMembersPerPositionValid() As Boolean
            If Not Me.EnforceCommitteeStructureFlag Then Return True
            Dim CurrentCommitteeMasterStructure As ICommitteeStructureMaster = CommitteeStructureMasters.GetCurrentCommitteeStructure(MasterCustomerId, SubCustomerId)
            ' With no current structure there is nothing to exceed, so the counts are valid.
            If CurrentCommitteeMasterStructure IsNot Nothing Then
                With CurrentCommitteeMasterStructure
                    If .Details IsNot Nothing Then
                        For i As Integer = 0 To .Details.Count - 1
                            ' Equal to the limit is allowed. Example: NumberOfMembers 3 with 3
                            ' current members passes, and with 4 it fails.
                            If .Details.Item(i).CurrentCommitteeMemberCountForPosition > .Details.Item(i).NumberOfMembers Then
                                Return False
                            End If
                        Next
                    End If
                End With
            End If
            Return True
        End Function

#Region "ListCode Overrides"

        Public Overrides Property ListCode() As String
            Get
                Return MyBase.ListCode
            End Get
            Set(ByVal value As String)
                MyBase.ListCode = value
                ' Whether OriginalSourceCode is read-only is re-evaluated whenever the list code
                ' changes.
                SetOriginalSourceCodeReadOnly()
            End Set
        End Property

#End Region

#Region "OriginalSourceCode Overrides"

        Public Overrides Property OriginalSourceCode() As ICode
            Get
                Return MyBase.OriginalSourceCode
            End Get
            Set(ByVal value As ICode)
                MyBase.OriginalSourceCode = value
                ' Re-evaluated on every set of the source code itself, after the new value is
                ' stored.
                SetOriginalSourceCodeReadOnly()
            End Set
        End Property


#End Region

#Region "BillToCustomer Overrides"
        ''' <summary>
        ''' Returns the customer record where we might have to send any bills. 
        ''' What defines the BillToCustomer is different in the US and Global version. We have two flags. 
        ''' 1. BillPrimaryEmployerFlag -- indicates that the bills should go to the primary employer
        ''' 2. BillPrimaryAccountFlag -- indicates that we need to send a bill to the sponsor
        ''' 
        ''' We might have to expand this list based on the flags we decide to support
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property BillToCustomer() As Global.CALNENIX.API.CustomerInfo.ICustomer
            Get
                ' Cached once set, so changing the billing flags afterwards does not change the
                ' result on this instance.
                If _BillToCustomer Is Nothing Then
                    ' A sub-customer billed to its primary account is billed to the parent record,
                    ' which has the same master id and sub id 0. If no parent is found the result
                    ' is Nothing, and the next read computes it again.
                    If Me.BillPrimaryAccountFlag AndAlso Me.SubCustomerId > 0 Then
                        _BillToCustomer = Me.ParentCustomer
                    ElseIf Me.BillPrimaryEmployerFlag AndAlso Me.SubCustomerId = 0 Then
                        If Me.PrimaryEmployer Is Nothing Then
                            _BillToCustomer = Me
                        Else
                            _BillToCustomer = Me.PrimaryEmployer
                        End If
                    Else
                        _BillToCustomer = Me
                    End If
                End If
                Return _BillToCustomer
            End Get
        End Property

#End Region

#Region "GetBestPriceForProduct"
        ''' <summary>
        ''' Get the best price for the given product and parent code
        ''' </summary>
        ''' <param name="ParentProduct">Expects a valid parent product</param>
        ''' <param name="ProductCode">Expects a valid product code</param>
        ''' <param name="Currency">Expects a valid currency</param>
        ''' <param name="IsForWeb"></param>
        ''' <returns>Price if found otherwise -1</returns>
        ''' <remarks>This method helps calculate the price of a product item which has not yet been added to the order item collection.</remarks>
        Public Overrides Function GetBestPriceForProduct(ByVal ParentProduct As String, ByVal ProductCode As String, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
            ' -1 is returned when the product is not found uniquely or no rate structure has a
            ' price. The package path returns whatever GetPackagePrice gives.
            Dim price As Decimal = -1
            Dim i As Integer

            Dim RateStructures As ArrayList
            Dim ods As OrderDefaultStructure

            Dim CustomerProductPricing As IProductPricing = Nothing
            Dim Product As IProduct

            Dim Products As IProducts
            Products = DirectCast(Me.GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), IProducts)
            Products.Filter.Add("ParentProduct", ParentProduct)
            Products.Filter.Add("ProductCode", ProductCode)
            Products.Fill()

            Dim invalidParamsIssueKey As String = InvalidParameterIssue.GetKey(Me)
            ' Exactly one product must match the parent and product code. On success, an earlier
            ' invalid-parameter issue for this customer is cleared.
            If Products.Count = 1 Then
                If ValidationIssues.Contains(invalidParamsIssueKey) Then
                    ValidationIssues.Remove(invalidParamsIssueKey)
                End If
                Product = Products(0)
                ods = New OrderDefaultStructure
                ' The bill-to customer's ids are passed as well, so the rate structures can depend
                ' on who pays.
                RateStructures = ods.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.MasterCustomerId, Me.SubCustomerId, Me.BillToCustomer.MasterCustomerId, Me.BillToCustomer.SubCustomerId)
                If Utilities.StringsEqual(Product.ProductTypeCodeString, "P") Then ' Package 
                    price = Me.GetPackagePrice(Product, Currency, IsForWeb)
                Else ' other types 
                    ' Rate structures are tried in the order returned, and the first one with a
                    ' price for today's server date and the currency wins. Example: with [A, B], A
                    ' has no price and B has 50, so the result is 50.
                    For i = 0 To RateStructures.Count - 1
                        CustomerProductPricing = Product.PricingList.GetPrice(RateStructures(i).ToString, App.ServerDateTime.Date, Currency, IsForWeb)
                        If CustomerProductPricing IsNot Nothing Then
                            price = CustomerProductPricing.Price
                            Exit For
                        End If
                    Next
                End If

            Else
                ' Zero or several matches raise an InvalidParameterIssue named
                ' "ParentProduct-ProductCode". If it has already been responded to, it is removed
                ' again at once.
                ValidationIssues.Add(New InvalidParameterIssue(Me, ParentProduct & "-" & ProductCode, "GetBestPriceForProduct"))
                If ValidationIssues.Item(invalidParamsIssueKey).Responded Then
                    ValidationIssues.Remove(invalidParamsIssueKey)
                End If
            End If
            Return price
        End Function

#End Region

#Region "CanPurchaseMemberProducts"
        Public Overrides ReadOnly Property CanPurchaseMemberProducts() As Boolean
            Get
                ' Return the value if it is already determined 
                If Not _IsCustomerQualifiesForMemberProductsDetermined Then
                    Dim i As Integer
                    Dim od As OrderDefaultStructure = New OrderDefaultStructure
                    Dim CustomerRateStructures As IRateStructures = CachedApplicationData.ApplicationDataCache.RateStructures(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                    Dim RateStructures As ArrayList = od.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.MasterCustomerId, Me.SubCustomerId, Me.BillToCustomer.MasterCustomerId, Me.BillToCustomer.SubCustomerId)
                    Dim RateStructure As IRateStructure

                    ' The first rate structure that allows member products decides. If none does,
                    ' the result keeps its current value, which stays False unless set elsewhere.
                    For i = 0 To RateStructures.Count - 1
                        ' Codes not found in the cached rate structures for this org and unit are
                        ' skipped.
                        RateStructure = DirectCast(CustomerRateStructures.FindObject("Ratestructure", RateStructures.Item(i).ToString), IRateStructure)
                        If RateStructure IsNot Nothing AndAlso RateStructure.CanPurchaseMemberProductsFlag Then
                            _CanPurchaseMemberProducts = True
                            Exit For
                        End If
                    Next i
                    ' Set after the loop so the answer is worked out once per instance.
                    _IsCustomerQualifiesForMemberProductsDetermined = True
                End If
                Return _CanPurchaseMemberProducts
            End Get

        End Property
#End Region

#Region "Parent Customer Overrides"
        ''' <summary>
        ''' if sub-customer the fill parent information, otherwise return nothing
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ParentCustomer() As Global.CALNENIX.API.CustomerInfo.ICustomer
            Get
                ' Sub id 0 means this record is itself the parent, so there is no query.
                If Me.SubCustomerId = 0 Then
                    Return Nothing
                ElseIf Not _boolParentCustomerFilled Then
                    ' only select this customer if a subcustomer since the id is the parent number 
                    _boolParentCustomerFilled = True
                    Dim oCustomers As ICustomers = DirectCast(Me.GetCollection(Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers"), Global.CALNENIX.API.CustomerInfo.ICustomers)
                    oCustomers.Fill(Me.MasterCustomerId, 0)
                    ' Exactly one match is required; with none the result stays Nothing.
                    If oCustomers.Count = 1 Then
                        _ParentCustomer = oCustomers(0)
                    End If
                End If ' subcustomer
                Return _ParentCustomer
            End Get
        End Property

#End Region

#Region "Address related Properties "

        'For BO Migration 
        Private Sub RefillAddressDetailFromDataBase()
            AddressDetails.Fill(False, True, False)
        End Sub

        'For BO Migration 
        Public Overrides ReadOnly Property PrimaryAddress() As Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                ' If no address with priority 0 is loaded, the details are reloaded from the
                ' database and searched again. The result is still Nothing when none exists, and
                ' each such read reloads again.
                If AddressDetails.FindObject("PrioritySeq", 0) Is Nothing Then
                    RefillAddressDetailFromDataBase()
                End If
                Return AddressDetails.FindObject("PrioritySeq", 0)
            End Get
        End Property

        'For BO Migration 
        Public Overrides ReadOnly Property DefaultBillingAddress() As Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                ' Same reload-and-search-again rule as the primary address, for the bill-to
                ' address.
                If AddressDetails.FindObject("BillToFlag", True) Is Nothing Then
                    RefillAddressDetailFromDataBase()
                End If
                Return AddressDetails.FindObject("BillToFlag", True)
            End Get
        End Property

        'For BO Migration 
        Public Overrides ReadOnly Property DefaultShippingAddress() As Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                ' Same reload-and-search-again rule as the primary address, for the ship-to
                ' address.
                If AddressDetails.FindObject("ShipToFlag", True) Is Nothing Then
                    RefillAddressDetailFromDataBase()
                End If
                Return AddressDetails.FindObject("ShipToFlag", True)
            End Get
        End Property

#End Region


#End Region

    End Class

End Namespace

' Extends the generated customer collection with hand-written behaviour for duplicate matching,
' sub-customer creation, single sign-on (SSO) account handling and org-unit segmentation. Two SSO
' flags per customer are kept across serialization: GetObjectData writes them as comma-joined
' lists in Items order, and the serialization constructor reads them back by position.
' SSODeleteDuplicateCustomers gathers duplicate rows, sends them to the SSO service as XML, and
' deletes the staging rows only if that call succeeds. The save events add interest-area opt-ins
' before a save and handle documents, address propagation and SSO accounts after it.
' OnInsertComplete adds the ORG_UNIT segment member that SegmentedSearch later filters on.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Client.Implementation
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports DeleteRequest = CALNENIX.SqlObjects.DeleteRequest
Imports SelectRequest = CALNENIX.DataAccess.SelectRequest

Namespace CustomerInfo
    <Serializable()> Partial Public Class Customers : Inherits CALNENIX.API.Generated.CustomerInfo.Customers
        ''' <summary>
        ''' Set to True after the first segmented search runs, so later calls to SegmentedSearch on
        ''' the same instance do nothing.
        ''' </summary>
        Private _SegmentFilterApplied As Boolean
        ''' <summary>
        ''' Backing cache for CustomerDuplicateMatchFunctionDetails; it stays Nothing until the
        ''' first successful load.
        ''' </summary>
        Private _CustomerDuplicateMatchFunctionDetails As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails
        ''' <summary>
        ''' Restores the base state, then reapplies the two SSO flags that GetObjectData stored as
        ''' comma-joined strings, matching each entry to the item at the same index.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)

            Dim listFlags As String = String.Empty
            Dim listenableFlags As String = String.Empty
            ' Both keys must match the names GetObjectData writes. A collection of three customers
            ' arrives as, for example, "True,False,True".
            listFlags = info.GetString("SSOCustomerTokenNeeded")
            listenableFlags = info.GetString("SSONewCustomerChoosePassword")
            ' Flags are restored only when both lists are non-blank and the base constructor has
            ' rebuilt at least one item.
            If Not String.IsNullOrWhiteSpace(listFlags) AndAlso Not String.IsNullOrWhiteSpace(listenableFlags) AndAlso
               Me.Items.Count > 0 Then
                Dim flagsList As New List(Of String)(listFlags.Split(",".ToCharArray))
                Dim listenableFlagsList As New List(Of String)(listenableFlags.Split(",".ToCharArray))
                For i As Integer = 0 To Me.Items.Count - 1
                    ' Items beyond the length of the first flag list keep their deserialized
                    ' defaults.
                    If i < flagsList.Count Then
                        ' CBool parses the "True"/"False" text produced by Boolean.ToString, so
                        ' the round trip keeps each item's value.
                        CType(Me.Items(i), ICustomer).SSOCustomerTokenNeeded = CBool(flagsList(i))
                        CType(Me.Items(i), ICustomer).SSONewCustomerChoosePassword = CBool(listenableFlagsList(i))
                    End If
                Next
            End If

        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Lazy loader. On first access it obtains an empty details collection and fills it with
        ''' one entry per distinct match-function column from the duplicate-match tables. Later
        ''' accesses return the cached collection without querying again. If GetCollection returns
        ''' Nothing, the field stays Nothing and the next access tries again.
        ''' </summary>
        Friend ReadOnly Property CustomerDuplicateMatchFunctionDetails() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails
            Get
                If _CustomerDuplicateMatchFunctionDetails Is Nothing Then
                    _CustomerDuplicateMatchFunctionDetails = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerDuplicateMatchFunctionDetails"), CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails)
                    If Not _CustomerDuplicateMatchFunctionDetails Is Nothing Then
                        Dim ds As DataSet

                        Dim oSelect As New SelectRequest
                        With oSelect
                            .AddColumn("cus_dup_match_function_dtl.match_function")
                            .AddColumn("cus_dup_match_function_dtl.table_name")
                            .AddColumn("cus_dup_match_function_dtl.column_name")
                            .AddColumn("cus_dup_match_function_dtl.match_length")
                            .AddTable("cus_dup_match_function_dtl", "")
                            .AddTable("cus_dup_match_function", "")
                            ' Joins each detail row to its parent match function, so only details
                            ' of active functions are read.
                            .AddCondition(" cus_dup_match_function_dtl.match_function = cus_dup_match_function.match_function ")
                            .AddCondition(" cus_dup_match_function.active_flag = 'Y' ")
                            ' In SQL LIKE the underscore matches exactly one character, so this
                            ' selects applications named CUS001 followed by any single character.
                            .AddCondition(" cus_dup_match_function.application like 'CUS001_'")
                            ' Grouping on all four selected columns collapses identical detail
                            ' rows, so each combination is added once.
                            .AddGroupBy("cus_dup_match_function_dtl.match_function")
                            .AddGroupBy("table_name")
                            .AddGroupBy("column_name")
                            .AddGroupBy("match_length")
                        End With

                        ds = ReturnDataTableQuery(oSelect)
                        ' Rows are read only when the query returns exactly one table with at
                        ' least one row; otherwise the collection stays empty but is still cached.
                        If ds IsNot Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count > 0 Then
                            Dim i As Integer
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                Dim itmp As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail
                                itmp = _CustomerDuplicateMatchFunctionDetails.CreateNew()
                                With itmp
                                    ' MatchFunction and ColumnName are code-list values resolved
                                    ' through their own List lookups, while TableName is stored as
                                    ' a plain string.
                                    .MatchFunction = .MatchFunction.List(Convert.ToString(ds.Tables(0).Rows(i).Item("match_function"))).ToCodeObject
                                    .TableName = CStr(ds.Tables(0).Rows(i).Item("table_name"))
                                    .ColumnName = .ColumnName.List(Convert.ToString(ds.Tables(0).Rows(i).Item("column_name"))).ToCodeObject
                                    ' match_length is optional; a database null leaves MatchLength
                                    ' at the value CreateNew gave it.
                                    If Not ds.Tables(0).Rows(i).IsNull("match_length") Then
                                        .MatchLength = Convert.ToDecimal(ds.Tables(0).Rows(i).Item("match_length"))
                                    End If
                                End With
                                _CustomerDuplicateMatchFunctionDetails.Add(itmp)
                            Next i
                        End If
                    End If
                End If
                Return _CustomerDuplicateMatchFunctionDetails
            End Get
        End Property
        ''' <summary>
        ''' Assigns the empty collection without running the query. After this call the lazy
        ''' property finds the field set and skips loading.
        ''' </summary>
        Private Sub PopulateCustomerDuplicateMatchFunctionDetails()
            _CustomerDuplicateMatchFunctionDetails = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerDuplicateMatchFunctionDetails"), CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails)
        End Sub
        ''' <summary>
        ''' Runs a select request through App.GetData and unpacks the result set into a DataSet for
        ''' the callers here.
        ''' </summary>
        Private Function ReturnDataTableQuery(pSelectRequest As CALNENIX.DataAccess.SelectRequest) As System.Data.DataSet
            Dim oRS As RequestSet = New RequestSet()
            Dim myResultSet As IResultSet = Nothing

            myResultSet = App.GetData(pSelectRequest)

            Return myResultSet.Unpack
        End Function


        ''' <summary>
        ''' Builds a new unsaved sub customer under MasterCustomerId. The new sub id is one above
        ''' the highest existing one. For example, stored sub ids 0, 1 and 2 plus an unsaved 3 in
        ''' this collection give 4. The primary address id is copied from the main customer (sub id
        ''' 0). Any error is rethrown with the method signature appended, and the lookup collection
        ''' is always disposed.
        ''' </summary>
        Public Overrides Function CreateNewSubCustomer(ByVal MasterCustomerId As String) As ICustomer
            Dim oNCustomer As ICustomer = Nothing
            Dim intSubCustId As Integer = -1
            Dim intMainCustId As Integer = -1
            Dim mycollection As ICustomers = Nothing
            Try
                oNCustomer = Nothing
                ' A separate collection is used for the lookup so filling it does not disturb this
                ' collection's own items.
                mycollection = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers")

                With mycollection
                    .Filter.Add("MasterCustomerId", MasterCustomerId)
                    .Fill()

                    ' A master record must already exist; without one there is no main customer to
                    ' copy an address from.
                    If .Count = 0 Then
                        Throw New Exception("Could not find record for master customer id")
                    End If

                    intSubCustId = GetMaxSubCustomerId(mycollection, MasterCustomerId)


                    oNCustomer = Me.CreateNew()
                    oNCustomer.MasterCustomerId = MasterCustomerId
                    ' SubCustomerID is read-only on insert, so the schema flag is lifted just long
                    ' enough to assign the computed id and then restored.
                    Me.Schema.Item("SubCustomerID").IsReadOnly.OnInsert = False
                    oNCustomer.SubCustomerId = intSubCustId + 1

                    Me.Schema.Item("SubCustomerID").IsReadOnly.OnInsert = True
                    intMainCustId = GetMainCustomerIndex(mycollection)
                    ' The address id is copied only when the main customer has addresses.
                    ' Otherwise PrimaryAddressIDForNewSubCustomer is left unset.
                    If .Item(intMainCustId).AddressDetails.Count > 0 Then
                        If Not .Item(intMainCustId).PrimaryAddress Is Nothing Then
                            oNCustomer.PrimaryAddressIDForNewSubCustomer = .Item(intMainCustId).PrimaryAddress.CustomerAddressId
                        Else
                            ' Without a flagged primary address, sorting ascending by PrioritySeq
                            ' makes item 0 the highest-priority address.
                            .Item(intMainCustId).AddressDetails.Sort("PrioritySeq", System.ComponentModel.ListSortDirection.Ascending)
                            oNCustomer.PrimaryAddressIDForNewSubCustomer = .Item(intMainCustId).AddressDetails.Item(0).CustomerAddressId
                        End If
                    End If
                End With
                Return oNCustomer
            Catch ex As Exception
                ' Callers see the original message followed directly by the method signature text.
                Throw New Exception(ex.Message & "CreateNewSubCustomer(ByVal MasterCustomerId As String)")
            Finally
                ' Runs on success and failure alike, so the temporary lookup collection is
                ' released before the result or exception leaves the method.
                If Not mycollection Is Nothing Then
                    mycollection.Clear()
                    mycollection.Dispose()
                    mycollection = Nothing
                End If
            End Try


        End Function

        ''' <summary>
        ''' Calls usp_GET_POTENTIAL_MATCH_CUSTOMERS with six name and address inputs and reads back
        ''' three output parameters. On success it returns {probability, reason, customer id} as
        ''' strings, for example {"85", reason, id}. It returns Nothing when execution fails or the
        ''' output table does not hold exactly three rows.
        ''' </summary>
        Public Overrides Function GetPotentialMatchCustomers(LastName As String, FirstName As String, Email As String, State As String, City As String, FormattedAddress As String) As String()
            Dim Match_Reason As String = String.Empty
            Dim Match_Customer_ID As String = String.Empty
            Dim Match_Probability As Integer
            Dim invocationParameterItem As IStoredProcedureParameterItem
            Dim storePCustomerrocedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_GET_POTENTIAL_MATCH_CUSTOMERS")

            Dim invocationParameters As IStoredProcedureParameterItems = storePCustomerrocedureRequest.InvocationParameters

            invocationParameterItem = New StoredProcedureParameterItem("Last_Name", LastName, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("First_Name", FirstName, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("Email_Address", Email, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("State", State, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("City", City, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("Formatted_Address", FormattedAddress, ParameterDirection.Input)
            invocationParameters.Add(invocationParameterItem)

            ' The output parameters are seeded with the locals' defaults (0 and empty strings);
            ' their returned values are read from the result DataSet, not from these locals.
            invocationParameterItem = New StoredProcedureParameterItem("Potential_Match_Probability", Match_Probability, ParameterDirection.Output)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("Match_Reason", Match_Reason, ParameterDirection.Output)
            invocationParameters.Add(invocationParameterItem)

            invocationParameterItem = New StoredProcedureParameterItem("Potential_Match_Customer_ID", Match_Customer_ID, ParameterDirection.Output)
            invocationParameters.Add(invocationParameterItem)
            Dim request As IQueryRequest = New QueryRequest(storePCustomerrocedureRequest, Nothing)
            Dim result As IQueryResult = CALNENIX.[Global].App.Execute(request)
            Dim returnArray() As String = Nothing
            ' The provider reports output parameters as rows of a "ParameterReturnValues" table.
            ' Exactly three rows, one per output, are required before any are read.
            If result.Success AndAlso result.DataSet.Tables("ParameterReturnValues").Rows.Count = 3 Then
                ' Rows are found by name with an "@" prefix. A probability that is not an integer
                ' becomes 0, so the first array element is always numeric text.
                If Not Integer.TryParse(result.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@Potential_Match_Probability'")(0)("ParameterValue").ToString, Match_Probability) Then
                    Match_Probability = 0
                End If
                Match_Reason = CStr(result.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@Match_Reason'")(0)("ParameterValue"))
                Match_Customer_ID = CStr(result.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@Potential_Match_Customer_ID'")(0)("ParameterValue"))
                returnArray = {Match_Probability.ToString, Match_Reason, Match_Customer_ID}
            End If
            Return returnArray
        End Function

        ''' <summary>
        ''' Writes each item's two SSO flags as comma-joined Boolean text in Items order, under the
        ''' keys the serialization constructor reads. Items with True and False give "True,False".
        ''' </summary>
        Public Overrides Sub GetObjectData(info As SerializationInfo, context As StreamingContext)
            MyBase.GetObjectData(info, context)

            Dim listFlags As String = String.Empty
            Dim listenableFlags As String = String.Empty
            Dim SSOCustomerTokenNeededlst As New List(Of String)
            Dim SSONewCustomerChoosePasswordlst As New List(Of String)
            For Each oCustomer As ICustomer In Me.Items
                SSOCustomerTokenNeededlst.Add(oCustomer.SSOCustomerTokenNeeded.ToString)
                SSONewCustomerChoosePasswordlst.Add(oCustomer.SSONewCustomerChoosePassword.ToString)
            Next
            listFlags = String.Join(",", SSOCustomerTokenNeededlst)
            info.AddValue("SSOCustomerTokenNeeded", listFlags)
            listenableFlags = String.Join(",", SSONewCustomerChoosePasswordlst)
            info.AddValue("SSONewCustomerChoosePassword", listenableFlags)

        End Sub

        ''' <summary>
        ''' Links or creates the SSO login for one saved customer, identified to the SSO manager as
        ''' "master|sub", for example "000123|0". An existing SSO token is registered as the vendor
        ''' identifier. Otherwise a login is created from the web credentials and primary email;
        ''' with no primary email nothing happens.
        ''' </summary>
        Private Sub CreateSSOAccount(oCustomer As ICustomer)
            Dim ErrMessage As String = String.Empty
            Dim sLogId As String

            sLogId = oCustomer.MasterCustomerId & "|" & oCustomer.SubCustomerId
            Dim apCodeCol As CALNENIX.API.ApplicationInfo.IApplicationCodes = Nothing
            Dim apTypeCode As CALNENIX.API.ApplicationInfo.IApplicationType = Nothing

            If oCustomer.SSOCustomerToken.Length > 0 Then
                oCustomer.GetSSOLoginManager.VendorSSOCustomerIdentifierSet(oCustomer.SSOCustomerToken, sLogId)
            Else
                If oCustomer.PrimaryEmailRecord IsNot Nothing Then
                    ' On failure, a validation error is raised only for customers registered
                    ' through the web; other customers fail silently here.
                    If Not oCustomer.GetSSOLoginManager.CreateSSOLoginInfo(sLogId, oCustomer.WebUserID, oCustomer.WebPassword, oCustomer.PrimaryEmailRecord.FormattedPhoneAddress, ErrMessage, oCustomer.SSOCustomerTokenNeeded, oCustomer.SSONewCustomerChoosePassword) Then
                        If oCustomer.WebCustomerRegistrationFlag Then
                            SSOValidationIssue.Assert(True, oCustomer, ErrMessage, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error)
                        End If
                    Else
                        'DevNote: SQL for creating billme override
                        ' if customer created in excist and billme override flag = always then create billme override entry
                        apCodeCol = CachedApplicationData.ApplicationDataCache.ApplicationCodes("APP", "BILLME_OVERRIDE")
                        ' The BILLME_OVERRIDE application type and its codes come from the cached
                        ' application data, not from a fresh query.
                        apTypeCode = CachedApplicationData.ApplicationDataCache.ApplicationType("APP", "BILLME_OVERRIDE")
                        ' A bill-me override row is written only when the type is active with
                        ' primary code ALWAYS and an active, auto-populated code ALWAYS exists.
                        If apTypeCode IsNot Nothing AndAlso
                           apTypeCode.ActiveFlag AndAlso apTypeCode.PrimaryCode.ToString.ToUpper = "ALWAYS" Then
                            For Each applCode As CALNENIX.API.ApplicationInfo.IApplicationCode In apCodeCol
                                If applCode IsNot Nothing AndAlso
                                    applCode.ActiveFlag AndAlso
                                    applCode.AutoPopulateFlag AndAlso
                                 applCode.Code.ToString.ToUpper = "ALWAYS" Then
                                    ' Values are embedded through QuoteString. USER_ID is NULL and
                                    ' the row is written with ALLOW_BILLME_FLAG 'Y' and override
                                    ' code ALWAYS for the current org and org unit.
                                    Dim strSql As New Text.StringBuilder

                                    strSql.AppendLine(" INSERT INTO WEB_USER_BILLME (USER_ID,ORG_ID,ORG_UNIT_ID,MASTER_CUSTOMER_ID,SUB_CUSTOMER_ID,ALLOW_BILLME_FLAG,BILLME_OVERRIDE_CODE) ")
                                    strSql.AppendLine(" VALUES ")
                                    strSql.AppendLine(" ( NULL, ")
                                    strSql.Append(QuoteString(Me.BusinessContext.OrgId))
                                    strSql.Append(" , ")
                                    strSql.Append(QuoteString(Me.BusinessContext.OrgUnitId))
                                    strSql.Append(" , ")
                                    strSql.Append(QuoteString(oCustomer.MasterCustomerId))
                                    strSql.Append(" , ")
                                    strSql.Append(QuoteString(CStr(oCustomer.SubCustomerId)))
                                    strSql.Append(" ,'Y', 'ALWAYS' ) ")
                                    Dim oRequest As New CALNENIX.DataAccess.SimpleRequest("ExecuteSQL", strSql.ToString, Nothing)
                                    CALNENIX.[Global].GetData(oRequest)
                                    ' Stops after the first qualifying code, so each call inserts
                                    ' at most one override row.
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End Sub

        ' SSO Customer duplicate de-dup
        Public Overrides Function SSODeleteDuplicateCustomers(TrsJobId As Int64, Customers() As Tuple(Of String, Integer), Optional RetainedCustomer As ICustomer = Nothing) As Boolean
            ' Returns False when validation errors exist, when no duplicate rows are found or when
            ' SSO is disabled. It returns True only when the SSO service reports success and the
            ' staging rows are then deleted. If the SSO call fails, control reaches Return result,
            ' which was never assigned and so is False.
            Dim result As Boolean
            Dim ErrMessage As String = String.Empty
            If ValidationIssues.ErrorCount = 0 Then
                Dim dtSSODuplicateCustomers As System.Data.DataTable = GetDuplicateSSORecords(TrsJobId, Customers, RetainedCustomer)
                If Not dtSSODuplicateCustomers Is Nothing AndAlso dtSSODuplicateCustomers.Rows.Count > 0 Then
                    Dim oSSOLoginManager As SSOLoginManager = GetSSOLoginManagerHelpInstance()
                    If oSSOLoginManager.IsSSOEnable Then
                        ' ErrMessage is reused here to carry the XML payload for the SSO service.
                        ErrMessage = BuildOrgUnitsXMLString(dtSSODuplicateCustomers)
                        Dim oSSODeleteDuplicateCustomerResult As SSOWebService.SSODeleteDuplicateCustomerResult = oSSOLoginManager.DeleteDuplicateCustomerFromSSO(ErrMessage)
                        If oSSODeleteDuplicateCustomerResult IsNot Nothing AndAlso oSSODeleteDuplicateCustomerResult.Result Then
                            Return DeleteDuplicateRecords(TrsJobId, Customers)
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
                Return result
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Builds an SSO manager from the "SSO" interface parameters, decrypting the stored
        ''' password. SSO counts as enabled only when "Enable SSO" equals "Y" in any case; an empty
        ''' or missing value disables it.
        ''' </summary>
        Private Function GetSSOLoginManagerHelpInstance() As SSOLoginManager
            Dim userName As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
            Dim userpwd As String = CALNENIX.Common.Encryption.Decrypt(InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD"))
            Dim WSUrl As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO WEB SERVICE URL")
            Dim SSO_Flag As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "Enable SSO")
            Dim isSSOEnable As Boolean = If(String.IsNullOrEmpty(SSO_Flag) OrElse SSO_Flag.ToUpper <> "Y", False, True)
            Return New SSOLoginManager(userName, userpwd, WSUrl, isSSOEnable)
        End Function

        ''' <summary>
        ''' Supplies the duplicate rows from one of two sources. When Customers is non-empty, it
        ''' builds an in-memory table pairing each duplicate with RetainedCustomer, which must then
        ''' be non-null. Otherwise it reads the CUS595_SSO_RECORDS staging rows for the job id. It
        ''' returns Nothing when no rows are found or the query throws.
        ''' </summary>
        Private Function GetDuplicateSSORecords(pintJobId As Int64, Customers() As Tuple(Of String, Integer), RetainedCustomer As ICustomer) As System.Data.DataTable
            Dim oSql As New System.Text.StringBuilder
            Dim oSelect As New SelectRequest
            Dim oMyDataSet As DataSet = New DataSet
            Dim oMyDataTable As System.Data.DataTable = Nothing
            If Customers IsNot Nothing AndAlso Customers.Length > 0 Then
                For Each itm In Customers
                    If oMyDataTable Is Nothing Then
                        oMyDataTable = New DataTable
                        ' Job and sub-customer ids are typed Int16, so a sub id above 32767 is
                        ' rejected when it is assigned to a row.
                        oMyDataTable.Columns.Add("TRS_JOB_ID", GetType(Int16))
                        oMyDataTable.Columns.Add("DUP_MASTER_CUSTOMER_ID", GetType(String))
                        oMyDataTable.Columns.Add("DUP_SUB_CUSTOMER_ID", GetType(Int16))
                        oMyDataTable.Columns.Add("RET_MASTER_CUSTOMER_ID", GetType(String))
                        oMyDataTable.Columns.Add("RET_SUB_CUSTOMER_ID", GetType(Int16))
                    End If
                    Dim itmRow = oMyDataTable.NewRow()
                    ' In-memory rows always use job id 0, the same value DeleteDuplicateRecords
                    ' checks before narrowing its delete to a specific duplicate.
                    itmRow("TRS_JOB_ID") = 0
                    itmRow("DUP_MASTER_CUSTOMER_ID") = itm.Item1
                    itmRow("DUP_SUB_CUSTOMER_ID") = itm.Item2
                    itmRow("RET_MASTER_CUSTOMER_ID") = RetainedCustomer.MasterCustomerId
                    itmRow("RET_SUB_CUSTOMER_ID") = RetainedCustomer.SubCustomerId
                    oMyDataTable.Rows.Add(itmRow)
                Next
                Return oMyDataTable
            Else
                Try
                    With oSelect
                        .AddTable("CUS595_SSO_RECORDS", "")
                        .AddColumn("DUP_MASTER_CUSTOMER_ID") '1
                        .AddColumn("DUP_SUB_CUSTOMER_ID") '2
                        .AddColumn("RET_MASTER_CUSTOMER_ID") '3
                        .AddColumn("RET_SUB_CUSTOMER_ID") '4
                        ' The numeric job id is passed through QuoteString and compared as a
                        ' quoted literal.
                        .AddCondition("TRS_JOB_ID=" & QuoteString(CStr(pintJobId)))
                    End With

                    oMyDataSet = ReturnDataTableQuery(oSelect)

                    ' The first table is returned only if it has rows, so callers can treat
                    ' Nothing as "nothing to process".
                    If Not oMyDataSet Is Nothing AndAlso oMyDataSet.Tables.Count > 0 AndAlso oMyDataSet.Tables(0).Rows.Count > 0 Then
                        Return oMyDataSet.Tables(0)
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    Return Nothing
                Finally
                    oMyDataSet = Nothing
                    oSelect = Nothing
                    oSql = Nothing
                End Try
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Deletes staging rows for the job id. When the job id is 0 and Customers is given, the
        ''' delete is narrowed to the first duplicate's master and sub id, so Customers must then
        ''' hold at least one entry. For example, job 0 with ("000123",1) and ("000456",0) removes
        ''' only the 000123/1 rows. Returns True only when the delete reports success.
        ''' </summary>
        Private Function DeleteDuplicateRecords(pintJobId As Int64, Customers() As Tuple(Of String, Integer)) As Boolean
            Dim oDeleteRequest As IDeleteRequest = New DeleteRequest("CUS595_SSO_RECORDS")
            oDeleteRequest.Parameters.Add("CUS595_SSO_RECORDS", "TRS_JOB_ID", "pUSER_ID", pintJobId)

            If pintJobId = 0 AndAlso Customers IsNot Nothing Then
                oDeleteRequest.Parameters.Add("CUS595_SSO_RECORDS", "DUP_MASTER_CUSTOMER_ID", "pDUP_MASTER_CUSTOMER_ID", Customers(0).Item1)
                oDeleteRequest.Parameters.Add("CUS595_SSO_RECORDS", "DUP_SUB_CUSTOMER_ID", "pDUP_SUB_CUSTOMER_ID", Customers(0).Item2)
            End If

            Dim deleteResult As IQueryResult = App.Execute(oDeleteRequest)
            Return deleteResult IsNot Nothing AndAlso deleteResult.Success
        End Function

        ''' <summary>
        ''' Turns each row into one self-closing ORGDATA element with four double-quoted attributes.
        ''' Elements are concatenated with no root element, and only "&amp;" is escaped. A row
        ''' (A&amp;B,1,C,0) becomes &lt;ORGDATA DUP_MASTER_CUSTOMER_ID="A&amp;amp;B"
        ''' DUP_SUB_CUSTOMER_ID="1" RET_MASTER_CUSTOMER_ID="C" RET_SUB_CUSTOMER_ID="0" /&gt;.
        ''' </summary>
        Private Function BuildOrgUnitsXMLString(DuplicateCustomer As System.Data.DataTable) As String
            Dim strBuilder As New System.Text.StringBuilder
            For Each row As DataRow In DuplicateCustomer.Rows
                With strBuilder
                    .AppendFormat("<{0} ", "ORGDATA")
                    .AppendFormat("DUP_MASTER_CUSTOMER_ID={1}{0}{1}", Replace(row.Item("DUP_MASTER_CUSTOMER_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("DUP_SUB_CUSTOMER_ID={1}{0}{1}", Replace(row.Item("DUP_SUB_CUSTOMER_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("RET_MASTER_CUSTOMER_ID={1}{0}{1}", Replace(row.Item("RET_MASTER_CUSTOMER_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("RET_SUB_CUSTOMER_ID={1}{0}{1}", Replace(row.Item("RET_SUB_CUSTOMER_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(" />")
                End With
            Next
            Return strBuilder.ToString
        End Function

        ''' <summary>
        ''' Runs before the collection saves. For new customers of record type "I", it fills in
        ''' interest-area opt-ins so they are stored in the same save.
        ''' </summary>
        Private Sub Customers_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            For Each ocustomer As ICustomer In Me
                If ocustomer.RecordType = "I" AndAlso ocustomer.IsNewObjectFlag Then
                    ocustomer.AutoPopulateInterestAreaOptIns()
                End If
            Next

        End Sub

        ''' <summary>
        ''' Runs only after a successful save, so every step below sees persisted keys. For each
        ''' customer it removes related documents when flagged, propagates a changed primary address
        ''' when the runtime setting is AUTO, and creates the SSO login when CreateSSOLoginFlag is
        ''' set.
        ''' </summary>
        Private Sub Customers_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            Dim deleteResult As Boolean
            If SaveSuccessful Then
                For Each oCustomer As ICustomer In Me
                    If oCustomer.IsRelatedDocumentDeleteRequired Then
                        deleteResult = oCustomer.DeleteServerSideRelatedDocument
                    End If
                    If App.ApplicationRuntimeParameters.PrimaryAddressPropagation.ToUpper = "AUTO" Then
                        If oCustomer.OrdersPerAddressID IsNot Nothing Then
                            ' Propagation runs only when the primary address id actually changed
                            ' during this save.
                            If oCustomer.OrdersPerAddressID.OriginalPrimaryAddressID <> oCustomer.OrdersPerAddressID.NewPrimaryAddressID Then
                                oCustomer.OrdersPerAddressID.ProcessPrimaryAddressUpdate()
                            End If
                        End If
                    End If
                    If oCustomer.CreateSSOLoginFlag Then
                        CreateSSOAccount(oCustomer)
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Takes the highest sub id across the freshly filled collection and this collection's
        ''' in-memory customers with the same master id, so unsaved sub customers created earlier
        ''' are counted. If none exist it returns -1, making the next id 0.
        ''' </summary>
        Private Function GetMaxSubCustomerId(ByVal oPCustomers As ICustomers, ByVal mastCust As String) As Integer
            Dim max As Integer = -1
            For Each oCust As ICustomer In oPCustomers
                If oCust.SubCustomerId > max Then max = oCust.SubCustomerId
            Next
            Dim tempList() As IBusinessObject = Me.FindAll("MasterCustomerId", mastCust)
            Dim tempCust As ICustomer
            For Each tempCust In tempList
                If tempCust.SubCustomerId > max Then max = tempCust.SubCustomerId
            Next
            Return max
        End Function
        ''' <summary>
        ''' Returns the position of the first customer with sub id 0. If none has sub id 0, the
        ''' function ends without a Return and yields the Integer default 0, the first item.
        ''' </summary>
        Private Function GetMainCustomerIndex(ByVal oPCustomers As ICustomers) As Integer
            Dim ind As Integer = 0
            For Each custmas As ICustomer In oPCustomers
                If custmas.SubCustomerId = 0 Then
                    Return ind
                Else
                    ind = ind + 1
                End If
            Next
        End Function
        ''' <summary>
        ''' Ignores both arguments and runs the parameterless search, which takes its keys from the
        ''' current Filter.
        ''' </summary>
        Protected Sub SegmentedSearch(ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer)
            Me.SegmentedSearch()
        End Sub
        ''' <summary>
        ''' Runs at most once per instance. It copies MasterCustomerId and SubCustomerId filters
        ''' onto the matching SegmentMembers parameters, and fills in the ORG_UNIT segment rule with
        ''' the current org and org unit as qualifiers wherever those parameters are absent. It then
        ''' searches and fills this collection as the target.
        ''' </summary>
        Protected Sub SegmentedSearch()
            If _SegmentFilterApplied = False Then
                If Not Me.SearchObject.Target Is Me Then
                    Me.SearchObject.Target = Me
                End If
                Dim fitem As FilterItem
                If Not Me.Filter Is Nothing AndAlso Me.Filter.Count > 0 Then
                    For Each fitem In Me.Filter
                        If fitem.Property.Name.ToUpper = "MASTERCUSTOMERID" Then
                            If Not Me.SearchObject.Parameters.Contains("SegmentMembers.MasterCustomerID") Then
                                Me.SearchObject.Parameters.Add("SegmentMembers.MasterCustomerID", fitem.Value)
                            Else
                                Me.SearchObject.Parameters("SegmentMembers.MasterCustomerID").Value = fitem.Value
                            End If
                        ElseIf fitem.Property.Name.ToUpper = "SUBCUSTOMERID" Then
                            If Not Me.SearchObject.Parameters.Contains("SegmentMembers.SubCustomerID") Then
                                Me.SearchObject.Parameters.Add("SegmentMembers.SubCustomerID", fitem.Value)
                            Else
                                Me.SearchObject.Parameters("SegmentMembers.SubCustomerID").Value = fitem.Value
                            End If
                        End If
                        ' Every filter item is also passed under its own property name, in
                        ' addition to any SegmentMembers mapping above.
                        Me.SearchObject.Parameters.Add(fitem.Property.Name, fitem.Value)
                    Next
                End If
                If Not Me.SearchObject.Parameters.Contains("SegmentMembers.OrganizationID") Then
                    Me.SearchObject.Parameters.Add("SegmentMembers.OrganizationID", Me.BusinessContext.OrgId)
                End If
                If Not Me.SearchObject.Parameters.Contains("SegmentMembers.OrganizationUnitID") Then
                    Me.SearchObject.Parameters.Add("SegmentMembers.OrganizationUnitID", Me.BusinessContext.OrgUnitId)
                End If
                If Not Me.SearchObject.Parameters.Contains("SegmentMembers.SegmentRuleCode") Then
                    Me.SearchObject.Parameters.Add("SegmentMembers.SegmentRuleCode", "ORG_UNIT")
                End If
                If Not Me.SearchObject.Parameters.Contains("SegmentMembers.SegmentQualifier1") Then
                    Me.SearchObject.Parameters.Add("SegmentMembers.SegmentQualifier1", Me.BusinessContext.OrgId)
                End If
                If Not Me.SearchObject.Parameters.Contains("SegmentMembers.SegmentQualifier2") Then
                    Me.SearchObject.Parameters.Add("SegmentMembers.SegmentQualifier2", Me.BusinessContext.OrgUnitId)
                End If
                Me.SearchObject.Search()
                ' The flag is set before FillTarget, so any call that reaches SegmentedSearch
                ' during the fill finds it already applied.
                _SegmentFilterApplied = True
                Me.SearchObject.FillTarget()
            End If
        End Sub
        ''' <summary>
        ''' After the base insert handling, gives every inserted customer an ORG_UNIT segment member
        ''' for the current org and org unit. These are the same rule and qualifiers SegmentedSearch
        ''' defaults to, so new customers appear in this org unit's segmented searches.
        ''' </summary>
        Protected Overrides Sub OnInsertComplete(value As CALNENIX.API.Core.IBusinessObject)
            Dim oCustomer As ICustomer = CType(value, ICustomer)
            MyBase.OnInsertComplete(value)
            Dim oSegmentMember As ICustomerSegmentMember = oCustomer.SegmentMembers.AddNew
            With oSegmentMember
                .OrganizationId = Me.BusinessContext.OrgId
                .OrganizationUnitId = Me.BusinessContext.OrgUnitId
                .MasterCustomerId = oCustomer.MasterCustomerId

                .SubCustomerId = oCustomer.SubCustomerId
                .SegmentRuleCode = .SegmentRuleCode.List("ORG_UNIT").ToCodeObject
                .SegmentQualifier1 = Me.BusinessContext.OrgId
                .SegmentQualifier2 = Me.BusinessContext.OrgUnitId
            End With
        End Sub
    End Class
End Namespace

' Loads code/description lists for binding, each class inheriting Code and overriding FillList to
' read one set of rows from the database. Most classes describe their query and hand it to the
' inherited Fill. Three of them run the query through [Global].App.GetData, build a CodeList row
' by row and store it in [Global].App.CodeCache under HashKey. Filters come from _Parameters: a
' column-reference parameter takes its value from the parent row _Row, and any other parameter
' carries its own name and value. Constructors pass either a business context or a parent row and
' column name to the base class, and keep the owning business object in the inherited
' _BusinessObject field.
Imports System.ComponentModel

Imports System.Text

Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.SharedConstants

Namespace API.Core


    ''' <summary>
    ''' Rate structures linked to one product, with an extra 'ALL' entry, built as raw SQL text.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    <TypeConverter(GetType(CodeConverter))> _
    Public Class QuestionnaireRateStructureList
        Inherits Code

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        ''' <summary>
        ''' Binds the list to a column of a parent data row, so column-reference parameters can read
        ''' their values from that row in FillList.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds one UNION ALL statement: a fixed 'ALL' row, then the rate structures of the
        ''' product whose org and org unit match the rate structure's. The product id is appended at
        ''' the very end of the text.
        ''' </summary>
        Protected Overrides Sub FillList()
            Dim bIsInitMember As Boolean
            Dim Param As ICodeParameter
            Dim productId As Long

            Dim RQStructureSql As New StringBuilder
            bIsInitMember = True

            ' Because the 'ALL' row is a literal, it appears even when the product has no rate
            ' structures or the product id resolves to 0.
            RQStructureSql.Append(" SELECT 'ALL' rate_structure,'For All Rate Structure' descr ")
            RQStructureSql.Append(" UNION ALL ")
            RQStructureSql.Append(" select rr.rate_structure, rr.descr ")
            RQStructureSql.Append(" from rate_structure rr (nolock), product_rate_code pr (nolock), product p (nolock) ")
            RQStructureSql.Append(" where rr.rate_structure = pr.rate_structure and p.product_id = pr.product_id ")
            RQStructureSql.Append(" and rr.org_id = p.org_id and rr.org_unit_id = p.org_unit_id ")
            ' The text ends with "pr.product_id = ", so a number must follow it; every branch
            ' below appends either a parsed Long or "0".
            RQStructureSql.Append(" and pr.product_id = ")
            For Each Param In _Parameters
                ' Only a column-reference parameter whose parent-row column is non-null can supply
                ' the id. TryParse keeps anything that is not a Long out of the SQL: a cell of
                ' "42" gives "pr.product_id = 42", and "abc" gives "pr.product_id = 0".
                If Param.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(Param.Value) Then
                    'Row (parent data row) supplies key values.
                    If Long.TryParse(CStr(_Row(Param.Value)), productId) Then
                        RQStructureSql.Append(productId)
                    Else
                        RQStructureSql.Append("0")
                    End If

                Else
                    'Pass the null value of the parameter from the caller when column reference or
                    'no parameters are specified.
                    RQStructureSql.Append("0")

                End If
            Next

            ' With no parameters the loop appends nothing, so "0" completes the clause, and the
            ' result is just the 'ALL' row unless product 0 has rate structures.
            If _Parameters.Count = 0 Then
                RQStructureSql.Append("0")

            End If


            ' The same SQL text goes both into the request and as the second argument.
            ' rate_structure is the value member and descr the display member.
            Fill(New CALNENIX.DataAccess.SimpleRequest("RATE_STRUCTURE", RQStructureSql.ToString, Nothing),
                 RQStructureSql.ToString, "RATE_STRUCTURE", "RATE_STRUCTURE", "DESCR", bIsInitMember, False)


        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Receipt types from FAR_RECEIPT_TYPE, filtered to the current org and org unit unless the
    ''' caller already supplied an org parameter.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <TypeConverter(GetType(CodeConverter))> _
    <Bindable(True)> _
    Public Class ReceiptTypeList
        Inherits Code

#Region " Constants "

        Private Const C_TABLE_NAME As String = "FAR_RECEIPT_TYPE"
        Private Const C_TABLE_ALIAS As String = "FAR_RECEIPT_TYPE"
        Private Const C_VALUE_MEMBER_NAME As String = "RECEIPT_TYPE_CODE"
        Private Const C_DISPLAY_ORDER_NAME As String = "DISPLAY_ORDER"
        Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
        ''' <summary>
        ''' Aliases rename the selected columns to Code and Description, and Fill is given these
        ''' aliases rather than the raw column names.
        ''' </summary>
        Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

#End Region

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds a SelectRequest object instead of SQL text. Filters are equality parameters on
        ''' FAR_RECEIPT_TYPE columns.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim sOrgId As Boolean

            Dim oSelect As ISelectRequest = New SqlObjects.SelectRequest(C_TABLE_NAME)
            With oSelect
                .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
                With .Tables(C_TABLE_NAME, C_TABLE_NAME)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With

                ' Three sort keys give a stable order: rows with the same DISPLAY_ORDER sort by
                ' description, and any remaining ties sort by code.
                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_ORDER_NAME, True)
                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
                .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

                ' Looks for a caller-supplied org parameter, matched case-insensitively under
                ' either the "ORG_ID" or the "ORGID" spelling.
                For Each pr As ICodeParameter In _Parameters
                    If pr.Name.ToUpper = "ORG_ID" OrElse pr.Name.ToUpper = "ORGID" Then
                        sOrgId = True
                        Exit For
                    End If
                Next

                If Not sOrgId Then
                    ' The context's org and org unit are added to _Parameters itself. A later
                    ' FillList on the same instance therefore finds ORG_ID and does not add them
                    ' again, and HashKey then counts at least two parameters.
                    _Parameters.Add("ORG_ID", BusinessContext.OrgId, False)
                    _Parameters.Add("ORG_UNIT_ID", BusinessContext.OrgUnitId, False)
                End If

                ' A column-reference parameter uses its Value as both the parent-row column and
                ' the filtered table column, and is skipped when the row is missing or the cell is
                ' null. Any other parameter is used only when both its name and its value are
                ' non-empty.
                For Each arg As ICodeParameter In _Parameters
                    If arg.IsColumnReference Then
                        If _Row IsNot Nothing AndAlso Not _Row.IsNull(arg.Value) Then
                            'Row (parent data row) supplies key values.
                            .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(C_TABLE_NAME,
                                                 arg.Value, arg.Value, _Row(arg.Value),
                                                 ParameterDirection.Input, QueryOperatorType.Equal))

                        End If
                    Else
                        'Swap external value of the parameter here according to the reference column.
                        If Not String.IsNullOrEmpty(arg.Name) AndAlso Not String.IsNullOrEmpty(arg.Value) Then
                            .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(C_TABLE_NAME, arg.Name, arg.Name,
                                             arg.Value, ParameterDirection.Input,
                                             QueryOperatorType.Equal))


                        End If
                    End If

                Next

            End With

            ' The last two arguments are True and False, the same pair passed by most lists here.
            Fill(oSelect, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)

        End Sub

        ''' <summary>
        ''' With zero or one parameter, the org and org unit are appended so each org gets its own
        ''' cache entry. For example, a base key "K" with org "10" and unit "20" becomes "K:10:20".
        ''' With two or more parameters, the base key is returned unchanged.
        ''' </summary>
        Protected Overrides ReadOnly Property HashKey() As String
            Get

                If _Parameters.Count > 1 Then
                    'Do not cache data for different roles.
                    'When more than one reference parameters are detected, fill the list as normal.
                    Return MyBase.HashKey

                End If

                Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId

            End Get
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Active customer types from APP_CODE, plus a synthetic 'H' Household entry when householding
    ''' is switched on.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <TypeConverter(GetType(CodeConverter))> _
    <Bindable(True)> _
    Public Class RecordTypeWithHousehold
        Inherits Code

#Region " Constants "

        Private Const C_TABLE_NAME As String = "APP_CODE"
        Private Const C_VALUE_MEMBER_NAME As String = "CODE"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
        Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String)

            MyBase.New(Row, ColumnName)


        End Sub

        ''' <summary>
        ''' Calls the parameterless base constructor, so neither a business context nor a parent row
        ''' is passed on; only the business object is kept.
        ''' </summary>
        Public Sub New(ByVal oBusinessObject As BusinessObject)

            MyBase.New()

            _BusinessObject = oBusinessObject

        End Sub


        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' BuildQuery supplies both the request and its SQL text. Fill gets the raw names CODE and
        ''' DESCR, while the SQL aliases them as Code and Descr, which differ only in case.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim objRequest As DataAccess.SimpleRequest

            objRequest = Me.BuildQuery

            Fill(objRequest, objRequest.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME,
                 C_DISPLAY_MEMBER_NAME, True, False)

        End Sub

        Private Function BuildQuery() As DataAccess.SimpleRequest
            Dim strSQL As New StringBuilder
            Dim objRequest As DataAccess.SimpleRequest

            strSQL.Append("SELECT ")
            strSQL.Append(" CODE As Code, DESCR As Descr ")
            strSQL.Append("FROM APP_CODE ")
            ' The filter is fixed: active CUSTOMER_TYPE rows of the CUS subsystem. _Parameters are
            ' not consulted.
            strSQL.Append("WHERE TYPE = 'CUSTOMER_TYPE' AND SUBSYSTEM='CUS' AND ACTIVE_FLAG='Y' ")

            ' The runtime flag is read on every fill, and when set the 'H' row is appended after
            ' the database rows by UNION ALL.
            If [Global].App.ApplicationRuntimeParameters.UseHouseholding Then

                strSQL.Append(" UNION ALL SELECT 'H' As Code, 'Household' As Descr ")

            End If

            objRequest = New DataAccess.SimpleRequest(C_TABLE_NAME, strSQL.ToString, Nothing)

            Return objRequest

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Active printers from trs_printer, with printer_name serving as both code and description.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class ReportingJobPrinters
        Inherits Code

#Region "Constructors"

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Wraps a single SelectRequest in a RequestSet. The request name "printer" is the same
        ''' name later passed to Fill.
        ''' </summary>
        Protected Overrides Sub FillList()
            Dim oRequestSet As IRequestSet
            Dim select1 As DataAccess.SelectRequest
            Dim queryResults As SqlObjects.QueryResultCollection
            Dim list As CodeList

            oRequestSet = New DataAccess.RequestSet()
            select1 = New DataAccess.SelectRequest("printer")
            queryResults = Nothing
            list = Nothing

            With select1
                ' Columns and conditions are SQL fragments, so the aliases code and description
                ' are written inline.
                .AddTable("trs_printer")
                .AddColumn("printer_name as code")
                .AddColumn("printer_name as description")
                .AddCondition("active_flag='Y'")
            End With

            oRequestSet.Add(select1)
            Fill(oRequestSet, "printer", True, False)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Active job queues from trs_job_queue, with job_queue as the code and job_queue_name as the
    ''' description.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class ReportingJobQueueList
        Inherits Code

#Region "Constructors"

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub FillList()
            Dim oRequestSet As IRequestSet = New DataAccess.RequestSet()
            Dim select1 As DataAccess.SelectRequest

            select1 = New DataAccess.SelectRequest("queue")

            With select1

                .AddTable("trs_job_queue")
                .AddColumn("job_queue as code")
                .AddColumn("job_queue_name as description")
                .AddCondition("active_flag='Y'")


            End With
            oRequestSet.Add(select1)

            ' "queue" matches the name given to the SelectRequest above.
            Fill(oRequestSet, "queue", True, False)

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Batch-process applications that are not submitted online, found by matching trs_application
    ''' to psm_application on application.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class ReportingApplicationList
        Inherits Code

#Region "Constructors"

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Does not use Fill. It runs the query through [Global].App.GetData, copies each row into
        ''' a new CodeList and stores that list in CodeCache.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim strSQL As New System.Text.StringBuilder
            Dim oResult As IResultSet
            Dim oRecord As DataRow
            Dim oCodeList As CodeList
            Dim appColumnName As String = "application"
            Dim descriptionColumnName As String = "Application_Descr"
            Dim strTrsappTableName As String = "trs_application"
            Dim strPsmAppTableName As String = "psm_application"
            Dim oData As DataTable

            Dim oQuery As New DataAccess.SelectRequest

            strSQL.Append("select ")
            strSQL.Append(strPsmAppTableName & "." & appColumnName)
            strSQL.Append(", " & descriptionColumnName)
            strSQL.Append(" from " & strTrsappTableName & "," & strPsmAppTableName)
            ' The finished text reads: select psm_application.application, Application_Descr from
            ' trs_application,psm_application where
            ' psm_application.application=trs_application.application and
            ' psm_application.Application_Type_Code='BATCHPROCESS' And Submit_Type_Code <>
            ' 'ONLINE' order by psm_application.application. Application_Descr and
            ' Submit_Type_Code are unqualified, so the database resolves which table they belong
            ' to.
            strSQL.Append(" where " & strPsmAppTableName + "." & "application=" & strTrsappTableName + "." & "application" & " and ")
            strSQL.Append(strPsmAppTableName + "." & "Application_Type_Code='BATCHPROCESS' ")
            strSQL.Append(" And Submit_Type_Code <> 'ONLINE' order by " & strPsmAppTableName & "." & "application")

            oResult = [Global].App.GetData(New DataAccess.SimpleRequest(strTrsappTableName, strSQL.ToString, Nothing))
            oData = oResult.Unpack.Tables(0)
            oCodeList = New CodeList

            ' Entries are added in the order set by the ORDER BY, with application as the code and
            ' Application_Descr as the description.
            For Each oRecord In oResult.Unpack.Tables(0).Rows
                oCodeList.Add(oRecord(appColumnName), oRecord(descriptionColumnName))

            Next

            ' The list is stored under HashKey, keeping the cache entry in step with Fill-based
            ' lists.
            [Global].App.CodeCache.Store(Me.HashKey, oCodeList)


        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Public user setups of the current org and org unit, optionally limited to a parent
    ''' application and excluding the row's own setup code.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class ParentSetupCodeList
        Inherits Code


#Region "Constructors"
        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub


        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' First looks in the cache under a possibly shortened key, queries TRS_User_Setup only
        ''' when that entry is empty, then stores the list under both the full and the shortened
        ''' key.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim oData As DataSet
            Dim oCodeList As CodeList
            Dim Param As ICodeParameter
            Dim oRequestSet As IRequestSet
            Dim Result As IResultSet
            Dim oRecord As DataRow
            Dim strApplication As String = String.Empty
            Dim strHashKey As String
            Dim haskey() As String
            Dim strPreviousApplication As String = String.Empty

            oRequestSet = New DataAccess.RequestSet
            strHashKey = Me.HashKey
            ' The key is cut back to its first four colon-separated segments only when it has at
            ' least four and segments 1 to 3 are non-empty, e.g. "a:b:c:d:e" becomes "a:b:c:d";
            ' otherwise the full key is used. Lists whose keys differ only after the fourth
            ' segment share one cache entry.
            haskey = strHashKey.Split(CChar(":"))
            If haskey.GetUpperBound(0) > 2 Then
                If haskey(1).Length > 0 AndAlso haskey(2).Length > 0 AndAlso haskey(3).Length > 0 Then
                    strHashKey = haskey(0) + ":" + haskey(1) + ":" + haskey(2) + ":" + haskey(3)
                End If
            End If
            ' Count is read straight after the cast, so this code needs Fetch to return a CodeList
            ' object even when nothing is cached.
            oCodeList = CType([Global].App.CodeCache.Fetch(strHashKey), CodeList)

            ' An empty cached list counts as a miss, so a query that returns no rows is run again
            ' on every fill.
            If oCodeList.Count = 0 Then
                Dim select1 As New DataAccess.SelectRequest("TRS_User_Setup")
                With select1
                    .AddTable("TRS_User_Setup")
                    .AddColumn("Setup_Code")
                    .AddColumn("Description")
                    ' Single quotes are doubled before the value is embedded in a SQL literal. For
                    ' example, an org id A'B becomes 'A''B'.
                    .AddCondition("org_id = '" & Replace(Me.BusinessContext.OrgId, "'", "''") & "'")
                    .AddCondition("org_unit_id = '" & Replace(Me.BusinessContext.OrgUnitId, "'", "''") & "'")
                    .AddCondition("Public_Flag = 'Y'")
                    ' Names are compared in lower case. "application" only records the row's
                    ' application, and "parentapplication" adds a filter and records its value.
                    ' "setupcode" applies only when those two recorded values are equal. Values
                    ' are captured as the loop goes, so the comparison sees only parameters that
                    ' come earlier in _Parameters.
                    For Each Param In _Parameters
                        If Param.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(Param.Value) Then
                            If StringsEqual(Param.Name.ToLower, "application") Then
                                strApplication = CType(_Row(Param.Value), String)
                            ElseIf StringsEqual(Param.Name.ToLower, "parentapplication") Then
                                .AddCondition("application ='" & Replace(CStr(_Row(Param.Value)), "'", "''") & "'")
                                strPreviousApplication = CType(_Row(Param.Value), String)
                            ElseIf StringsEqual(Param.Name.ToLower, "setupcode") AndAlso StringsEqual(strApplication, strPreviousApplication) Then
                                ' Param.Value names the column both in the parent row and in
                                ' TRS_User_Setup. A column SETUP_CODE holding S1 adds the
                                ' condition SETUP_CODE<>'S1', keeping the row's own setup code out
                                ' of the list.
                                .AddCondition(Param.Value & "<>'" & Replace(CStr(_Row(Param.Value)), "'", "''") & "'")
                            End If
                        End If
                    Next
                End With


                oRequestSet.Add(select1)
                Result = [Global].App.GetData(oRequestSet)
                oData = Result.Unpack
                For Each oRecord In oData.Tables("TRS_User_Setup").Rows
                    ' Rows whose Setup_Code is null are skipped, so every entry has a code.
                    If Not oRecord.IsNull("Setup_Code") Then
                        oCodeList.Add(CStr(oRecord("Setup_Code")), CStr(oRecord("Description")))
                    End If
                Next
            End If
            ' The list is stored under this instance's full key and under the shortened key. Other
            ' instances whose keys share the first four segments then find it at the lookup above.
            ' When the key was not shortened, both calls write the same entry.
            [Global].App.CodeCache.Store(Me.HashKey, oCodeList)
            [Global].App.CodeCache.Store(strHashKey, oCodeList)

        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Every trs_application row not submitted online, with application as the code and
    ''' application_type_code as the description.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class ReportingSetupCodes
        Inherits Code

#Region "Constructors"

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub FillList()

            Dim strSQL As New System.Text.StringBuilder
            Dim oResult As IResultSet
            Dim oRecord As DataRow
            Dim oCodeList As CodeList
            Dim appColumnName As String = "application"
            Dim descriptionColumnName As String = "application_type_code"
            Dim strTrsappTableName As String = "trs_application"
            Dim oData As DataTable

            strSQL.Append("select ")
            strSQL.Append(appColumnName)
            strSQL.Append(", " & descriptionColumnName)
            strSQL.Append(" from " & strTrsappTableName)
            strSQL.Append(" where ")

            strSQL.Append(" Submit_Type_Code <> 'ONLINE' ")

            ' The text reads: select application, application_type_code from trs_application where
            ' Submit_Type_Code <> 'ONLINE'. It has no ORDER BY, so entries follow the order in
            ' which the database returns rows.
            oResult = [Global].App.GetData(New DataAccess.SimpleRequest(strTrsappTableName, strSQL.ToString, Nothing))
            oData = oResult.Unpack.Tables(0)
            oCodeList = New CodeList

            For Each oRecord In oResult.Unpack.Tables(0).Rows
                oCodeList.Add(oRecord(appColumnName), oRecord(descriptionColumnName))

            Next

            ' Stored under HashKey like ReportingApplicationList, without going through Fill.
            [Global].App.CodeCache.Store(Me.HashKey, oCodeList)

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Users from PSM_USER joined to PSM_ORGUNIT_MEMBER on USER_ID, narrowed by parameters from the
    ''' constructors or the parent row.
    ''' </summary>
    <Serializable()> _
    <Bindable(True)> _
    <ListBindable(True)> _
    Public Class SecUser
        Inherits Code

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub


        ''' <summary>
        ''' Constructors add plain (non-column-reference) parameters. FillList routes ACTIVE_FLAG
        ''' and CONTACT_TRACKING_STAFF_FLAG to PSM_USER and every other plain parameter to
        ''' PSM_ORGUNIT_MEMBER.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject, ByVal IsActive As String)

            MyBase.New(Row, ColumnName)

            Parameters.Add("ACTIVE_FLAG", IsActive, False)

            _BusinessObject = oBusinessObject

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject, ByVal OrgId As String, ByVal OrgUnitId As String, ByVal IsActive As String)

            MyBase.New(Row, ColumnName)
            Parameters.Add("ORG_ID", OrgId, False)
            Parameters.Add("ORG_UNIT_ID", OrgUnitId, False)
            Parameters.Add("ACTIVE_FLAG", IsActive, False)

            _BusinessObject = oBusinessObject

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject, ByVal OrgId As String, ByVal OrgUnitId As String, ByVal IsActive As String, ByVal IsContactTrackingStaff As String)

            MyBase.New(Row, ColumnName)
            Parameters.Add("ORG_ID", OrgId, False)
            Parameters.Add("ORG_UNIT_ID", OrgUnitId, False)
            Parameters.Add("ACTIVE_FLAG", IsActive, False)
            Parameters.Add("CONTACT_TRACKING_STAFF_FLAG", IsContactTrackingStaff, False)
            _BusinessObject = oBusinessObject

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub


#End Region

#Region " Methods "

        Protected Overrides Sub FillList()

            Dim oSelect As ISelectRequest = Nothing
            Dim oResultSet As IQueryResult = Nothing
            Dim oCodeList As CodeList = Nothing

            Try
                oSelect = New SqlObjects.SelectRequest("UserCode")

                With oSelect

                    .Tables.Add("PSM_USER")
                    .Tables.Add("PSM_ORGUNIT_MEMBER")
                    With .Tables("PSM_USER")
                        With .ResultColumns
                            .Add("USER_ID")
                            .Add("USER_NAME")

                        End With
                    End With

                    ' The join is built on equal USER_ID, so user columns are read through
                    ' PSM_ORGUNIT_MEMBER rows.
                    Dim joinUserAppType As ITableJoin = New TableJoin("AppTypeJoin", "PSM_USER", "PSM_ORGUNIT_MEMBER")
                    With joinUserAppType.ColumnJoins
                        .Add("USER_ID", "USER_ID", SqlObjects.QueryOperatorType.Equal)

                    End With
                    .TableJoins.Add(joinUserAppType)

                    ' A column-reference parameter first tries the parent row. Without a usable
                    ' cell, it falls back to a context, and only for the columns org_id and
                    ' org_unit_id; any other column is then dropped.
                    For Each Param As ICodeParameter In _Parameters
                        If Param.IsColumnReference Then
                            If _Row IsNot Nothing AndAlso Not _Row.IsNull(Param.Value) Then
                                'The second parameter value2 of the ParameterItem class constructor does not participate in this query but is required.
                                'The value2 in the parameter item causes a query window to show up and it is used only in a query window.
                                .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Value, Param.Value, _Row(Param.Value), ParameterDirection.Input, QueryOperatorType.Equal))

                            ElseIf _Row Is Nothing AndAlso _BusinessContext IsNot Nothing Then
                                ' This fallback applies only when there is no parent row and
                                ' _BusinessContext is set. Param.Value is lowercased, so "ORG_ID"
                                ' and "org_id" both match.
                                If Not String.IsNullOrEmpty(Param.Name) AndAlso Not String.IsNullOrEmpty(Param.Value) AndAlso Param.Value.ToLower = "org_id" Then
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Value, Param.Value, _BusinessContext.OrgId, ParameterDirection.Input, QueryOperatorType.Equal))
                                ElseIf Not String.IsNullOrEmpty(Param.Name) AndAlso Not String.IsNullOrEmpty(Param.Value) AndAlso Param.Value.ToLower = "org_unit_id" Then
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Value, Param.Value, _BusinessContext.OrgUnitId, ParameterDirection.Input, QueryOperatorType.Equal))
                                End If
                            ElseIf Not _BusinessObject Is Nothing AndAlso Not _BusinessObject.BusinessContext Is Nothing Then
                                ' Reached when the row exists but the cell is null, or when there
                                ' is no row and no _BusinessContext; the business object's own
                                ' context then supplies the org values.
                                If Not String.IsNullOrEmpty(Param.Name) AndAlso Not String.IsNullOrEmpty(Param.Value) AndAlso Param.Value.ToLower = "org_id" Then
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Value, Param.Value, _BusinessObject.BusinessContext.OrgId, ParameterDirection.Input, QueryOperatorType.Equal))
                                ElseIf Not String.IsNullOrEmpty(Param.Name) AndAlso Not String.IsNullOrEmpty(Param.Value) AndAlso Param.Value.ToLower = "org_unit_id" Then
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Value, Param.Value, _BusinessObject.BusinessContext.OrgUnitId, ParameterDirection.Input, QueryOperatorType.Equal))
                                End If

                            End If

                        Else
                            ' Plain parameters need a non-empty name and value.
                            ' ("ACTIVE_FLAG","Y") filters PSM_USER.ACTIVE_FLAG on Y, while
                            ' ("ORG_ID","10") filters PSM_ORGUNIT_MEMBER.ORG_ID on 10.
                            If Not String.IsNullOrEmpty(Param.Name) AndAlso Not String.IsNullOrEmpty(Param.Value) Then
                                If StringsEqual(Param.Name.ToLower, "active_flag") OrElse StringsEqual(Param.Name.ToLower, "contact_tracking_staff_flag") Then
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_USER", Param.Name, Param.Name,
                                     Param.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                                Else
                                    .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_ORGUNIT_MEMBER", Param.Name, Param.Name,
                                         Param.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                                End If

                            End If
                        End If

                    Next

                    ' Ordered by USER_ID ascending.
                    .OrderByColumns.Add("PSM_USER", "USER_ID", True)

                End With
                ' "UserCode" matches the request name. USER_ID becomes the value member and
                ' USER_NAME the display member.
                Fill(oSelect, "UserCode", "USER_ID", "USER_NAME", True, False)

            Finally
                ' Cleanup runs only when oResultSet has been assigned; it empties its DataSet and
                ' validation messages and releases the references.
                If oResultSet IsNot Nothing Then
                    If oResultSet.DataSet IsNot Nothing Then
                        oResultSet.DataSet.Clear()

                    End If

                    If oResultSet.ValidationMessages IsNot Nothing Then
                        oResultSet.ValidationMessages.Clear()

                    End If
                    oResultSet = Nothing
                    oSelect = Nothing
                End If
            End Try

        End Sub


#End Region

    End Class

    ''' <summary>
    ''' Every PSM_USER row, unfiltered and unordered, with USER_ID as the code and USER_NAME as the
    ''' description.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class SecUserAll

        Inherits Code

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)

            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

            MyBase.New(Row, ColumnName)

            _BusinessObject = oBusinessObject

        End Sub

#End Region

#Region " Methods "

        Protected Overrides Sub FillList()

            Dim bIsInitMember As Boolean
            Dim oSelect As New SqlObjects.SelectRequest("PSM_USER")
            bIsInitMember = True

            With oSelect
                .Tables.Add("PSM_USER", "PSM_USER")
                With .Tables("PSM_USER", "PSM_USER")
                    With .ResultColumns
                        .Add("USER_ID", "USER_ID")
                        .Add("USER_NAME", "USER_NAME")
                    End With
                End With

            End With

            ' No parameters are read, so the same list results whatever parent row or context the
            ' instance has.
            Fill(oSelect, "PSM_USER", "USER_ID", "USER_NAME", bIsInitMember, False)

        End Sub

#End Region

    End Class

End Namespace

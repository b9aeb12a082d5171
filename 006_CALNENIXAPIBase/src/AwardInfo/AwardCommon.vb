' Shared data helpers for the award business objects: a customer column lookup, existence checks,
' raw SQL execution and name cleaning for folder paths. Each query goes through [Global].App,
' either as a SqlObjects request passed to Execute or as a DataAccess request passed to GetData
' and unpacked into a DataSet. The existence checks answer True when their inputs are missing or
' the query does not succeed. Callers that raise an issue on True will therefore raise it in those
' cases, and callers that raise one on False will not.
Namespace AwardInfo
<Serializable()> Public Class AwardCommon

    ''' <summary>
    ''' Returns the requested columns of the first CUSTOMER row that matches both ids, as strings in
    ''' the same order as Columns. It returns Nothing when MasterCustomerId is empty, when the query
    ''' fails or when no row matches. Columns must not be Nothing because it is iterated both before
    ''' and after the query.
    ''' </summary>
    Public Shared Function GetCustomerInfo(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal Columns As List(Of String)) As List(Of String)
        Dim sTableName As String = "CUSTOMER"
        Dim oSelectRequest As SqlObjects.ISelectRequest
        Dim oQueryResult As SqlObjects.IQueryResult
        Dim oResult As List(Of String) = Nothing
        If Not String.IsNullOrEmpty(MasterCustomerId) Then
            oSelectRequest = New SqlObjects.SelectRequest(sTableName)
            With oSelectRequest
                .Tables.Add(sTableName)
                For Each sColumn As String In Columns
                    .Tables(sTableName).ResultColumns.Add(sColumn)
                Next
                ' Only the first match is read below, so one row is enough.
                .MaxRows = 1
                .Parameters.Add(New SqlObjects.ParameterItem(sTableName, "MASTER_CUSTOMER_ID", "P_MASTER_CUSTOMER_ID", MasterCustomerId))
                .Parameters.Add(New SqlObjects.ParameterItem(sTableName, "SUB_CUSTOMER_ID", "P_SUB_CUSTOMER_ID", SubCustomerId))
            End With

            oQueryResult = [Global].App.Execute(oSelectRequest)
            If oQueryResult.Success Then
                If Not oQueryResult.DataSet Is Nothing AndAlso oQueryResult.DataSet.Tables.Count > 0 AndAlso oQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                    oResult = New List(Of String)
                    For Each sColumn As String In Columns
                        ' Convert.ToString turns a DBNull cell into an empty string, so a customer
                        ' whose column is null yields "" at that position rather than Nothing.
                        oResult.Add(Convert.ToString(oQueryResult.DataSet.Tables(0).Rows(0).Item(sColumn)))
                    Next
                End If
            End If
        End If
        Return oResult
    End Function

    ''' <summary>
    ''' Builds an EXISTS query with one parameter per key of ColumnNameValues, each parameter named
    ''' after its column. ColumnOperator may be Nothing or may omit a column; that column is then
    ''' compared with Equal. For example, {"AWARD_ID": 7} with no operators checks AWARD_ID = 7.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, ByVal ColumnOperator As Hashtable) As Boolean
        Dim oExistsRequest As SqlObjects.ExistsRequest
        Dim oQueryResult As SqlObjects.IQueryResult
        ' Starts as True, so a Nothing table name, a Nothing value table or an unsuccessful query
        ' all report the record as existing.
        Dim bRetVal As Boolean = True

        If Not ColumnNameValues Is Nothing AndAlso Not TableName Is Nothing Then
            oExistsRequest = New SqlObjects.ExistsRequest(TableName)
            With oExistsRequest
                .Tables.Add(TableName)
                For Each sColumnName As String In ColumnNameValues.Keys

                    Dim oParmOperator As SqlObjects.QueryOperatorType
                    If Not ColumnOperator Is Nothing AndAlso Not ColumnOperator(sColumnName) Is Nothing Then
                        oParmOperator = CType(ColumnOperator(sColumnName), SqlObjects.QueryOperatorType)
                    Else
                        oParmOperator = SqlObjects.QueryOperatorType.Equal
                    End If

                    .QueryParameters.Add(TableName, sColumnName, sColumnName, ColumnNameValues(sColumnName), ParameterDirection.Input, oParmOperator)

                Next
            End With
            oQueryResult = [Global].App.Execute(oExistsRequest)
            If oQueryResult.Success Then
                bRetVal = oQueryResult.DataSet.Tables(0).Rows.Count > 0
            End If
        End If

        Return bRetVal
    End Function

    ''' <summary>
    ''' Single-column existence check. When AddOrgColumns is set, the match is also limited to the
    ''' given ORG_ID and ORG_UNIT_ID. It returns True when TableName, ColumnName or Value is
    ''' Nothing, or when the query fails.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableName As String, ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean
        Dim oExistsRequest As SqlObjects.ExistsRequest
        Dim oQueryResult As SqlObjects.IQueryResult
        Dim bRetVal As Boolean = True

        If Not TableName Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then

            oExistsRequest = New SqlObjects.ExistsRequest(TableName)
            With oExistsRequest
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, ColumnName, ColumnName, Value)
                If AddOrgColumns Then
                    .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", OrgId)
                    .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId)
                End If
            End With

            oQueryResult = [Global].App.Execute(oExistsRequest)
            If oQueryResult.Success Then
                bRetVal = oQueryResult.DataSet.Tables(0).Rows.Count > 0
            End If
        End If

        Return bRetVal
    End Function

    ''' <summary>
    ''' Stops at the first table that reports a match. An empty array returns True. A blank name
    ''' is skipped.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableNames() As String, ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean
        Dim bRetVal As Boolean = True

        If Not TableNames Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then
            For Each sTableName As String In TableNames
                If Not String.IsNullOrWhiteSpace(sTableName) Then
                    bRetVal = IsRecordExist(OrgId, OrgUnitId, sTableName, ColumnName, Value, AddOrgColumns)

                    If bRetVal Then
                        Exit For
                    End If
                End If
            Next
        End If

        Return bRetVal
    End Function

    ''' <summary>
    ''' Runs raw SQL text through a DataAccess.SimpleRequest and returns the unpacked DataSet, with
    ''' sTablename labelling the result. Exceptions from GetData or Unpack reach the caller once the
    ''' Finally block has run.
    ''' </summary>
    Friend Shared Function ExecuteSQL(ByVal SQLString As String, ByVal sTablename As String) As DataSet
        Dim ResultSet As DataSet
        Dim oRequests As DataAccess.RequestSet

        Dim oSimpleRequest As DataAccess.SimpleRequest = Nothing
        Dim oResults As CALNENIX.Interfaces.IResultSet = Nothing

        oRequests = Nothing
        oResults = Nothing
        ResultSet = Nothing

        Try

            oSimpleRequest = New DataAccess.SimpleRequest(sTablename, SQLString, Nothing)

            oRequests = New DataAccess.RequestSet
            oResults = [Global].App.GetData(oSimpleRequest)
            ResultSet = oResults.Unpack
        Finally
            If Not oRequests Is Nothing Then
                oRequests.Clear()
                oRequests = Nothing
            End If
        End Try
        Return ResultSet
    End Function

    ''' <summary>
    ''' Returns the first column of the first row converted to T. It returns T's default when there
    ''' is no table or row, or when that cell is DBNull.
    ''' </summary>
    Friend Shared Function ExecuteSQLAndReturnSingleValue(Of T)(ByVal SQLString As String) As T
        Dim oRetval As T = Nothing, oRow As DataSet

        oRow = ExecuteSQL(SQLString, "TEMP_TABLE")
        If (Not oRow Is Nothing) AndAlso (oRow.Tables.Count > 0) AndAlso oRow.Tables(0).Rows.Count > 0 AndAlso
                oRow.Tables(0).Rows(0)(0) IsNot DBNull.Value Then
            oRetval = CType(oRow.Tables(0).Rows(0)(0), T)
        End If
        Return oRetval
    End Function

    ''' <summary>
    ''' Fetches the rows of an already built DataAccess.SelectRequest as a DataSet; errors from
    ''' GetData or Unpack propagate to the caller.
    ''' </summary>
    Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SelectRequest) As DataSet
        Dim oResults As CALNENIX.Interfaces.IResultSet = Nothing
        Dim ResultSet As DataSet = Nothing
        Try
            oResults = [Global].App.GetData(pSelectRequest)
            ResultSet = oResults.Unpack
        Finally
            If Not pSelectRequest Is Nothing Then
                pSelectRequest = Nothing
            End If
        End Try
        Return ResultSet
    End Function
    ''' <summary>
    ''' Removes every character that is not a letter, digit, underscore or dot, so "AB C.1-2"
    ''' becomes "ABC.12". Null or empty input is returned unchanged.
    ''' </summary>
    Public Shared Function RemoveSpecialCharacters(ByVal Value As String) As String
        Dim sRet As String = Value
        If Not String.IsNullOrEmpty(Value) Then
            sRet = System.Text.RegularExpressions.Regex.Replace(Value, "[^\w\.]", "")
        End If

        Return sRet
    End Function
End Class
End Namespace

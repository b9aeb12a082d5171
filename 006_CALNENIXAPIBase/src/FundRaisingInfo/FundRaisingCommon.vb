' Static helpers that turn a table name and column/value inputs into data-access requests, run
' them through [Global].App, and reduce the reply to a yes/no answer, a DataSet or a row count.
' The existence checks build an ExistsRequest with one parameter per column and treat any row in
' the first result table as a match. The multi-table overload calls the single-table check once
' per table and stops at the first hit. ExecuteSQL and the two ReturnDataTableQuery overloads hand
' a request to GetData and unpack the result set. GetRecordsCount adds a count aggregate and reads
' the first cell of the first row.
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Namespace FundRaisingInfo

<Serializable()>
Public Class FundRaisingCommon
#Region "Public Functions"


    ''' <summary>
    ''' Returns True when the table holds a row matching every key of ColumnNameValues, with each
    ''' key used as both column name and parameter name. The operator for a key comes from
    ''' ColumnOperator under the same key and falls back to EQ when that map is Nothing or has no
    ''' entry. For example, {"AMOUNT": 5} with {"AMOUNT": GT} checks AMOUNT &gt; 5.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal TableName As String,
                                         ByVal ColumnNameValues As System.Collections.Hashtable,
                                         ByVal ColumnOperator As System.Collections.Hashtable) As Boolean

        ' Starts as True, so a Nothing table name or value map, or a failed query, reports the
        ' record as existing rather than absent.
        Dim blnRecordExist As Boolean = True
        Dim oExistsRequest As ExistsRequest
        Dim oQueryParameterOperator As QueryOperatorType
        Dim result As IQueryResult
        Dim strColumnName As String

        If Not ColumnNameValues Is Nothing AndAlso Not TableName Is Nothing Then
            oExistsRequest = New ExistsRequest(TableName)
            With oExistsRequest
                .Tables.Add(TableName)

                For Each strColumnName In ColumnNameValues.Keys

                    If Not ColumnOperator Is Nothing AndAlso Not ColumnOperator(strColumnName) Is Nothing Then
                        oQueryParameterOperator = CType(ColumnOperator(strColumnName), QueryOperatorType)
                    Else
                        oQueryParameterOperator = QueryOperatorType.EQ
                    End If

                    .QueryParameters.Add(TableName, strColumnName, strColumnName, ColumnNameValues(strColumnName), ParameterDirection.Input, oQueryParameterOperator)
                Next
            End With
            result = [Global].App.Execute(oExistsRequest)
            If result.Success Then
                ' Only a successful query can turn the answer to False, and any row at all in the
                ' first table counts as a match.
                blnRecordExist = result.DataSet.Tables(0).Rows.Count > 0
            End If
        End If
        Return blnRecordExist
    End Function


    ''' <summary>
    ''' Checks one column against one value using the four-argument QueryParameters.Add. When
    ''' AddOrgColumns is True it also filters on ORG_ID and ORG_UNIT_ID, and OrgId and OrgUnitId are
    ''' read only in that case. A Nothing table, column or value skips the query and returns True.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal OrgId As String,
                                         ByVal OrgUnitId As String,
                                         ByVal TableName As String,
                                         ByVal ColumnName As String,
                                         ByVal Value As String,
                                         ByVal AddOrgColumns As Boolean) As Boolean

        Dim blnRecordExist As Boolean = True
        Dim oExistsRequest As ExistsRequest
        Dim result As IQueryResult
        If Not TableName Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then
            oExistsRequest = New ExistsRequest(TableName)
            With oExistsRequest
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, ColumnName, ColumnName, Value)
                If AddOrgColumns Then
                    .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", OrgId)
                    .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId)

                End If
            End With
            result = [Global].App.Execute(oExistsRequest)
            If result.Success Then
                blnRecordExist = result.DataSet.Tables(0).Rows.Count > 0
            End If
        End If
        Return blnRecordExist
    End Function

    ''' <summary>
    ''' Checks the tables in array order and returns True at the first one holding the value. Blank
    ''' or whitespace names are skipped. An empty array, an array of only blank names, or a failed
    ''' query on a table all leave the result True, and a failed query also stops the loop.
    ''' </summary>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableNames As String(), ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean

        Dim blnRecordExist As Boolean = True
        If Not TableNames Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not Value Is Nothing Then
            For Each TableName As String In TableNames
                If Not String.IsNullOrWhiteSpace(TableName) Then
                    blnRecordExist = IsRecordExist(OrgId, OrgUnitId, TableName, ColumnName, Value, AddOrgColumns)
                    ' In case it is set to true no need to check the subsequent tables
                    If blnRecordExist Then
                        Exit For
                    End If
                End If
            Next
        End If
        Return blnRecordExist
    End Function

    ''' <summary>
    ''' Runs a raw SQL string as a SimpleRequest labelled with sTablename and returns the unpacked
    ''' DataSet. Exceptions from GetData or Unpack reach the caller after the Finally block runs.
    ''' </summary>
    Friend Shared Function ExecuteSQL(ByVal SQLString As String, ByVal sTablename As String) As System.Data.DataSet

        Dim request As SimpleRequest = Nothing
        Dim oRequestSet As RequestSet = Nothing
        Dim resultSet As IResultSet = Nothing
        Dim oResultDataSet As System.Data.DataSet = Nothing

        Try
            request = New SimpleRequest(sTablename, SQLString, Nothing)
            oRequestSet = New RequestSet
            resultSet = [Global].App.GetData(request)
            oResultDataSet = resultSet.Unpack
            Return oResultDataSet
        Finally
            If oRequestSet IsNot Nothing Then
                oRequestSet.Clear()
                oRequestSet = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Hands an already built SelectRequest to GetData and returns the unpacked DataSet. The caller
    ''' owns the request's tables and parameters, and errors propagate unchanged.
    ''' </summary>
    Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As System.Data.DataSet

        Dim resultSet As IResultSet = Nothing
        Dim oResultDataSet As System.Data.DataSet = Nothing
        Try
            resultSet = [Global].App.GetData(pSelectRequest)
            oResultDataSet = resultSet.Unpack
            Return oResultDataSet
        Finally
            If Not pSelectRequest Is Nothing Then
                pSelectRequest = Nothing
            End If

        End Try
    End Function


    ''' <summary>
    ''' Same as the SelectRequest overload, but for a SimpleRequest that carries its own SQL text.
    ''' </summary>
    Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As System.Data.DataSet

        Dim resultSet As IResultSet = Nothing
        Dim oResultDataSet As System.Data.DataSet = Nothing
        Try
            resultSet = [Global].App.GetData(pSelectRequest)
            oResultDataSet = resultSet.Unpack
            Return oResultDataSet
        Finally
            If Not pSelectRequest Is Nothing Then
                pSelectRequest = Nothing
            End If

        End Try
    End Function


    ''' <summary>
    ''' Counts ColumnName in the rows matching ColumnNameValues. Each entry is either a plain value
    ''' compared with EQ, or an array whose element 0 is the value and element 1, when not Nothing,
    ''' is the QueryOperatorType. For example, {"STATUS": {"A", NE}} filters on STATUS &lt;&gt; "A".
    ''' Returns 0 when any argument is Nothing, when the query fails, or when the query returns no
    ''' rows.
    ''' </summary>
    Public Shared Function GetRecordsCount(ByVal TableName As String,
                                           ByVal ColumnName As String,
                                           ByVal ColumnNameValues As System.Collections.Hashtable) As Long


        Dim result As IQueryResult
        Dim lngCount As Long = 0
        Dim oSelectRequest As ISelectRequest
        Dim oColumnValue As Object
        Dim oQueryParameterOperator As QueryOperatorType
        Dim strColumnName As String
        If Not TableName Is Nothing AndAlso Not ColumnName Is Nothing AndAlso Not ColumnNameValues Is Nothing Then

            oSelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)

            With oSelectRequest
                .Tables.Add(TableName)
                .Tables(TableName).AggregateExpressions.Add(New AggregrateCountExpression(TableName, ColumnName))

                For Each strColumnName In ColumnNameValues.Keys
                    oQueryParameterOperator = QueryOperatorType.EQ

                    ' An array value must have at least two elements, because element 1 is always
                    ' read.
                    If TypeOf (ColumnNameValues(strColumnName)) Is System.Array Then
                        oColumnValue = ColumnNameValues(strColumnName)(0)
                        If Not ColumnNameValues(strColumnName)(1) Is Nothing Then
                            oQueryParameterOperator = CType(ColumnNameValues(strColumnName)(1), QueryOperatorType)
                        End If
                    Else
                        oColumnValue = ColumnNameValues(strColumnName)
                    End If

                    .Parameters.Add(New ParameterItem(TableName, strColumnName, strColumnName, oColumnValue, ParameterDirection.Input, oQueryParameterOperator))
                Next
            End With
            result = [Global].App.Execute(oSelectRequest)
            If result.Success AndAlso Not result.DataSet Is Nothing AndAlso result.DataSet.Tables.Count > 0 _
            AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then
                ' Reads the count from the first cell of the first row.
                lngCount = CType(result.DataSet.Tables(0).Rows(0)(0), Long)
            End If
        End If
        Return lngCount
    End Function
#End Region
End Class

End Namespace

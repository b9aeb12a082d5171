' Shared helpers that turn a table name plus a Hashtable of column conditions into
' CALNENIX.SqlObjects requests, run them through App.Execute and reduce the result to a Boolean, a
' single column value, a row count or a next sequence number. Each condition loop reads a
' Hashtable value either as a plain value compared with equalTo, or as an array whose element 0 is
' the value and whose element 1, when not Nothing, is the QueryOperatorType to use. When a request
' fails or returns no rows, each query helper returns a fallback instead of raising: False, the
' caller's default, 0 or 1. SetPropertyReadOnly works on a BusinessObject rather than the
' database. GetStaffNamesAndRole builds SQL text directly and reads it back as a DataSet through
' ReturnDataTableQuery and App.GetData.
Imports System.Linq
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces.Client
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports System.Data
Imports CALNENIX.Interfaces

Namespace AbstractInfo
    <Serializable()>
Public Class AbstractCommon
        ''' <summary>
        ''' Set readonly property
        ''' </summary>
        Public Shared Sub SetPropertyReadOnly(bo As CALNENIX.API.Core.BusinessObject, ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ReadOnlyAttribute As Boolean)
            ' Does nothing when the read-only flag already equals ReadOnlyAttribute and the
            ' current value already equals PropertyValue by the <> comparison, so repeated calls
            ' with the same arguments leave the object untouched.
            If Not bo.ReadOnly(PropertyName) = ReadOnlyAttribute OrElse bo.GetPropertyValue(PropertyName) <> PropertyValue Then
                ' The flag is applied before any write, so the branch below sees the requested
                ' read-only state.
                bo.ReadOnly(PropertyName) = ReadOnlyAttribute
                If bo.GetPropertyValue(PropertyName) <> PropertyValue Then
                    ' When the property has just been made read-only, the flag is lifted around
                    ' SetPropertyValue and set back to True, so the property ends up both holding
                    ' the new value and read-only as requested.
                    If bo.ReadOnly(PropertyName) Then
                        bo.ReadOnly(PropertyName) = False
                        bo.SetPropertyValue(bo.Schema.Item(PropertyName), PropertyValue)
                        bo.ReadOnly(PropertyName) = True
                    Else
                        ' The property is editable here, so the value is written directly through
                        ' its schema entry.
                        bo.SetPropertyValue(bo.Schema.Item(PropertyName), PropertyValue)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Check at least one table has record matching the column values
        ''' </summary>
        ''' <param name="TableNames">Any table name</param>
        ''' <param name="ColumnNameValues">Key will be column name, value will be column value</param>
        Public Shared Function IsRecordsExist(TableNames() As String, ColumnNameValues As Hashtable) As Boolean
            ' Stays False when either argument is Nothing or when TableNames holds no usable name.
            Dim blnRecordExist As Boolean = False

            ' Both null checks use And, but each operand is a plain Is Nothing test, so evaluating
            ' both is harmless.
            If Not TableNames Is Nothing And Not ColumnNameValues Is Nothing Then
                For Each sTableName As String In TableNames
                    ' Null or empty names are skipped, and blnRecordExist keeps its previous
                    ' value, which is always False here because the loop stops at the first True.
                    If Not String.IsNullOrEmpty(sTableName) Then
                        ' Each table gets the same conditions, including any array-form operators,
                        ' because IsRecordExists unpacks the Hashtable values itself.
                        blnRecordExist = CALNENIX.API.Base.AbstractInfo.AbstractCommon.IsRecordExists(sTableName, ColumnNameValues)
                    End If
                    ' Stops at the first table that has a match, so later tables are not queried
                    ' once one result is True.
                    If blnRecordExist Then
                        Exit For
                    End If
                Next
            End If
            Return blnRecordExist

        End Function

        ''' <summary>
        ''' Check a record exists
        ''' </summary>
        ''' <param name="TableName">Any table name</param>
        ''' <param name="ColumnNameValues">Key will be column name, value will be column value</param>
        ''' <param name="ColumnOperators">Column operator type ex QueryOperatorType.equalTo. Optional if not passed all the columns search condition is equal to</param>
        Public Shared Function IsRecordExists(TableName As String, ColumnNameValues As Hashtable, Optional ColumnOperators As Hashtable = Nothing) As Boolean
            ' Returned unchanged, as False, when TableName or ColumnNameValues is Nothing or when
            ' the request does not succeed.
            Dim blnReturnValue As Boolean = False
            If Not TableName Is Nothing And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                Dim Request As CALNENIX.SqlObjects.ExistsRequest = New CALNENIX.SqlObjects.ExistsRequest(TableName)
                Dim res As CALNENIX.SqlObjects.IQueryResult
                Dim colValue As Object
                Dim colOperator As QueryOperatorType
                With Request
                    .Tables.Add(TableName)

                    ' Each key adds one condition, and the conditions are added together on
                    ' TableName. For example, {"CODE": "A1", "TYPE": New Object() {"X", Nothing}}
                    ' yields CODE equalTo "A1" and TYPE equalTo "X", because a Nothing operator
                    ' keeps the default.
                    For Each strColumn In ColumnNameValues.Keys
                        colOperator = QueryOperatorType.equalTo
                        ' An array value must have at least two elements, because index 1 is read
                        ' for the operator whenever the value is an Array.
                        If TypeOf (ColumnNameValues(strColumn)) Is Array Then
                            colValue = ColumnNameValues(strColumn)(0)
                            If Not ColumnNameValues(strColumn)(1) Is Nothing Then
                                colOperator = CType(ColumnNameValues(strColumn)(1), QueryOperatorType)
                            End If
                        Else
                            colValue = ColumnNameValues(strColumn)
                        End If
                        ' The column name also serves as the parameter name, so each column can
                        ' appear only once. This fits the Hashtable, whose keys are already
                        ' unique.
                        .QueryParameters.Add(TableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator)

                    Next

                End With
                res = App.Execute(Request)
                ' Any returned row means a match. A failed request is reported as False, the same
                ' as no match.
                If res.Success Then
                    blnReturnValue = res.DataSet.Tables(0).Rows.Count > 0

                End If

            End If
            Return blnReturnValue
        End Function

        ''' <summary>
        ''' Check a record matching a related table record exists
        ''' </summary>
        ''' <param name="TableName">First Table name where condition to select the records</param>
        ''' <param name="RelatedTableName">The Second Table name where the condition to select the records</param>
        ''' <param name="JoinColumnNames">Join column name with both in the First and the Second table</param>
        ''' <param name="ColumnNameValues">Values to validate with the First Table</param>
        ''' <param name="RelatedColumnNameValues">Values to validate with the Second table</param>
        Public Shared Function IsRelatedRecordExists(TableName As String, RelatedTableName As String, JoinColumnNames As String(), ColumnNameValues As Hashtable, Optional RelatedColumnNameValues As Hashtable = Nothing) As Boolean
            ' Returned as False when TableName or ColumnNameValues is Nothing or when the query
            ' does not succeed. RelatedTableName and JoinColumnNames are not null-checked, and a
            ' Nothing JoinColumnNames would fail in the For Each below.
            Dim blnReturnValue As Boolean = False
            If Not TableName Is Nothing And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                ' The exists request is rooted on the related table, and the first table joins to
                ' it.
                Dim Request As CALNENIX.SqlObjects.ExistsRequest = New CALNENIX.SqlObjects.ExistsRequest(RelatedTableName)
                Dim res As CALNENIX.SqlObjects.IQueryResult
                Dim colValue As Object
                Dim colOperator As QueryOperatorType
                With Request
                    .Tables.Add(RelatedTableName) ' Selected table records
                    .Tables.Add(TableName)
                    ' An equi-join named "JoinColumns" links the two tables. The nested With below
                    ' looks it up by that name to attach the column pairs.
                    .TableJoins.Add(New TableJoin("JoinColumns", RelatedTableName, TableName, JoinType.equiJoin))
                    With .TableJoins("JoinColumns")
                        ' Each join column must have the same name in both tables, because it is
                        ' passed as both the left and the right column of the ColumnJoin.
                        For Each strColumn In JoinColumnNames
                            .ColumnJoins.Add(New ColumnJoin(strColumn, strColumn, QueryOperatorType.equalTo))
                        Next
                    End With
                    ' The same plain-value or {value, operator} decoding as IsRecordExists, with
                    ' every condition applied to TableName.
                    For Each strColumn In ColumnNameValues.Keys
                        colOperator = QueryOperatorType.equalTo
                        If TypeOf (ColumnNameValues(strColumn)) Is Array Then
                            colValue = ColumnNameValues(strColumn)(0)
                            If Not ColumnNameValues(strColumn)(1) Is Nothing Then
                                colOperator = CType(ColumnNameValues(strColumn)(1), QueryOperatorType)
                            End If
                        Else
                            colValue = ColumnNameValues(strColumn)
                        End If
                        .QueryParameters.Add(TableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator)
                    Next
                    ' Validate join table column values
                    If Not RelatedColumnNameValues Is Nothing Then
                        ' Conditions on the related table are optional. They use the same decoding
                        ' but are attached to RelatedTableName, so a row must satisfy both sets
                        ' through the join.
                        For Each strColumn In RelatedColumnNameValues.Keys
                            colOperator = QueryOperatorType.equalTo
                            If TypeOf (RelatedColumnNameValues(strColumn)) Is Array Then
                                colValue = RelatedColumnNameValues(strColumn)(0)
                                If Not RelatedColumnNameValues(strColumn)(1) Is Nothing Then
                                    colOperator = CType(RelatedColumnNameValues(strColumn)(1), QueryOperatorType)
                                End If
                            Else
                                colValue = RelatedColumnNameValues(strColumn)
                            End If
                            .QueryParameters.Add(RelatedTableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator)
                        Next
                    End If

                End With
                res = App.Execute(Request)
                If res.Success Then
                    ' True as soon as the joined query returns any row.
                    blnReturnValue = res.DataSet.Tables(0).Rows.Count > 0

                End If

            End If

            Return blnReturnValue

        End Function

        ''' <summary>
        ''' Get the column value based on ascending order
        ''' </summary>
        ''' <param name="TableName">Table Name</param>
        ''' <param name="ColumnName">Column</param>
        ''' <param name="SortAscending">sort ascending = true, sort descending = false</param>
        ''' <param name="ColumnNameValues">The column parameter to query the table</param>
        ''' <param name="dtValue">Any datatype, based on the parameter type is will be converted and return the value</param>
        Public Shared Function GetColumnValue(TableName As String, ColumnName As String, SortAscending As Boolean, ColumnNameValues As Hashtable, dtValue As Object) As Object
            ' When any argument is Nothing, no query runs and dtValue comes back as passed in, so
            ' dtValue acts as the caller's default and fixes the type of the fallback.
            If (Not TableName Is Nothing And Not ColumnName Is Nothing) And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                Dim Request As CALNENIX.SqlObjects.SelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)
                Dim res As CALNENIX.SqlObjects.IQueryResult
                Dim colValue As Object
                Dim colOperator As QueryOperatorType
                With Request
                    .Tables.Add(TableName)
                    .Tables(TableName).ResultColumns.Add(ColumnName)
                    ' Limiting the result to one row after ordering on ColumnName returns the
                    ' smallest value when SortAscending is True and the largest when it is False.
                    ' For example, with False on a date column, the latest matching date is
                    ' returned.
                    .MaxRows = 1 ' Return 1 row
                    .OrderByColumns.Add(TableName, ColumnName, SortAscending) ' Sorting

                    For Each strColumn In ColumnNameValues.Keys
                        colOperator = QueryOperatorType.equalTo
                        If TypeOf (ColumnNameValues(strColumn)) Is Array Then
                            colValue = ColumnNameValues(strColumn)(0)
                            If Not ColumnNameValues(strColumn)(1) Is Nothing Then
                                colOperator = CType(ColumnNameValues(strColumn)(1), QueryOperatorType)
                            End If
                        Else
                            colValue = ColumnNameValues(strColumn)
                        End If
                        ' Conditions are added to Parameters as ParameterItem objects, unlike the
                        ' exists helpers, which call QueryParameters.Add.
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator))

                    Next

                End With
                res = App.Execute(Request)
                ' The default is kept when the request fails, the DataSet is empty, or the top
                ' value is DBNull, so a NULL in the database never replaces the caller's default.
                If res.Success AndAlso Not res.DataSet Is Nothing AndAlso res.DataSet.Tables.Count > 0 _
                AndAlso res.DataSet.Tables(0).Rows.Count > 0 AndAlso res.DataSet.Tables(0).Rows(0)(ColumnName) IsNot DBNull.Value Then
                    ' Assigning to the ByVal dtValue only changes the local copy that is returned,
                    ' and the caller's variable is left as it was.
                    dtValue = res.DataSet.Tables(0).Rows(0)(ColumnName)
                End If
            End If
            Return dtValue
        End Function
        ''' <summary>
        ''' Get the aggregate count
        ''' </summary>
        ''' <param name="TableName">Table Name</param>
        ''' <param name="ColumnName">Column</param>
        ''' <param name="ColumnNameValues">The column parameter to query the table</param>
        Public Shared Function GetRecordsCount(TableName As String, ColumnName As String, ColumnNameValues As Hashtable) As Long
            ' Stays 0 when arguments are missing, the request fails or no row comes back.
            Dim intRecordsCount As Long = 0
            If (Not TableName Is Nothing And Not ColumnName Is Nothing) And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                Dim Request As CALNENIX.SqlObjects.SelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)
                Dim res As CALNENIX.SqlObjects.IQueryResult
                Dim colValue As Object
                Dim colOperator As QueryOperatorType
                With Request
                    .Tables.Add(TableName)
                    ' Adds a single COUNT aggregate over ColumnName, filtered by the conditions
                    ' below.
                    .Tables(TableName).AggregateExpressions.Add(New AggregrateCountExpression(TableName, ColumnName))

                    For Each strColumn In ColumnNameValues.Keys
                        colOperator = QueryOperatorType.equalTo
                        If TypeOf (ColumnNameValues(strColumn)) Is Array Then
                            colValue = ColumnNameValues(strColumn)(0)
                            If Not ColumnNameValues(strColumn)(1) Is Nothing Then
                                colOperator = CType(ColumnNameValues(strColumn)(1), QueryOperatorType)
                            End If
                        Else
                            colValue = ColumnNameValues(strColumn)
                        End If
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator))

                    Next

                End With
                res = App.Execute(Request)
                If res.Success AndAlso Not res.DataSet Is Nothing AndAlso res.DataSet.Tables.Count > 0 _
                AndAlso res.DataSet.Tables(0).Rows.Count > 0 Then
                    ' The count is read positionally from the first column of the first row,
                    ' because the aggregate has no column name to look up, and then widened with
                    ' CLng.
                    intRecordsCount = CLng(res.DataSet.Tables(0).Rows(0)(0))
                End If
            End If
            Return intRecordsCount
        End Function
        ''' <summary>
        ''' Get records count
        ''' </summary>
        Public Shared Function GetRecordsCountRequest(TableName As String, ColumnName As String, ColumnNameValues As Hashtable) As CALNENIX.SqlObjects.SelectRequest
            ' Builds the same filtered COUNT request as GetRecordsCount but does not execute it,
            ' so the caller can run it or combine it with other requests.
            If (Not TableName Is Nothing And Not ColumnName Is Nothing) And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                Dim Request As CALNENIX.SqlObjects.SelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)
                Dim colValue As Object
                Dim colOperator As QueryOperatorType
                With Request
                    .Tables.Add(TableName)
                    .Tables(TableName).AggregateExpressions.Add(New AggregrateCountExpression(TableName, ColumnName))

                    For Each strColumn In ColumnNameValues.Keys
                        colOperator = QueryOperatorType.equalTo
                        If TypeOf (ColumnNameValues(strColumn)) Is Array Then
                            colValue = ColumnNameValues(strColumn)(0)
                            If Not ColumnNameValues(strColumn)(1) Is Nothing Then
                                colOperator = CType(ColumnNameValues(strColumn)(1), QueryOperatorType)
                            End If
                        Else
                            colValue = ColumnNameValues(strColumn)
                        End If
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, strColumn, strColumn, colValue, ParameterDirection.Input, colOperator))

                    Next

                End With
                Return Request
            End If
            ' Nothing signals that TableName, ColumnName or ColumnNameValues was missing, so
            ' callers must check before executing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Get the next sequence number
        ''' </summary>
        ''' <param name="TableName">Table Name</param>
        ''' <param name="ColumnName">Column</param>
        ''' <param name="ColumnNameValues">The column parameter to query the table</param>
        Public Shared Function GetNextSequence(TableName As String, ColumnName As String, ColumnNameValues As Hashtable) As Integer
            ' Starts at 0, so missing arguments, a failed request or an empty table all return 1
            ' as the first sequence number.
            Dim nextSequenceId As Integer = 0
            If (Not TableName Is Nothing And Not ColumnName Is Nothing) And Not ColumnNameValues Is Nothing Then
                Dim strColumn As String
                Dim Request As CALNENIX.SqlObjects.SelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)
                Dim res As CALNENIX.SqlObjects.IQueryResult
                With Request
                    .Tables.Add(TableName)
                    .Tables(TableName).ResultColumns.Add(ColumnName)
                    .MaxRows = 1 ' Return 1 row
                    ' Sorting descending with one row returns the current maximum of ColumnName
                    ' among the filtered rows.
                    .OrderByColumns.Add(TableName, ColumnName, False) ' Sorting

                    For Each strColumn In ColumnNameValues.Keys
                        ' Values are passed straight to ParameterItem without array unpacking or
                        ' operator selection, so conditions here are given as plain values.
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, strColumn, strColumn, ColumnNameValues(strColumn)))
                    Next

                End With
                res = App.Execute(Request)
                If res.Success AndAlso Not res.DataSet Is Nothing AndAlso res.DataSet.Tables.Count > 0 _
                AndAlso res.DataSet.Tables(0).Rows.Count > 0 Then
                    ' Example: if the highest matching value is 7, nextSequenceId becomes 7 and 8
                    ' is returned.
                    nextSequenceId = CInt(res.DataSet.Tables(0).Rows(0)(ColumnName))
                End If
            End If
            Return nextSequenceId + 1
        End Function
        ''' <summary>
        ''' Returns the StaffNames text for one call code and submission type combination, or ""
        ''' when no row matches.
        ''' </summary>
        Public Shared Function GetStaffNamesAndRole(ByVal CallCode As String, ByVal SubmissionTypeCode As String) As String
            Dim selectRequest As CALNENIX.DataAccess.SimpleRequest
            Dim SQLStatement As New System.Text.StringBuilder
            With SQLStatement
                .Append("SELECT DISTINCT Abs_Call_Code, Submission_Type_Code,dbo.Get_SubmissionType_Staff_Names(Abs_Call_Code, Submission_Type_Code) as StaffNames ")
                .Append("FROM ABS_CALL_SUBMISSION_TYPE_STAFF where ABS_CALL_CODE = '")
                ' Nothing is treated as "", and single quotes are doubled so the value stays
                ' inside its SQL string literal. For example, O'Neil is written as O''Neil.
                .Append(If(CallCode, "").Replace("'", "''"))
                .Append("' and Submission_Type_Code = '")
                .Append(If(SubmissionTypeCode, "").Replace("'", "''"))
                .Append("'")
            End With
            ' The SQL text is wrapped in a SimpleRequest and run through ReturnDataTableQuery
            ' rather than App.Execute.
            selectRequest = New CALNENIX.DataAccess.SimpleRequest("mkt_list_master", SQLStatement.ToString, Nothing)
            Dim tmpDataset As DataSet = ReturnDataTableQuery(selectRequest)
            ' The DataSet is disposed when the Using block ends, after the first row's value has
            ' been read.
            Using tmpDataset
                If tmpDataset.Tables.Count > 0 AndAlso tmpDataset.Tables(0).Rows.Count > 0 Then
                    ' Only the first row is used, and the DISTINCT in the query collapses
                    ' duplicate rows for the same pair.
                    Return CType(tmpDataset.Tables(0).Rows(0)("StaffNames"), String)
                Else
                    Return ""
                End If
            End Using
        End Function

        ''' <summary>
        ''' Runs the SimpleRequest through App.GetData and returns the unpacked DataSet. Any
        ''' exception from GetData propagates to the caller.
        ''' </summary>
        Private Shared Function ReturnDataTableQuery(pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
            Dim RequestSet As CALNENIX.DataAccess.RequestSet = Nothing
            Dim resultSet As CALNENIX.Interfaces.IResultSet = Nothing
            Try
                RequestSet = New CALNENIX.DataAccess.RequestSet
                resultSet = App.GetData(pSelectRequest)
                Return resultSet.Unpack
            Finally
                If Not RequestSet Is Nothing Then
                    RequestSet.Clear()
                    RequestSet = Nothing
                End If
            End Try
        End Function
    End Class
End Namespace

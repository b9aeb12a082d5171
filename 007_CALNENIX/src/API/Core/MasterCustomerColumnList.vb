Imports System
Imports System.Collections.Generic
Imports System.ComponentModel

Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

Namespace API.Core

''' <summary>
''' Lists the column names of one table from INFORMATION_SCHEMA.COLUMNS, each name serving as both
''' code and display text.
''' </summary>
<Serializable()> _
    <Bindable(True)> _
    <ListBindable(True)> _
    <TypeConverterAttribute(GetType(CodeConverter))> _
    Public Class MasterCustomerColumnList
        Inherits Code

        Public Sub New(oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub
        Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject, TableName As String)
            MyBase.New(Row, ColumnName)
            ' Added as a fixed value rather than a column reference, so the table name itself goes
            ' into the condition instead of a row value.
            Parameters.Add("TABLE_NAME", TableName, False)
            _BusinessObject = oBusinessObject
        End Sub
        Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
        '
        ' Implementation
        '
        Protected Overrides Sub FillList()
            Const TABLE_INFORMATION_SCHEMA_COLUMNS As String = "INFORMATION_SCHEMA.COLUMNS"
            Dim request As IRequest
            Dim requestSet As IRequestSet
            Dim rs As IResultSet
            Dim ds As DataSet
            Dim cl As CodeList
            Dim paramItem As ICodeParameter
            Dim selectReq As SelectRequest
            Dim row As DataRow
            Dim cacheKey As String
            Dim hashKeyArray() As String

            ' 
            ' Strip the filter value from the hashkey if present... e.g. Class_Enrollment_Requirement_Status;CODE_VALUE where
            ' the hash key is refering to a table and column within that table i.e. Class_Enrollment_Requirement_Status.CODE_VALUE
            ' Table name has a '.' in it and the column 'CODE_VALUE'
            ' The last part is a DataTextField value to filter the list by
            ' we want the key to be the table name and column only 
            '
            cacheKey = HashKey
            ' Example: "A:B:C" splits into three parts, upper bound 2, and becomes "A:B". Keys of
            ' one or two parts, or with an empty second part, are kept whole.
            hashKeyArray = cacheKey.Split(":")
            If hashKeyArray.GetUpperBound(0) > 1 Then
                If hashKeyArray(1).Length > 0 Then
                    cacheKey = hashKeyArray(0) & ":" & hashKeyArray(1)
                End If
            End If

            cl = CType(App.CodeCache.Fetch(cacheKey), CodeList)
            ' An empty list counts as not cached, so a table with no rows here is queried again on
            ' every fill.
            If cl.Count = 0 Then
                requestSet = New RequestSet

                request = New SelectRequest(TABLE_INFORMATION_SCHEMA_COLUMNS, Nothing)
                selectReq = CType(request, SelectRequest)
                selectReq.AddTable(TABLE_INFORMATION_SCHEMA_COLUMNS, "")

                selectReq.AddColumn("COLUMN_NAME")

                For Each paramItem In _Parameters
                    ' Single quotes are doubled so the value stays inside the SQL literal, e.g.
                    ' O'Brien becomes O''Brien. A column reference's value names both the row column
                    ' and the INFORMATION_SCHEMA column (TABLE_NAME); a literal's name does.
                    If paramItem.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(paramItem.Value) Then
                        selectReq.AddCondition(paramItem.Value & "='" & Replace(CStr(_Row(paramItem.Value)), "'", "''") & "'")
                    Else
                        selectReq.AddCondition(If(paramItem.IsColumnReference, paramItem.Value, paramItem.Name) & "='" & Replace(paramItem.Value, "'", "''") & "'")
                    End If
                Next
                ' selectReq only aliases request; clearing it leaves the request itself intact for
                ' the set.
                selectReq = Nothing

                requestSet.Add(request)
                rs = App.GetData(requestSet)
                ds = rs.Unpack()

                For Each row In ds.Tables(TABLE_INFORMATION_SCHEMA_COLUMNS).Rows
                    If Not row.IsNull("COLUMN_NAME") Then
                        cl.Add(row("COLUMN_NAME"), row("COLUMN_NAME"))
                    End If
                Next
            End If
            ' Storing under both keys lets later lookups with this full key, or with any other
            ' filter suffix, reuse the same list.
            App.CodeCache.Store(HashKey, cl)
            App.CodeCache.Store(cacheKey, cl)
        End Sub 'FillList


    End Class


End Namespace

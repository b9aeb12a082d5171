Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System

Namespace API.Core

    ''' <summary>
    ''' All cached tables live in one DataSet and are found by table name.
    ''' </summary>
    <Serializable()> Public Class DataCache
        Implements IDisposable
        Private _data As DataSet
        Public Sub New()
            ' create the data set 
            _data = New DataSet
            ' With constraints off, merging rows that break keys or relations does not make Merge
            ' throw.
            _data.EnforceConstraints = False
        End Sub

        ' Fetch data rows from the cache for the provided table.
        Public Function GetData(ByVal TableName As String, Optional ByVal Condition As String = "") As DataRow()

            ' For a table that was never cached, an empty array is returned, never Nothing.
            ' Condition is a DataTable.Select filter such as "Status = 'A'". An empty Condition
            ' returns every row.
            If (_data.Tables.Contains(TableName)) Then
                ' retrieve the rows - we need all columns
                If (Condition = "") Then
                    Return CType(_data.Tables(TableName).Select(), DataRow())
                Else
                    Return CType(_data.Tables(TableName).Select(Condition), DataRow())
                End If

            End If

            ' We return an empty list of Datarows if nothing has been cached for this table.
            Return CType(Array.CreateInstance(GetType(DataRow), 0), DataRow())
        End Function

        ' Add/Merge DataTable to Cache
        Public Sub Add(ByVal Table As DataTable)
            ' A new table name adds a table. An existing name merges rows into it: rows with a
            ' matching primary key are updated, and without a key they are appended.
            _data.Merge(Table)
        End Sub

        ' Returns if a TableName is already cached.
        Public Function ContainsTable(ByVal TableName As String) As Boolean
            Return (_data.Tables.Contains(TableName))
        End Function

        ' Provides the total count of tables cached.
        Public Function Count() As Integer
            Return _data.Tables.Count
        End Function

        ' Clears all cache or just the given one if a given tablename is non-empty.
        Public Function Clear(Optional ByVal TableName As String = "") As Boolean
            ' An empty name drops every table. An unknown name is ignored.
            If TableName = "" Then
                _data.Tables.Clear()
            ElseIf _data.Tables.Contains(TableName) Then
                _data.Tables.Remove(TableName)
            End If

        End Function

        'Clear references
        Friend Sub Dispose() Implements IDisposable.Dispose

            If _data IsNot Nothing Then
                _data.Clear()
                _data.Dispose()
            End If
            _data = Nothing
        End Sub

    End Class
End Namespace

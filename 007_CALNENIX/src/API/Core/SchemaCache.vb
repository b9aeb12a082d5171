' Caches table schemas as row-free DataTables, fetched from the server on first use.
' GetSchema(ISchema) is the entry point. Under a lock, it builds a missing table with
' CreateSchemaTable, which takes the raw schema from PrefetchData, sets the primary key, and
' passes it to AddSchema to gain bookkeeping columns before it is stored. _prefetchData keeps raw
' fetched schemas and _data keeps finished ones. Callers get clones, so changes to a returned
' table do not reach the cache.
Imports CALNENIX.SqlObjects

Namespace API.Core

  <Serializable>
  Public Class SchemaCache
    Implements IDisposable

    Public Sub New()
    End Sub

    Private _data As New DataSet
    Private _prefetchData As New DataSet
    ''' <summary>
    ''' Guards _data in GetSchema(ISchema) and Clear; PrefetchData is reached only from inside that
    ''' lock, through CreateSchemaTable.
    ''' </summary>
    Private _SyncRoot As New Object

    Private Function PrefetchData(ByVal TableName As String, PrefetchTableList As String) As DataTable
      Dim sTableName As String
      Dim requests As QueryRequestCollection = Nothing
      Dim results As QueryResultCollection

      Try
        PrefetchData = _prefetchData.Tables(TableName)

        ' A batch is built only on a miss, so a table already fetched with an earlier batch costs
        ' no server call.
        If PrefetchData Is Nothing Then
          requests = New QueryRequestCollection
          requests.Add(New TableSchemaRequest(TableName))
          ' The set starts with the requested table and ignores case. With TableName "ORDERS" and
          ' list "Orders,Lines,,LINES", only ORDERS and Lines are requested: the empty entry is
          ' dropped by the split, and the duplicates fail HashSet.Add.
          Dim requested As New System.Collections.Generic.HashSet(Of String)(New String() {TableName}, StringComparer.OrdinalIgnoreCase)

          If Not String.IsNullOrEmpty(PrefetchTableList) Then
            For Each sTableName In PrefetchTableList.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
              If Not _prefetchData.Tables.Contains(sTableName) AndAlso requested.Add(sTableName) Then requests.Add(New TableSchemaRequest(sTableName))
            Next
          End If

          results = [Global].App.Execute(requests)

          For Each result As IQueryResult In results
            If Not result Is Nothing AndAlso result.Success Then
              ' Only the first table of each successful result is kept, cloned so just its columns
              ' are stored; null or failed results are skipped.
              _prefetchData.Tables.Add(result.DataSet.Tables(0).Clone)
            End If
          Next

          ' If the requested table's own fetch failed, this is Nothing and the Clone below throws
          ' NullReferenceException.
          PrefetchData = _prefetchData.Tables(TableName)
        End If

      Catch ex As Exception
        Throw
      End Try

      ' A clone is returned so CreateSchemaTable can rename columns and set keys without changing
      ' the prefetched copy.
      Return PrefetchData.Clone
    End Function

    Public Function GetSchema(ByVal TableName As String) As DataTable
      Dim Schema As DataTable
      ' Reads only finished schemas and never fetches, so a table not yet built through the
      ' ISchema overload gives Nothing.
      Schema = _data.Tables(TableName)
      If Not Schema Is Nothing Then
        Return Schema.Clone
      End If

      Return Nothing
    End Function

    Public Function GetSchema(ByVal Schema As ISchema) As DataTable
      Dim table As DataTable
      Dim TableName As String

      TableName = Schema.TableName
      SyncLock _SyncRoot
        ' Checked under the lock so two threads that both missed do not both fetch.
        If Not _data.Tables.Contains(TableName) Then
          CreateSchemaTable(Schema)
        End If

        table = _data.Tables(TableName)
        Return table.Clone
      End SyncLock
    End Function

    Private Function CreateSchemaTable(ByVal Schema As ISchema) As DataTable
      Dim i As Integer
      ' Sized from the key count; an empty PrimaryKey gives a zero-length array and the table ends
      ' up with no key.
      Dim cols(0 To Schema.PrimaryKey.Count - 1) As DataColumn
      Dim table As DataTable
      Dim TableName As String

      TableName = Schema.TableName
      table = Me.PrefetchData(TableName, Schema.PrefetchSchemas)
      'This allows Views to be returned by the SQL function GetSchemaFor and to have primary keys
      If table.TableName.ToUpper.Contains("_VW") Then
        For Each col As DataColumn In table.Columns
          col.ColumnName = col.ColumnName.ToUpper
        Next
      End If

      i = 0
      For Each prop As IPropertyInfo In Schema.PrimaryKey
        ' Each key property must be an IValuePropertyInfo or the cast throws; columns are looked
        ' up by the upper-cased column name.
        cols(i) = table.Columns(CType(prop, IValuePropertyInfo).ColumnName.ToUpper)
        i += 1
      Next
      table.PrimaryKey = cols

      Me.AddSchema(table)

      Return table
    End Function

    Private Sub AddSchema(ByVal Table As DataTable)
      ' A table whose name is already stored is left as it is, and no columns are added to it.
      If Not _data.Tables.Contains(Table.TableName) Then
        Dim col As DataColumn
        ' Each bookkeeping column is appended after the schema's own columns only if absent;
        ' _Filled defaults to 0, _ObjectState to 2, the level columns to DBNull.
        If Not Table.Columns.Contains("_Filled") Then
          col = New DataColumn("_Filled", GetType(Integer))
          col.AllowDBNull = True
          col.DefaultValue = 0
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_FilledLevelOne") Then
          col = New DataColumn("_FilledLevelOne", GetType(Integer))
          col.AllowDBNull = True
          col.DefaultValue = DBNull.Value
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_FilledLevelTwo") Then
          col = New DataColumn("_FilledLevelTwo", GetType(Integer))
          col.AllowDBNull = True
          col.DefaultValue = DBNull.Value
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_FilledLevelThree") Then
          col = New DataColumn("_FilledLevelThree", GetType(Integer))
          col.AllowDBNull = True
          col.DefaultValue = DBNull.Value
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_ObjectState") Then
          col = New DataColumn("_ObjectState", GetType(Integer))
          col.AllowDBNull = True
          col.DefaultValue = 2
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_GUID") Then
          col = New DataColumn("_GUID", GetType(String))
          col.AllowDBNull = True
          col.DefaultValue = String.Empty
          Table.Columns.Add(col)
        End If
        If Not Table.Columns.Contains("_HasTemporaryKey") Then
          col = New DataColumn("_HasTemporaryKey", GetType(Boolean))
          col.AllowDBNull = True
          col.DefaultValue = False
          Table.Columns.Add(col)
        End If

        _data.Tables.Add(Table)
      End If
    End Sub

    Public Function Count() As Integer
      Return _data.Tables.Count
    End Function

    Public Function Clear(Optional ByVal TableName As String = "") As Boolean
      SyncLock _SyncRoot
        ' The default empty name drops every cached schema; a name that is not cached is ignored.
        If TableName = "" Then
          _data.Tables.Clear()
        Else
          If _data.Tables.Contains(TableName) Then
            _data.Tables.Remove(TableName)
          End If
        End If
      End SyncLock
    End Function

    Friend Sub Dispose() Implements IDisposable.Dispose
      ' Releases only _data; _prefetchData keeps its fetched schemas.
      If Not _data Is Nothing Then
        _data.Clear()
        _data.Dispose()
      End If
      _data = Nothing
    End Sub

  End Class

End Namespace

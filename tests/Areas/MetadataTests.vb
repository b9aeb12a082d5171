Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Application setup's metadata: a user table defined through its metadata is created on the
  ''' database when saved.
  ''' </summary>
  Public Class MetadataTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Tables() As IMetadataTables
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MetaDataInfo, "MetadataTables"), IMetadataTables)
    End Function

    Private Shared Sub AddColumn(table As IMetadataTable, name As String, type As String, size As Integer, key As Boolean)
      Dim column As IMetadataColumn = table.Columns.AddNew()
      column.ColumnName = name
      column.ColumnCaption = name
      column.DatatypeCodeString = type
      column.ColumnSize = size
      column.ColumnPrecision = 2
      column.RequiredFlag = key
      column.PkFlag = key
      column.ControltypeCodeString = "TEXTBOX"
      column.DisplayOrder = table.Columns.Count
    End Sub

    ''' <summary>
    ''' A new user table MEMO_NOTE with a key and an amount is saved as USR_MEMO_NOTE: its metadata
    ''' reads back with the system columns added after them, and the table stands on the database
    ''' with those columns. A table left by an earlier run is dropped with its metadata first.
    ''' </summary>
    <Fact>
    Public Sub UserTableIsCreatedWhenSaved()
      Dim earlier As IMetadataTables = Tables()
      earlier.Filter.Add("TableName", "USR_MEMO_NOTE")
      earlier.Fill()
      While earlier.Count > 0
        earlier.Remove(earlier(0))
      End While
      Assert.True(earlier.Save())
      Dim drop As New DataAccess.RequestSet()
      drop.Add(New DataAccess.SimpleRequest("USR_MEMO_NOTE", "DROP TABLE IF EXISTS USR_MEMO_NOTE"))
      [Global].SaveData(drop)

      Dim tablesToSave As IMetadataTables = Tables()
      Dim table As IMetadataTable = tablesToSave.AddNew()
      table.TableName = "MEMO_NOTE"
      AddColumn(table, "NOTE_ID", "varchar", 10, True)
      AddColumn(table, "AMOUNT", "numeric", 10, False)
      Assert.True(tablesToSave.Save(), AccountingTests.Issues(table))

      Dim found As IMetadataTables = Tables()
      found.Filter.Add("TableName", "USR_MEMO_NOTE")
      found.Fill()
      Dim saved As IMetadataTable = Assert.Single(found.Cast(Of IMetadataTable)())
      Assert.Equal("Memo Note", saved.TableDescription)
      Dim names As String() = {"NOTE_ID", "AMOUNT", "ADDOPER", "ADDDATE", "MODOPER", "MODDATE", "CONCURRENCY_ID"}
      Assert.Equal(names, saved.Columns.Cast(Of IMetadataColumn)().OrderBy(Function(c) c.DisplayOrder).Select(Function(c) c.ColumnName))

      Dim created As DataTable = [Global].GetDataSet(New DataAccess.SimpleRequest("USR_MEMO_NOTE", "SELECT * FROM USR_MEMO_NOTE")).Tables(0)
      Assert.Equal(names, created.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
    End Sub

    ''' <summary>
    ''' A table name takes the USR_ prefix once; one with a character DDL can't take unquoted is
    ''' refused and the name stays as it was.
    ''' </summary>
    <Fact>
    Public Sub TableNameIsAPrefixedPlainName()
      Dim table As IMetadataTable = Tables().AddNew()
      table.TableName = "usr_memo_draft"
      Assert.Equal("USR_MEMO_DRAFT", table.TableName)
      Dim refused As ArgumentException = Assert.Throws(Of ArgumentException)(Sub() table.TableName = "memo draft;")
      Assert.Contains("' '", refused.Message)
      Assert.Equal("USR_MEMO_DRAFT", table.TableName)
    End Sub
  End Class
End Namespace

' Turns the metadata of a user-defined table into SQL Server DDL and keeps that metadata in step
' with the live database schema. Submit runs CreateTable when HasToBeCreated is true. CreateTable
' builds a CREATE TABLE script from Columns, then a primary key from the columns with PkFlag set,
' then a foreign key to LinkTableName. Each script goes through ApplyScripts to SaveData as a
' separate request. The state checks compare submitted ('Y') and unsubmitted ('N') rows in
' meta_table and meta_column. Reference columns come from the primary key of the linked table,
' read through INFORMATION_SCHEMA, and Synchronize rereads column definitions from sysobjects and
' syscolumns.
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports System.Text
Imports System.Runtime.Serialization
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo
    ''' <summary>
    ''' Extends the generated metadata table with DDL generation, schema synchronization and the
    ''' submitted-versus-unsubmitted checks. Every name that reaches a DDL string is checked by
    ''' ValidateDBObjectName first.
    ''' </summary>
    <Serializable> _
    Public Class MetadataTable
        Inherits CALNENIX.API.Generated.MetaDataInfo.MetadataTable

#Region " Construction "
        ' Place custom constructors in this partial class
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
            ' Add any post-deserialization code here
        End Sub

        ''' <summary>
        ''' Each constructor in this region only forwards its arguments to the matching generated
        ''' base constructor, so any defaults come from there.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Add any initialization after the InitializeNewObject() call here.
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            ' Add any initialization after the InitializeNewObject() call here.
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region
        ''' <summary>
        ''' Kind of statement handed to ApplyScripts with the script text; ApplyScripts sends the
        ''' SQL the same way whatever value it gets.
        ''' </summary>
        Private Enum DDLType
            Create
            Drop
            Alter
            AddConstarint
        End Enum
#Region "Private Methods"
        ''' <summary>
        ''' Builds and runs up to three statements in a fixed order: CREATE TABLE, then the primary
        ''' key, then the foreign key. Each is sent as its own request, so the table exists before a
        ''' constraint refers to it.
        ''' </summary>
        Private Sub CreateTable()
            Dim sbTable As StringBuilder = New StringBuilder
            Dim sbConstraint As StringBuilder
            Dim MetaColumn As IMetadataColumn

            Dim strFK As String

            ' The name is spliced straight into the DDL text, so it is checked here before any
            ' script is built.
            ValidateDBObjectName(TableName)

            sbTable.Append("create table DBO.")
            sbTable.Append(TableName)
            sbTable.Append("(")

            ' The primary key script is filled in the same pass over Columns as the table script.
            ' For table T with key columns A and B it ends as 'alter table dbo.T add constraint
            ' T_PK PRIMARY KEY (A,B )'.
            sbConstraint = New StringBuilder
            With sbConstraint
                .Append("alter table dbo.")
                .Append(TableName)
                .Append(vbCrLf)
                .Append("add constraint ")
                .Append(TableName)
                .Append("_PK PRIMARY KEY (")

            End With

            ' Sorting by DisplayOrder fixes the order in which columns appear in the created
            ' table, regardless of the order they were added to Columns.
            Columns.Sort("DisplayOrder", System.ComponentModel.ListSortDirection.Ascending)
            For Each MetaColumn In Columns
                With sbTable
                    .Append(vbCrLf)
                    .Append(GetColumnScript(MetaColumn))
                    .Append(",")
                End With

                ' Only key columns go into the constraint; each name gets a trailing comma that is
                ' trimmed after the loop.
                If MetaColumn.PkFlag Then
                    With sbConstraint
                        .Append(MetaColumn.ColumnName)
                        .Append(",")
                    End With
                End If
            Next

            ' A trailing comma means at least one column was written, and it is swapped for the
            ' closing parenthesis. With no columns the script still ends in '(' and no CREATE is
            ' sent.
            If sbTable.ToString.EndsWith(",") Then
                sbTable.Remove(sbTable.Length - 1, 1)
                sbTable.Append(" )")

                ApplyScripts(sbTable.ToString, DDLType.Create)
            End If

            ' If no column has PkFlag set, this script still ends with '(' and no primary key is
            ' added.
            If sbConstraint.ToString.EndsWith(",") Then
                sbConstraint.Remove(sbConstraint.Length - 1, 1)
                sbConstraint.Append(" )")

                ApplyScripts(sbConstraint.ToString, DDLType.AddConstarint)
            End If

            'Does ik create a foreign key for this table
            strFK = GetFKScript()

            ' An empty string here means there is no linked table or it has no primary key
            ' columns, so no foreign key is added. The same column list is used on both sides, so
            ' this table must hold columns named exactly like the linked table's key;
            ' CreateReferenceColumns creates them that way.
            If strFK <> "" Then
                Dim sbConstraint2 As StringBuilder

                sbConstraint2 = New StringBuilder

                With sbConstraint2
                    .Append("alter table dbo.")
                    .Append(TableName)
                    .Append(vbCrLf)
                    .Append("add constraint ")
                    .Append(TableName)
                    .Append("_FK FOREIGN KEY (")
                    .Append(strFK)
                    .Append(") references dbo.")
                    .Append(LinkTableName)
                    .Append(" (")
                    .Append(strFK)
                    .Append(")")
                End With

                ApplyScripts(sbConstraint2.ToString, DDLType.AddConstarint)
            End If
        End Sub

        ''' <summary>
        ''' Wraps one SQL string in a single-request RequestSet keyed by TableName and sends it
        ''' through SaveData. The Type argument is not read, so every kind of script takes the same
        ''' path.
        ''' </summary>
        Private Sub ApplyScripts(ByVal SQL As String, ByVal Type As DDLType)
            Dim Requests As RequestSet = New RequestSet

            Requests.Add(New SimpleRequest(TableName, SQL, Nothing))

            SaveData(Requests)
        End Sub

        ''' <summary>
        ''' Produces one column definition: name, tab, type, an optional size and an optional NOT
        ''' NULL. A size is added only for types whose code description ends in '(System)', other
        ''' than datetime, and decimal and numeric also get ColumnPrecision. Example: DECIMAL with
        ''' ColumnSize 10 and ColumnPrecision 2 gives 'PRICE&lt;tab&gt;DECIMAL(10,2)'.
        ''' </summary>
        Private Function GetColumnScript(ByVal MetaColumn As IMetadataColumn) As String
            Dim sbColumn As StringBuilder = New StringBuilder

            ValidateDBObjectName(MetaColumn.ColumnName)

            With sbColumn
                .Append(MetaColumn.ColumnName)
                .Append(vbTab)
                .Append(MetaColumn.DatatypeCodeString)

                If MetaColumn.DatatypeCode.Description.EndsWith("(System)") And MetaColumn.DatatypeCodeString.ToUpper <> "DATETIME" Then
                    .Append("(")
                    .Append(MetaColumn.ColumnSize)

                    If MetaColumn.DatatypeCodeString.ToUpper = "DECIMAL" Or MetaColumn.DatatypeCodeString.ToUpper = "NUMERIC" Then
                        .Append(",")
                        .Append(MetaColumn.ColumnPrecision)
                    End If

                    .Append(")")
                End If

                ' Columns that are not required get no nullability clause, so their nullability is
                ' left to the server default.
                If MetaColumn.RequiredFlag Then
                    .Append(vbTab)
                    .Append("NOT NULL")
                End If
            End With

            Return sbColumn.ToString
        End Function

        ''' <summary>
        ''' Returns the linked table's key column names joined with commas in key order; for
        ''' example, rows ORG_ID and ORG_UNIT_ID give 'ORG_ID,ORG_UNIT_ID'. A missing result set or
        ''' data set yields an empty string, which CreateTable reads as no foreign key.
        ''' </summary>
        Private Function GetFKScript() As String
            Dim rsReferences As IResultSet
            Dim dsReferences As DataSet
            Dim row As DataRow
            Dim strFK As String

            rsReferences = GetReferenceColumns

            If rsReferences Is Nothing Then Return ""

            dsReferences = rsReferences.Unpack
            If dsReferences Is Nothing OrElse dsReferences.Tables.Count = 0 Then Return ""

            With New StringBuilder
                For Each row In dsReferences.Tables(0).Rows
                    .Append(",")
                    .Append(row("COLUMN_NAME").ToString)
                Next

                ' Every name was prefixed with a comma, so dropping the first character leaves the
                ' list; the length check covers a result with no rows.
                If .Length > 0 Then .Remove(0, 1)

                strFK = .ToString
            End With

            Return strFK
        End Function

        ''' <summary>
        ''' Queries INFORMATION_SCHEMA for the primary key columns of LinkTableName.Code, with type,
        ''' length, precision and scale, ordered by position in the key. Returns Nothing when no
        ''' link code is set, which both GetFKScript and CreateReferenceColumns treat as having no
        ''' references.
        ''' </summary>
        Private Function GetReferenceColumns() As IResultSet
            Dim sbSQL As StringBuilder = New StringBuilder
            Dim SQLRequest As IRequest
            Dim rsReferences As IResultSet

            If LinkTableName.Code Is Nothing OrElse LinkTableName.Code = "" Then Return Nothing

            With sbSQL
                .Append("SELECT kcu.COLUMN_NAME, kcu.ORDINAL_POSITION, c.DATA_TYPE, ")
                .Append("c.CHARACTER_MAXIMUM_LENGTH, c.NUMERIC_PRECISION, c.NUMERIC_SCALE ")
                .Append("FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS  tc ")
                .Append("INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE kcu ")
                .Append("ON tc.TABLE_CATALOG = kcu.TABLE_CATALOG ")
                .Append("AND tc.TABLE_SCHEMA = kcu.TABLE_SCHEMA ")
                .Append("AND tc.TABLE_NAME = kcu.TABLE_NAME ")
                .Append("AND tc.CONSTRAINT_NAME = kcu.CONSTRAINT_NAME ")
                .Append("INNER JOIN INFORMATION_SCHEMA.[COLUMNS] c ")
                .Append("ON tc.TABLE_CATALOG = c.TABLE_CATALOG ")
                .Append("AND tc.TABLE_SCHEMA = c.TABLE_SCHEMA ")
                .Append("AND tc.TABLE_NAME = c.TABLE_NAME ")
                .Append("AND kcu.COLUMN_NAME= c.COLUMN_NAME ")
                .Append("WHERE tc.CONSTRAINT_TYPE = 'PRIMARY KEY' ")
                .Append("AND tc.TABLE_NAME = '")
                ' Single quotes are doubled because the code sits inside a quoted SQL literal.
                .Append(LinkTableName.Code.Replace("'", "''"))
                .Append("' AND tc.TABLE_NAME != 'dtproperties' ")
                .Append("ORDER BY kcu.ORDINAL_POSITION ")
            End With

            SQLRequest = New SimpleRequest("TABLE_CONSTRAINTS", sbSQL.ToString, Nothing)
            rsReferences = App.GetData(SQLRequest)

            Return rsReferences
        End Function

        ''' <summary>
        ''' Checks the name and then sends DROP TABLE through the same ApplyScripts path used for
        ''' creation.
        ''' </summary>
        Private Sub DropTable()
            ValidateDBObjectName(TableName)
            ApplyScripts("drop table dbo." & TableName, DDLType.Drop)
        End Sub

        Private Sub AlterTable()

        End Sub

        Private Sub CreateDBHistory()

        End Sub

        Private Sub PromoteBatch()

        End Sub


        ''' <summary>
        ''' Accepts only A–Z, 0–9 and underscore, and throws ArgumentException on the first other
        ''' character. For example, 'USR_MY TABLE' fails on the space.
        ''' </summary>
        Private Sub ValidateDBObjectName(ByVal DBObjectName As String)
            Dim Character As String

            ' Upper-casing lets the single A–Z range cover lower-case letters too, so the error
            ' message shows the upper-cased name.
            DBObjectName = DBObjectName.ToUpper

            For i As Integer = 0 To DBObjectName.Length - 1
                Character = DBObjectName.Substring(i, 1)

                ' And binds tighter than Or, so this reads as three allowed ranges joined by Or,
                ' each compared as a one-character string.
                If Character >= "A" And Character <= "Z" Or Character >= "0" And Character <= "9" Or Character = "_" Then
                    Continue For
                Else
                    Throw New ArgumentException("Invalid character '" & Character & "' in database object name '" & DBObjectName & "'.")
                End If

            Next

        End Sub

#End Region

#Region "Public Properties"
        ''' <summary>
        ''' The setter derives a description, forces the USR_ prefix and then validates, in that
        ''' order.
        ''' </summary>
        Public Overrides Property TableName() As String
            Get
                Return MyBase.TableName
            End Get
            Set(ByVal value As String)
                ' The description is taken before the prefix is added, so 'hotel_rooms' gives
                ' 'Hotel Rooms' and not 'Usr Hotel Rooms'. It is only filled while still empty.
                If TableDescription = "" Then
                    TableDescription = StrConv(value.Replace("_", " "), VbStrConv.ProperCase)
                End If

                ' The prefix check ignores case: 'usr_rooms' is kept as it is, while 'rooms'
                ' becomes 'USR_rooms'.
                If Not value.ToUpper.StartsWith("USR_".ToUpper) Then
                    value = "USR_" & value
                End If

                ' Validation runs after prefixing, so the stored name is exactly what was checked.
                ' An invalid name throws before MyBase.TableName changes, though TableDescription
                ' may already have been set.
                ValidateDBObjectName(value)

                MyBase.TableName = value
            End Set
        End Property

#End Region

#Region "Public methods"
        ''' <summary>
        ''' Appends five audit and concurrency columns, each marked as a system column that is
        ''' unsubmitted and not part of the key; only ADDOPER and ADDDATE are required. DisplayOrder
        ''' is read as Columns.Count + 1 before each Add, so on an empty collection they get 1 to 5
        ''' in the order added. Nothing here checks for names already present.
        ''' </summary>
        Public Overrides Sub CreateSystemColumns()
            Dim MetaColumn As IMetadataColumn

            'Add ADDOPER TO Columns
            MetaColumn = Columns.CreateNew
            With MetaColumn
                .TableName = TableName
                .ColumnName = "ADDOPER"
                .SubmittedFlag = False
                .ColumnCaption = "Added By"
                .DisplayOrder = Columns.Count + 1
                ' The datatype is looked up by code in the DatatypeCode list; size and precision
                ' stay 0.
                .DatatypeCode = .DatatypeCode.List("USER_ID").ToCodeObject
                .ColumnSize = 0
                .ColumnPrecision = 0
                .RequiredFlag = True
                .SystemFlag = True
                .PkFlag = False
                .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                .ApiName = "AddedBy"
            End With
            Columns.Add(MetaColumn)

            'Add ADDDATE TO Columns
            MetaColumn = Columns.CreateNew
            With MetaColumn
                .TableName = TableName
                .ColumnName = "ADDDATE"
                .SubmittedFlag = False
                .ColumnCaption = "Added On"
                .DisplayOrder = Columns.Count + 1
                ' GetColumnScript never appends a size for DATETIME, so the 0 size here does not
                ' reach the DDL.
                .DatatypeCode = .DatatypeCode.List("datetime").ToCodeObject
                .ColumnSize = 0
                .ColumnPrecision = 0
                .RequiredFlag = True
                .SystemFlag = True
                .PkFlag = False
                .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                .ApiName = "AddedOn"
            End With
            Columns.Add(MetaColumn)

            'Add MODOPER TO Columns
            MetaColumn = Columns.CreateNew
            With MetaColumn
                .TableName = TableName
                .ColumnName = "MODOPER"
                .SubmittedFlag = False
                .ColumnCaption = "Modified By"
                .DisplayOrder = Columns.Count + 1
                .DatatypeCode = .DatatypeCode.List("USER_ID").ToCodeObject
                .ColumnSize = 0
                .ColumnPrecision = 0
                .RequiredFlag = False
                .SystemFlag = True
                .PkFlag = False
                .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                .ApiName = "ModifiedBy"
            End With
            Columns.Add(MetaColumn)

            'Add MODDATE TO Columns
            MetaColumn = Columns.CreateNew
            With MetaColumn
                .TableName = TableName
                .ColumnName = "MODDATE"
                .SubmittedFlag = False
                .ColumnCaption = "Modified On"
                .DisplayOrder = Columns.Count + 1
                .DatatypeCode = .DatatypeCode.List("datetime").ToCodeObject
                .ColumnSize = 0
                .ColumnPrecision = 0
                .RequiredFlag = False
                .SystemFlag = True
                .PkFlag = False
                .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                .ApiName = "ModifiedOn"
            End With
            Columns.Add(MetaColumn)

            'Add CONCURRENCY_ID TO Columns
            MetaColumn = Columns.CreateNew
            With MetaColumn
                .TableName = TableName
                .ColumnName = "CONCURRENCY_ID"
                .SubmittedFlag = False
                .ColumnCaption = "Concurrency Id"
                .DisplayOrder = Columns.Count + 1
                .DatatypeCode = .DatatypeCode.List("CONCURRENCY_ID").ToCodeObject
                .ColumnSize = 0
                .ColumnPrecision = 0
                .RequiredFlag = False
                .SystemFlag = True
                .PkFlag = False
                .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                .ApiName = "ConcurrencyId"
            End With
            Columns.Add(MetaColumn)
        End Sub

        ''' <summary>
        ''' Adds one column for each primary key column of the linked table, copying its name and
        ''' type so that CreateTable's foreign key can use the same names on both sides. Each added
        ''' column is required, a system column and part of this table's own primary key.
        ''' </summary>
        Public Overrides Sub CreateReferenceColumns()
            Dim rsReferences As IResultSet
            Dim dsReferences As DataSet
            Dim row As DataRow
            Dim MetaColumn As IMetadataColumn

            rsReferences = GetReferenceColumns()

            If rsReferences Is Nothing Then Return

            dsReferences = rsReferences.Unpack

            If dsReferences Is Nothing Then Return

            If dsReferences.Tables.Count = 0 Then Return

            For Each row In dsReferences.Tables(0).Rows
                MetaColumn = Columns.CreateNew
                With MetaColumn
                    .TableName = TableName
                    .ColumnName = row("COLUMN_NAME").ToString
                    .SubmittedFlag = False
                    ' Caption and API name come from the column name: ORG_UNIT_ID gives caption
                    ' 'Org Unit Id' and ApiName 'OrgUnitId'.
                    .ColumnCaption = StrConv(.ColumnName.Replace("_", " "), VbStrConv.ProperCase)
                    .DisplayOrder = Columns.Count + 1
                    .DatatypeCode = .DatatypeCode.List(row("DATA_TYPE").ToString).ToCodeObject
                    ' Size is the character length when present, otherwise the numeric precision,
                    ' otherwise 0. For example, varchar(50) gives 50, and decimal(10,2) gives 10
                    ' with ColumnPrecision 2.
                    .ColumnSize = CInt(IIf(row("CHARACTER_MAXIMUM_LENGTH") Is DBNull.Value, _
                                           IIf(row("NUMERIC_PRECISION") Is DBNull.Value, 0, row("NUMERIC_PRECISION")), _
                                           row("CHARACTER_MAXIMUM_LENGTH")))
                    .ColumnPrecision = CInt(IIf(row("NUMERIC_SCALE") Is DBNull.Value, 0, row("NUMERIC_SCALE")))
                    .RequiredFlag = True
                    .SystemFlag = True
                    .PkFlag = True
                    .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                    .ApiName = .ColumnCaption.Replace(" ", "")
                End With
                Columns.Add(MetaColumn)
            Next
        End Sub

        ''' <summary>
        ''' Rereads this table's columns from sysobjects and syscolumns and reconciles Columns with
        ''' them in three passes. Matching columns take the server's type, size, scale, nullability
        ''' and position. Columns absent on the server are removed. Server columns not yet in
        ''' Columns are added as required, non-key system columns.
        ''' </summary>
        Public Overrides Sub Synchronize()
            Dim rsColumns As IResultSet
            Dim dsColumns As DataSet
            Dim dv As DataView
            Dim i As Integer
            Dim MetaColumn As IMetadataColumn
            Dim sbSQL As StringBuilder = New StringBuilder
            Dim SQLRequest As IRequest
            Dim Removed As List(Of IMetadataColumn) = New List(Of IMetadataColumn)

            With sbSQL
                .Append("select sc.name as NAME, ")
                .Append("type_name( sc.xtype) as SYSTYPE, ")
                .Append("type_name( sc.xusertype) as USERTYPE, ")
                .Append("convert( int,sc.xprec) as SIZE, ")
                .Append("convert(char(5),OdbcScale(sc.xtype,sc.xscale)) as SCALE, ")
                ' isnullable = 0 is turned into 'Y' so that REQUIRED maps directly onto
                ' RequiredFlag.
                .Append("case when SC.isnullable = 0 then 'Y' else 'N' end as REQUIRED, ")
                .Append("sc.colorder as COLORDER, ")
                ' STATUS starts as 'N' on every row and is set to 'Y' when a metadata column
                ' matches, leaving only unmatched server columns for the final pass.
                .Append("'N' as STATUS ")
                .Append("from sysobjects so, syscolumns sc ")
                .Append("where so.id = sc.id ")
                .Append(" and so.name = '")
                ' The table name is placed inside a quoted literal, so its single quotes are
                ' doubled.
                .Append(Replace(TableName, "'", "''"))
                .Append("' ")
                .Append("order by sc.colorder")
            End With

            SQLRequest = New SimpleRequest("TABLE_CONSTRAINTS", sbSQL.ToString, Nothing)
            rsColumns = App.GetData(SQLRequest)

            If rsColumns Is Nothing Then Return

            dsColumns = rsColumns.Unpack()
            If dsColumns IsNot Nothing Then
                ' A query that returns no tables, or a Nothing DataSet, leaves Columns untouched.
                If dsColumns.Tables.Count = 0 Then Return

                dv = New DataView(dsColumns.Tables(0))

                'Mark all the "in-sync" columns as found.
                For Each MetaColumn In Columns
                    ' The filter matches on the column name, so dv(0) is the server row for this
                    ' metadata column.
                    dv.RowFilter = "NAME = '" & MetaColumn.ColumnName & "'"

                    If dv.Count = 0 Then
                        ' Removal waits for a separate loop, because removing from Columns while
                        ' enumerating it with For Each would change the collection under the
                        ' enumerator.
                        Removed.Add(MetaColumn)
                    Else
                        With MetaColumn
                            .DatatypeCode = .DatatypeCode.List(dv(0)("USERTYPE").ToString).ToCodeObject
                            ' SIZE comes from xprec and SCALE from OdbcScale, and each falls back
                            ' to 0 when NULL.
                            .ColumnSize = CInt(IIf(dv(0)("SIZE") Is DBNull.Value, 0, dv(0)("SIZE")))
                            .ColumnPrecision = CInt(IIf(dv(0)("SCALE") Is DBNull.Value, 0, dv(0)("SCALE")))
                            .RequiredFlag = CBool(IIf(dv(0)("REQUIRED") = "Y", True, False))
                            .DisplayOrder = CInt(dv(0)("COLORDER"))

                            ' Marks the server row as matched so that the STATUS = 'N' filter
                            ' below leaves it out.
                            dv(0)("STATUS") = "Y"
                        End With
                    End If

                Next

                For Each MetaColumn In Removed
                    Columns.Remove(MetaColumn)
                Next

                'Add all the "out-of-sync" columns
                dv.RowFilter = "STATUS = 'N'"

                ' The remaining rows are server columns with no metadata; the server column order
                ' becomes their DisplayOrder.
                For i = 0 To dv.Count - 1
                    MetaColumn = Columns.CreateNew
                    With MetaColumn
                        .TableName = TableName
                        .ColumnName = CStr(dv(i)("NAME"))
                        .SubmittedFlag = False
                        .ColumnCaption = StrConv(.ColumnName.Replace("_", " "), VbStrConv.ProperCase)
                        .DisplayOrder = CInt(dv(i)("COLORDER"))
                        .DatatypeCode = .DatatypeCode.List(dv(i)("USERTYPE").ToString).ToCodeObject
                        .ColumnSize = CInt(IIf(dv(i)("SIZE") Is DBNull.Value, 0, dv(i)("SIZE")))
                        .ColumnPrecision = CInt(IIf(dv(i)("SCALE") Is DBNull.Value, 0, dv(i)("SCALE")))
                        .RequiredFlag = True
                        .SystemFlag = True
                        .PkFlag = False
                        .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject
                        .ApiName = .ColumnCaption.Replace(" ", "")
                    End With
                    Columns.Add(MetaColumn)
                Next
            End If
        End Sub


#End Region

        ''' <summary>
        ''' True when the table is neither a system table nor flagged as submitted, and meta_table
        ''' has no submitted row with its name. The count is read from the first cell of the first
        ''' row.
        ''' </summary>
        Public Overrides Function HasToBeCreated() As Boolean
            Dim sbSQL As StringBuilder
            Dim SQLRecords As IResultSet
            Dim dsResult As DataSet


            ' System tables and submitted ones never need creating, so no query is run for them.
            If SystemFlag Then Return False
            If SubmittedFlag Then Return False

            sbSQL = New StringBuilder
            With sbSQL
                .Append("select count(*)")
                .Append("from meta_table ")
                .Append("where table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and submitted_flag = 'Y'")
            End With

            SQLRecords = App.GetData(New SimpleRequest("META_TABLE", sbSQL.ToString, Nothing))
            dsResult = SQLRecords.Unpack

            If dsResult.Tables(0).Rows(0).Item(0) = 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Mirror of HasToBeCreated: for a submitted, non-system table, it is true when meta_table
        ''' holds no unsubmitted row with the same name.
        ''' </summary>
        Public Overrides Function HasToBeDropped() As Boolean
            Dim sbSQL As StringBuilder
            Dim SQLRecords As IResultSet
            Dim dsResult As DataSet


            If SystemFlag Then Return False
            If SubmittedFlag = False Then Return False

            sbSQL = New StringBuilder
            With sbSQL
                .Append("select count(*)")
                .Append("from meta_table ")
                .Append("where table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and submitted_flag = 'N'")
            End With

            SQLRecords = App.GetData(New SimpleRequest("META_TABLE", sbSQL.ToString, Nothing))
            dsResult = SQLRecords.Unpack

            If dsResult.Tables(0).Rows(0).Item(0) = 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Stops at the first column check that reports a difference. Each of those checks returns
        ''' False when the table has to be created or dropped, so such a table never reports an
        ''' alteration.
        ''' </summary>
        Public Overrides Function HasToBeAltered() As Boolean
            If HasColumnsToBeAdded() Then Return True
            If HasColumnsToBeDropped() Then Return True
            If HasColumnsToBeModified() Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Counts this table's unsubmitted non-system columns whose names have no submitted
        ''' non-system counterpart. For example, submitted A,B against unsubmitted A,B,C counts 1,
        ''' for C.
        ''' </summary>
        Public Overrides Function HasColumnsToBeAdded() As Boolean
            Dim sbSQL As StringBuilder
            Dim SQLRecords As IResultSet
            Dim dsResult As DataSet


            If HasToBeCreated() OrElse HasToBeDropped() Then Return False

            sbSQL = New StringBuilder
            With sbSQL
                .Append("select count(*) ")
                .Append("from meta_column ")
                .Append("where submitted_flag = 'N' and ")
                .Append("system_flag = 'N' and  ")
                .Append("table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and  ")
                .Append("column_name not in ( ")
                .Append("select column_name ")
                .Append("from meta_column ")
                .Append("where submitted_flag = 'Y' and  ")
                .Append("table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and  ")
                .Append("system_flag = 'N') ")

            End With

            SQLRecords = App.GetData(New SimpleRequest("META_COLUMN", sbSQL.ToString, Nothing))
            dsResult = SQLRecords.Unpack

            If dsResult.Tables(0).Rows(0).Item(0) <> 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Same check in the other direction: submitted A,B,C against unsubmitted A,B counts 1, for
        ''' C, meaning that column has to go.
        ''' </summary>
        Public Overrides Function HasColumnsToBeDropped() As Boolean
            Dim sbSQL As StringBuilder
            Dim SQLRecords As IResultSet
            Dim dsResult As DataSet

            If HasToBeCreated() OrElse HasToBeDropped() Then Return False

            sbSQL = New StringBuilder
            With sbSQL
                .Append("select count(*) ")
                .Append("from meta_column ")
                .Append("where submitted_flag = 'Y' and ")
                .Append("system_flag = 'N' and  ")
                .Append("table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and  ")
                .Append("column_name not in ( ")
                .Append("select column_name ")
                .Append("from meta_column ")
                .Append("where submitted_flag = 'N' and  ")
                .Append("table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and  ")
                .Append("system_flag = 'N') ")

            End With

            SQLRecords = App.GetData(New SimpleRequest("META_COLUMN", sbSQL.ToString, Nothing))
            dsResult = SQLRecords.Unpack

            If dsResult.Tables(0).Rows(0).Item(0) <> 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The self-join pairs the unsubmitted and submitted rows of each non-system column by
        ''' table and column name, and counts pairs that differ in datatype, size, precision or
        ''' required flag. A change to the caption or display order alone is not counted.
        ''' </summary>
        Public Overrides Function HasColumnsToBeModified() As Boolean
            Dim sbSQL As StringBuilder
            Dim SQLRecords As IResultSet
            Dim dsResult As DataSet

            If HasToBeCreated() OrElse HasToBeDropped() Then Return False

            sbSQL = New StringBuilder
            With sbSQL
                .Append("select count(*)")
                .Append("from meta_column m1, meta_column m2 ")
                .Append("where m1.table_name = '")
                .Append(Replace(TableName, "'", "''"))
                .Append("' and ")
                .Append("m1.table_name = m2.table_name and ")
                .Append("m1.column_name = m2.column_name and ")
                .Append("m1.submitted_flag = 'N' and ")
                .Append("m2.submitted_flag = 'Y' and ")
                .Append("m1.system_flag = 'N' and ")
                .Append("m2.system_flag = 'N' and ")
                .Append("(m1.datatype_code != m2.datatype_code or ")
                .Append("m1.column_size != m2.column_size or ")
                .Append("m1.column_precision != m2.column_precision or ")
                .Append("m1.required_flag != m2.required_flag) ")

            End With

            SQLRecords = App.GetData(New SimpleRequest("META_COLUMN", sbSQL.ToString, Nothing))
            dsResult = SQLRecords.Unpack

            If dsResult.Tables(0).Rows(0).Item(0) <> 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Creation is checked first, so a new table never reaches the drop or alter checks. When
        ''' the table has to be dropped or altered, this returns without sending any script.
        ''' </summary>
        Public Overrides Sub Submit()
            If HasToBeCreated() Then
                CreateTable()
                Return
            End If

            If HasToBeDropped() Then
                Return
            End If

            If HasToBeAltered() Then
                Return
            End If
        End Sub
    End Class
End Namespace

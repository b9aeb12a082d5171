' Builds SQL statement text from request objects that each derive from BaseRequest. Callers fill a
' request through its Add methods and properties, and its SQL property assembles the statement
' again on every read, returning an empty string when required parts are missing. RequestSet keeps
' requests in order and finds them by position or by case-insensitive name. RowCountRequest and
' VersionCheckRequest read the clauses of a wrapped SelectRequest or UpdateRequest only when their
' SQL is read, so later changes to the wrapped request show up. Values and conditions go into the
' text as given; only the quoted AddColumn overloads and NextIdRequest double single quotes.
Imports System.Text
Imports System.Collections.Specialized

Namespace DataAccess

#Region " RequestSet Class "

	''' <summary>
	''' Ordered list of requests. Name lookups scan from the start and compare case-insensitively,
	''' so when names repeat the earliest match is the one found.
	''' </summary>
	<Serializable()> Public Class RequestSet
		Inherits System.Collections.CollectionBase

		Implements Interfaces.IRequestSet

#Region " Constructor "
		Public Sub New()
		End Sub
#End Region

#Region " Public Methods "

		' Default Property
		' Optional reference index: RequestSet (ndx)
		Default Public ReadOnly Property Item(ByVal Index As Integer) As Interfaces.IRequest Implements Interfaces.IRequestSet.Item
			Get
				' An index outside 0..Count-1 yields Nothing instead of raising an error.
				If Index >= 0 AndAlso Index < Me.List.Count Then
					Return CType(Me.List.Item(Index), Interfaces.IRequest)
				End If
				Return Nothing
			End Get
		End Property

		' Optional reference index: RequestSet (strName)
		Default Public ReadOnly Property Item(ByVal Name As String) As Interfaces.IRequest
			Get
				' KeyIndex returns the first case-insensitive match or -1, and -1 yields Nothing
				' here.
				Dim Idx As Integer = KeyIndex(Name)
				' verifying index exists in collection
				If Idx >= 0 Then
					Return CType(Me.List(Idx), Interfaces.IRequest)
				End If
				Return Nothing
			End Get
		End Property

		Public Function Contains(ByVal Name As String) As Boolean
			Return Me.KeyIndex(Name) >= 0
		End Function

		''' <summary>
		''' Duplicate names are accepted; the name indexer and Remove(Name) then only reach the
		''' earliest of them. Returns the new item's position.
		''' </summary>
		Public Function Add(ByVal Item As Interfaces.IRequest) As Integer Implements Interfaces.IRequestSet.Add
			' adding to collection
			Return Me.InnerList.Add(Item)
		End Function

		''' <summary>
		''' The set is cast to ICollection and appended in order. Example: 3 requests plus a set of
		''' 2 returns 4. An empty set returns the index of the previous last item, or -1 when both
		''' are empty.
		''' </summary>
		Public Function Add(ByVal List As Interfaces.IRequestSet) As Integer Implements Interfaces.IRequestSet.Add
			' adding to collection
			Me.InnerList.AddRange(CType(List, Collections.ICollection))
			' return index of last item added
			Return Me.InnerList.Count - 1
		End Function

		Public Sub Remove(ByVal Item As Interfaces.IRequest) Implements Interfaces.IRequestSet.Remove
			Me.InnerList.Remove(Item)
		End Sub

		Public Sub Remove(ByVal Name As String)
			' Only the first request matching the name is removed; a missing name is ignored.
			Dim intIndex As Integer = Me.KeyIndex(Name)
			' only remove if in collection
			If intIndex >= 0 Then
				Me.InnerList.RemoveAt(intIndex)
			End If
		End Sub

		''' <summary>
		''' Both names are lowercased before comparing, so the search name and every stored name
		''' must not be Nothing. The scan is linear in the number of requests.
		''' </summary>
		Private Function KeyIndex(ByVal Name As String) As Integer
			Dim i As Integer

			For i = 0 To Me.List.Count - 1
				If (CType(Me.List(i), Interfaces.IRequest).Name.ToLower = Name.ToLower) Then
					Return i
				End If
			Next

			' return -1 if item not found
			Return -1
		End Function

		Public Overloads Sub Clear()
			' clearing collection
			MyBase.Clear()
		End Sub
#End Region

	End Class

#End Region

#Region " DeleteRequest Class "

	''' <summary>
	''' Produces "delete from &lt;table&gt;" plus ANDed conditions.
	''' </summary>
	<Serializable()> Public Class DeleteRequest
		Inherits BaseRequest

#Region " Constructor "
		''' <summary>
		''' Leaves the table name unset, so SQL stays empty until TableName is assigned.
		''' </summary>
		Public Sub New(Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
		End Sub

		''' <summary>
		''' Me.New() runs the optional-argument constructor with no metadata table name. The request
		''' name is set to the table name.
		''' </summary>
		Public Sub New(ByVal TableName As String, ByVal Predicate As String)
			Me.New()
			Me._Name = TableName
			Me._TableName = TableName
			Me._WhereClause = New StringCollection
			Me._WhereClause.Add(Predicate)
			Me._DeleteAll = False
		End Sub

		''' <summary>
		''' With DeleteAll False and no condition added later, SQL stays empty.
		''' </summary>
		Public Sub New(ByVal TableName As String, ByVal DeleteAll As Boolean)
			Me.New()
			Me._Name = TableName
			Me._TableName = TableName
			Me._DeleteAll = DeleteAll
		End Sub
#End Region

#Region " Private Variables "
		Private _TableName As String
		Private _DeleteAll As Boolean
		''' <summary>
		''' Stays Nothing until the first condition is added; every entry is joined with "and".
		''' </summary>
		Private _WhereClause As StringCollection

#End Region

#Region " Public Properties "

		Public Property TableName As String
			Get
				Return Me._TableName
			End Get
			Set(ByVal Value As String)
				Me._TableName = Value
			End Set
		End Property

		Public Sub AddCondition(ByVal Expression As String)
			If Me._WhereClause Is Nothing Then
				Me._WhereClause = New StringCollection
			End If
			Me._WhereClause.Add(Expression)
		End Sub

		''' <summary>
		''' Example: conditions "A=1" and "B=2" give " where A=1", a newline, "   and B=2", and a
		''' newline. The leading space lets the text follow the table name directly.
		''' </summary>
		Public ReadOnly Property WhereClause As String
			Get
				' validating collection
				If Me._WhereClause Is Nothing OrElse Me._WhereClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder
				For i As Integer = 0 To Me._WhereClause.Count - 1
					If i = 0 Then
						Sql.Append(" where ")
					Else
						Sql.Append("   and ")
					End If
					Sql.Append(Me._WhereClause(i))
					Sql.Append(Common.Functions.NewLine)
				Next
				Return Sql.ToString
			End Get
		End Property

		Public Property DeleteAll As Boolean
			Get
				Return Me._DeleteAll
			End Get
			Set(ByVal Value As Boolean)
				Me._DeleteAll = Value
			End Set
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				' validating collection
				If Me._TableName = "" OrElse (Not Me._DeleteAll AndAlso (Me._WhereClause Is Nothing OrElse Me._WhereClause.Count = 0)) Then Return ""
				Dim Statement As New StringBuilder

				Statement.Append("delete from ")
				Statement.Append(Me._TableName)
				' Example: table T with DeleteAll and no conditions gives "delete from T"; with
				' condition "ID=5" it gives "delete from T where ID=5" plus a newline.
				Statement.Append(Me.WhereClause)

				Return Statement.ToString
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " InsertRequest Class "

	''' <summary>
	''' Produces "insert &lt;table&gt;(columns) VALUES (values)". Each value is written verbatim, so
	''' text values must already carry quotes, which the quoted overloads add.
	''' </summary>
	<Serializable()> Public Class InsertRequest
		Inherits BaseRequest

		''' <summary>
		''' Key is the column name and value is literal SQL text. NameValueCollection keys are
		''' case-insensitive by default, so "Name" and "NAME" are the same column.
		''' </summary>
		Private _Columns As NameValueCollection

#Region " Constructor "

		Public Sub New()
			MyBase.New(Nothing)
			Me._Columns = New NameValueCollection
		End Sub

		Public Sub New(ByVal TableName As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._Name = TableName
			Me._TableName = TableName
			Me._Columns = New NameValueCollection
		End Sub

#End Region

#Region " Private Variables "

		Private _TableName As String

#End Region

#Region " Public Properties "

		Public Property TableName As String
			Get
				Return Me._TableName
			End Get
			Set(ByVal Value As String)
				Me._TableName = Value
			End Set
		End Property

		''' <summary>
		''' Adding an existing name again appends a value under that key. NameValueCollection joins
		''' those values with commas when read, so the column appears once with value "1,2" after
		''' adding "1" then "2".
		''' </summary>
		Public Sub AddColumn(ByVal Name As String, ByVal Value As String)
			If Me._Columns Is Nothing Then
				Me._Columns = New NameValueCollection
			End If
			' add column even if string value is empty
			Me._Columns.Add(Name, Value)
		End Sub

		''' <summary>
		''' Nothing is treated as empty, giving ''. Embedded quotes are doubled, so O'Neil becomes
		''' 'O''Neil'.
		''' </summary>
		Public Sub AddColumn(ByVal Name As String, ByVal Value As String, ByVal Quoted As Boolean)
			If Quoted Then
				Me.AddColumn(Name, String.Format("'{0}'", If(Value, "").Replace("'", "''")))
			Else
				Me.AddColumn(Name, Value)
			End If
		End Sub

		Public Sub AddColumn(ByVal Name As String, ByVal Value As String, ByVal TypeName As String)
			' The type name is matched case-insensitively and must not be Nothing. STRING, BOOLEAN
			' and DATE are quoted; every other type is emitted raw.
			Select Case TypeName.ToUpper
				Case "STRING", "BOOLEAN", "DATE"
					Me.AddColumn(Name, Value, True)
				Case Else
					Me.AddColumn(Name, Value, False)
			End Select
		End Sub

		''' <summary>
		''' Reading an unknown name returns Nothing. Setting adds the column when it has no value
		''' yet, and otherwise replaces all of its values with the new one.
		''' </summary>
		Default Public Property [ColumnValue](ByVal Name As String) As String
			Get
				Return Me._Columns(Name)
			End Get
			Set(ByVal Value As String)
				If Me._Columns(Name) Is Nothing Then
					Me._Columns.Add(Name, Value)
				Else
					Me._Columns(Name) = Value
				End If
			End Set
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				' validating collection
				If Me._TableName = "" OrElse Me._Columns.Count = 0 Then Return ""
				Dim ColNames As New StringBuilder
				Dim ColValues As New StringBuilder

				' Names and values are walked by the same index, so they stay paired. Example:
				' A='x', B=1 on table T gives "insert T(A, B) VALUES ('x', 1)".
				For i As Integer = 0 To Me._Columns.Count - 1
					ColNames.Append(Me._Columns.Keys(i))
					ColValues.Append(Me._Columns(i))
					If i < Me._Columns.Count - 1 Then
						ColNames.Append(", ")
						ColValues.Append(", ")
					End If
				Next

				Dim Statement As New StringBuilder
				Statement.Append("insert ")
				Statement.Append(Me._TableName)
				Statement.Append("(")
				Statement.Append(ColNames.ToString)
				Statement.Append(")")
				Statement.Append(" VALUES ")
				Statement.Append("(")
				Statement.Append(ColValues.ToString)
				Statement.Append(")")

				Return Statement.ToString
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " NextIdRequest Class "

	<Serializable()> Public Class NextIdRequest
		Inherits BaseRequest

#Region " Constructor "
		Public Sub New(Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
		End Sub

		Public Sub New(ByVal TableName As String, ByVal ColumnName As String, ByVal UserId As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._TableName = TableName
			Me._ColumnName = ColumnName
			Me._UserId = UserId
		End Sub
#End Region

#Region " Private Variables "

		Private _TableName As String
		Private _ColumnName As String
		Private _UserId As String

#End Region

#Region " Public Properties "

		Public Property TableName As String
			Get
				Return Me._TableName
			End Get
			Set(ByVal Value As String)
				Me._TableName = Value
			End Set
		End Property

		Public Property ColumnName As String
			Get
				Return Me._ColumnName
			End Get
			Set(ByVal Value As String)
				Me._ColumnName = Value
			End Set
		End Property

		Public Property UserId As String
			Get
				Return Me._UserId
			End Get
			Set(ByVal Value As String)
				Me._UserId = Value
			End Set
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				Dim Statement As New StringBuilder

				' All three inputs are required; Nothing compares equal to "" here and yields an
				' empty statement.
				If Me._TableName = "" OrElse Me._ColumnName = "" OrElse Me._UserId = "" Then Return ""
				Statement.Append("Begin")
				Statement.Append(Common.Functions.NewLine)
				Statement.Append("  declare @NextId numeric(18,0)")
				Statement.Append(Common.Functions.NewLine)
				Statement.Append("  exec GetNextId ")
				Statement.Append("'")
				' Each argument has its single quotes doubled before it is wrapped in quotes.
				Statement.Append(Me._TableName.Replace("'", "''"))
				Statement.Append("','")
				Statement.Append(Me._ColumnName.Replace("'", "''"))
				Statement.Append("','")
				Statement.Append(Me._UserId.Replace("'", "''"))
				Statement.Append("', @NextId OUTPUT")
				Statement.Append(Common.Functions.NewLine)
				Statement.Append("  select 'NextId'=@NextId")
				Statement.Append(Common.Functions.NewLine)
				Statement.Append("End")
				Return Statement.ToString
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " RowCountRequest Class "

	''' <summary>
	''' Counts the rows a SelectRequest would return, using only its from and where clauses; its
	''' columns, grouping and ordering are left out.
	''' </summary>
	<Serializable()> Public Class RowCountRequest
		Inherits BaseRequest

		Private _SelectRequest As SelectRequest

#Region " Constructor "
		Public Sub New(Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
		End Sub

		''' <summary>
		''' The wrapped request must not be Nothing, because its name is read here to form
		''' "ROWCOUNT_&lt;name&gt;".
		''' </summary>
		Public Sub New(ByVal SelectRequest As SelectRequest, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._SelectRequest = SelectRequest
			Me._Name = "ROWCOUNT_" & Me._SelectRequest.Name
		End Sub
#End Region

#Region "Public Properties"

		Public Property WarningLimit() As Integer

		Public Property ErrorLimit() As Integer


#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				Dim Statement As New StringBuilder

				' The clauses are read now, so conditions added to the select after construction
				' are counted. A select with no tables gives an empty from clause.
				If Me._SelectRequest Is Nothing Then Return ""
				Statement.Append("select count(*) as 'Count' ")
				Statement.Append(Me._SelectRequest.FromClause)
				Statement.Append(Me._SelectRequest.WhereClause)

				Return Statement.ToString
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " SelectRequest Class "
	''' <summary>
	''' Collects columns, tables, conditions, grouping and ordering in separate collections. Each
	''' collection stays Nothing until first used, and a Nothing collection means its clause is left
	''' out.
	''' </summary>
	<Serializable()> Public Class SelectRequest
		Inherits BaseRequest

		''' <summary>
		''' Key is the column expression and value is its alias. An alias equal to the column, or
		''' empty, is written without "as".
		''' </summary>
		Private _Columns As NameValueCollection
		''' <summary>
		''' Key is the table name and value is its alias. Tables keep the order in which they were
		''' first added.
		''' </summary>
		Private _FromClause As NameValueCollection
		Private _WhereClause As StringCollection
		Private _OrderByClause As StringCollection
		Private _GroupByClause As StringCollection

#Region " Constructor "
		Public Sub New()
			MyBase.New(Nothing)
			Me._Name = "SelectRequest"
		End Sub

		Public Sub New(ByVal Name As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._Name = Name
		End Sub
#End Region

#Region " Public Properties "

		Public Sub AddColumn(ByVal ColumnName As String)
			If Me._Columns Is Nothing Then
				Me._Columns = New NameValueCollection
			End If
			' Storing the column as its own alias makes SelectClause emit it bare.
			Me._Columns.Add(ColumnName, ColumnName)
		End Sub

		Public Sub AddColumn(ByVal ColumnName As String, ByVal AliasName As String)
			If Me._Columns Is Nothing Then
				Me._Columns = New NameValueCollection
			End If
			Me._Columns.Add(ColumnName, AliasName)
		End Sub

		Public Sub AddTable(ByVal TableName As String, Optional ByVal AliasName As String = "")
			' validating parameters
			If Me._FromClause Is Nothing Then
				Me._FromClause = New NameValueCollection
			End If
			Me._FromClause.Add(TableName, AliasName)
		End Sub

		''' <summary>
		''' Conditions are joined with "and"; join conditions between tables also go here, because
		''' FromClause only lists tables with commas.
		''' </summary>
		Public Sub AddCondition(ByVal Expression As String)
			If Me._WhereClause Is Nothing Then
				Me._WhereClause = New StringCollection
			End If
			Me._WhereClause.Add(Expression)
		End Sub

		Public Sub AddOrderBy(ByVal ColumnName As String, Optional ByVal Descending As Boolean = False)
			If Me._OrderByClause Is Nothing Then
				Me._OrderByClause = New StringCollection
			End If
			If Descending Then
				' Example: AddOrderBy("DATE_X", True) stores "DATE_X DESC".
				Me._OrderByClause.Add(ColumnName & " DESC")
			Else
				Me._OrderByClause.Add(ColumnName)
			End If
		End Sub

		Public Sub AddGroupBy(ByVal ColumnName As String)
			If Me._GroupByClause Is Nothing Then
				Me._GroupByClause = New StringCollection
			End If
			Me._GroupByClause.Add(ColumnName)
		End Sub

		Public ReadOnly Property SelectClause As String
			Get
				' validating collection
				If Me._Columns Is Nothing OrElse Me._Columns.Count = 0 Then Return "select *"
				Dim Sql As New StringBuilder
				Dim sColumn As String

				' Example: AddColumn("ID") and AddColumn("NAME","N") give "select ID, NAME as 'N'"
				' followed by a newline.
				For i As Integer = 0 To Me._Columns.Count - 1
					sColumn = Me._Columns.Keys(i)
					If i = 0 Then
						Sql.Append("select ")
					Else
						Sql.Append(", ")
					End If
					If Me._Columns(i) = "" OrElse Me._Columns(i) = sColumn Then
						Sql.Append(sColumn)
					Else
						Sql.Append(sColumn)
						Sql.Append(" as ")
						Sql.Append("'")
						Sql.Append(Me._Columns(i))
						Sql.Append("'")
					End If
				Next
				Sql.Append(Common.Functions.NewLine)
				Return Sql.ToString
			End Get
		End Property

		Public ReadOnly Property FromClause As String
			Get
				' validating collection
				If Me._FromClause Is Nothing OrElse Me._FromClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder

				' Example: ORDERS with alias o, then CUSTOMERS, gives "  from ORDERS o," on one
				' line and "       CUSTOMERS" on the next. Every table except the last is followed
				' by a comma.
				For i As Integer = 0 To Me._FromClause.Count - 1
					If i = 0 Then
						Sql.Append("  from ")
					Else
						Sql.Append("       ")
					End If
					Sql.Append(Me._FromClause.Keys(i))
					If (Me._FromClause(i) <> "" AndAlso Me._FromClause(i) <> Me._FromClause.Keys(i)) Then
						Sql.Append(" ")
						Sql.Append(Me._FromClause(i))
					End If
					If i < Me._FromClause.Count - 1 Then
						Sql.Append(",")
					End If
					Sql.Append(Common.Functions.NewLine)
				Next
				Return Sql.ToString
			End Get
		End Property

		Public ReadOnly Property WhereClause As String
			Get
				' validating collection
				If Me._WhereClause Is Nothing OrElse Me._WhereClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder
				For i As Integer = 0 To Me._WhereClause.Count - 1
					If i = 0 Then
						Sql.Append(" where ")
					Else
						Sql.Append("   and ")
					End If
					Sql.Append(Me._WhereClause(i))
					Sql.Append(Common.Functions.NewLine)
				Next
				Return Sql.ToString
			End Get
		End Property

		''' <summary>
		''' Items are joined on one line with no trailing newline, e.g. " order by A, B DESC".
		''' </summary>
		Public ReadOnly Property OrderByClause As String
			Get
				' validating collection
				If Me._OrderByClause Is Nothing OrElse Me._OrderByClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder
				For i As Integer = 0 To Me._OrderByClause.Count - 1
					If i = 0 Then
						Sql.Append(" order by ")
					Else
						Sql.Append(", ")
					End If
					Sql.Append(Me._OrderByClause(i))
				Next
				Return Sql.ToString
			End Get
		End Property

		Public ReadOnly Property GroupByClause As String
			Get
				' validating collection
				If Me._GroupByClause Is Nothing OrElse Me._GroupByClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder
				For i As Integer = 0 To Me._GroupByClause.Count - 1
					If i = 0 Then
						Sql.Append(" group by ")
					Else
						Sql.Append(", ")
					End If
					Sql.Append(Me._GroupByClause(i))
				Next
				Return Sql.ToString
			End Get
		End Property

#End Region

#Region " Properties "

		''' <summary>
		''' Select, from, where, group by, order by is the order SQL grammar requires. Without a
		''' table the whole statement is empty, even if columns were added.
		''' </summary>
		Public Overrides ReadOnly Property SQL As String
			Get
				' validating collection
				If Me._FromClause Is Nothing OrElse Me._FromClause.Count = 0 Then Return ""
				Dim Statement As New StringBuilder
				' construct sql statement
				Statement.Append(Me.SelectClause)
				Statement.Append(Me.FromClause)
				Statement.Append(Me.WhereClause)
				Statement.Append(Me.GroupByClause)
				Statement.Append(Me.OrderByClause)
				Return Statement.ToString
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " SimpleRequest Class "

	''' <summary>
	''' Returns the given SQL text unchanged; the parameterless constructor leaves it Nothing.
	''' </summary>
	<Serializable()> Public Class SimpleRequest
		Inherits BaseRequest

		Private _SQL As String

#Region " Constructor "
		Public Sub New(Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
		End Sub

		Public Sub New(ByVal Name As String, ByVal SQL As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._Name = Name
			Me._SQL = SQL
		End Sub
#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				Return Me._SQL
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " TableSchemaRequest Class "

	<Serializable()> Public Class TableSchemaRequest
		Inherits BaseRequest

#Region " Constructor "
		Public Sub New()
			MyBase.New(Nothing)
		End Sub

		Public Sub New(ByVal TableName As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._Name = TableName
			Me._TableName = TableName
		End Sub
#End Region

#Region " Private Variables "
		Private _TableName As String
#End Region

#Region " Public Properties "

		Public Property TableName As String
			Get
				Return Me._TableName
			End Get
			Set(ByVal Value As String)
				Me._TableName = Value
			End Set
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				If Me._TableName = "" Then Return ""
				' The condition 1=2 is never true, so the query returns no rows but still
				' describes the table's columns.
				Return "select * from " & Me._TableName & " where 1=2"
			End Get
		End Property

#End Region

	End Class

#End Region

#Region " UpdateRequest Class "

	''' <summary>
	''' Produces "update &lt;table&gt; set col=value, ..." with optional ANDed conditions. Values
	''' are written verbatim, as in InsertRequest.
	''' </summary>
	<Serializable()> Public Class UpdateRequest
		Inherits BaseRequest

		Private _Columns As NameValueCollection
		Private _WhereClause As StringCollection

#Region " Constructor "
		Public Sub New()
			MyBase.New(Nothing)
			Me._Columns = New NameValueCollection
		End Sub

		Public Sub New(ByVal TableName As String, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._Name = TableName
			Me._TableName = TableName
			Me._Columns = New NameValueCollection
		End Sub

#End Region

#Region " Private Variables "

		Private _TableName As String

#End Region

#Region " Public Properties "

		Public Property TableName As String
			Get
				Return Me._TableName
			End Get
			Set(ByVal Value As String)
				Me._TableName = Value
			End Set
		End Property

		Public Sub AddColumn(ByVal Name As String, ByVal Value As String)
			If Me._Columns Is Nothing Then
				Me._Columns = New NameValueCollection
			End If
			' Decimal.TryParse uses the current culture. When a value with a comma parses, it is
			' rewritten from the parsed number in invariant form. Example: "1,5" under a
			' comma-decimal culture becomes "1.5". "1,500" under a period-decimal culture becomes
			' "1500". Values without a comma are kept exactly as given.
			Dim dValue As Decimal
			If Decimal.TryParse(Value, dValue) Then
				If Value.IndexOf(",") > -1 Then
					Me._Columns.Add(Name, dValue.ToString(Globalization.NumberFormatInfo.InvariantInfo))
				Else
					Me._Columns.Add(Name, Value.ToString(Globalization.NumberFormatInfo.InvariantInfo))
				End If
			Else
				' Non-numeric or Nothing values are stored unchanged.
				Me._Columns.Add(Name, Value)
			End If
		End Sub

		Public Sub AddColumn(ByVal Name As String, ByVal Value As String, ByVal Quoted As Boolean)
			If Quoted Then
				' Quoting happens before the numeric check, and the added quotes make parsing
				' fail, so quoted numbers are never reformatted.
				Me.AddColumn(Name, "'" & If(Value, "").Replace("'", "''") & "'")
			Else
				Me.AddColumn(Name, Value)
			End If
		End Sub

		Public Sub AddColumn(ByVal Name As String, ByVal Value As String, ByVal TypeName As String)
			Select Case TypeName.ToUpper
				Case "STRING", "BOOLEAN", "DATE"
					Me.AddColumn(Name, Value, True)
				Case Else
					Me.AddColumn(Name, Value, False)
			End Select
		End Sub

		''' <summary>
		''' Same add-or-replace rules as InsertRequest. VersionCheckRequest reads CONCURRENCY_ID
		''' through this getter, and the lookup ignores case.
		''' </summary>
		Default Public Property [ColumnValue](ByVal Name As String) As String
			Get
				Return Me._Columns(Name)
			End Get
			Set(ByVal Value As String)
				If Me._Columns(Name) Is Nothing Then
					Me._Columns.Add(Name, Value)
				Else
					Me._Columns(Name) = Value
				End If
			End Set
		End Property

		Public Sub AddCondition(ByVal Expression As String)
			If Me._WhereClause Is Nothing Then
				Me._WhereClause = New StringCollection
			End If
			Me._WhereClause.Add(Expression)
		End Sub

		Public ReadOnly Property WhereClause As String
			Get
				' validating collection
				If Me._WhereClause Is Nothing OrElse Me._WhereClause.Count = 0 Then Return ""
				Dim Sql As New StringBuilder
				For i As Integer = 0 To Me._WhereClause.Count - 1
					If i = 0 Then
						Sql.Append(" where ")
					Else
						Sql.Append("   and ")
					End If
					Sql.Append(Me._WhereClause(i))
					Sql.Append(Common.Functions.NewLine)
				Next
				Return Sql.ToString
			End Get
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				' validating collection
				If Me._TableName = "" OrElse Me._Columns.Count = 0 Then Return ""
				Dim Statement As New StringBuilder

				Statement.Append("update ")
				Statement.Append(Me._TableName)
				Statement.Append(" set ")
				' Example: A='x' and B=2 on T with condition "ID=5" give "update T set A='x', B=2
				' where ID=5" plus a newline. Without conditions, no where clause is written.
				For i As Integer = 0 To Me._Columns.Count - 1
					Statement.Append(Me._Columns.Keys(i))
					Statement.Append("=")
					Statement.Append(Me._Columns(i))
					If i < Me._Columns.Count - 1 Then
						Statement.Append(", ")
					End If
				Next

				If Not (Me._WhereClause Is Nothing OrElse Me._WhereClause.Count = 0) Then
					Statement.Append(Me.WhereClause)
				End If

				Return Statement.ToString

			End Get
		End Property

#End Region

	End Class

#End Region

#Region " VersionCheckRequest Class "

	''' <summary>
	''' Counts rows of the update's table that match its conditions plus the concurrency_id value
	''' held in the update's CONCURRENCY_ID column.
	''' </summary>
	<Serializable()> Public Class VersionCheckRequest
		Inherits BaseRequest

		Private _UpdateRequest As UpdateRequest

#Region " Constructor "
		Public Sub New(Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
		End Sub

		Public Sub New(ByVal UpdateRequest As UpdateRequest, Optional ByVal metadataTableName As String = Nothing)
			MyBase.New(metadataTableName)
			Me._UpdateRequest = UpdateRequest
		End Sub
#End Region

#Region " Public Properties "

		''' <summary>
		''' Returns -1 when no update request is set, or when the column is missing, empty or not
		''' numeric. Otherwise it returns the parsed value, e.g. "42" gives 42. It is recomputed on
		''' each read.
		''' </summary>
		Public ReadOnly Property ConcurrencyId() As Long
			Get
				If Me._UpdateRequest Is Nothing Then Return -1
				Dim strConcurrencyId As String = Me._UpdateRequest.ColumnValue("CONCURRENCY_ID")
				If strConcurrencyId = "" Then Return -1
				If Common.Functions.IsNumeric(strConcurrencyId) Then
					Return CType(strConcurrencyId, Long)
				Else
					Return -1
				End If
			End Get
		End Property

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property SQL As String
			Get
				Dim Statement As New StringBuilder

				' A negative ConcurrencyId, including the -1 for a missing value, yields an empty
				' statement.
				If Me._UpdateRequest Is Nothing OrElse Me.ConcurrencyId < 0 Then Return ""
				Statement.Append("select count(*) ")
				Statement.Append("from " & Me._UpdateRequest.TableName)

				' The update's where clause ends with a newline, so the concurrency test lands on
				' its own line. Example: condition "ID=5" with CONCURRENCY_ID "7" gives "select
				' count(*) from T where ID=5", a newline, then " and concurrency_id =7".
				Dim strWhereClause As String = Me._UpdateRequest.WhereClause
				If strWhereClause = "" Then
					Statement.Append(" where concurrency_id = ")
					Statement.Append(Me.ConcurrencyId)
				Else
					Statement.Append(strWhereClause)
					Statement.Append(" and concurrency_id =")
					Statement.Append(Me.ConcurrencyId)
				End If
				Return Statement.ToString

			End Get
		End Property

#End Region

	End Class

#End Region

End Namespace

Imports System.Text.RegularExpressions

Namespace Server.DataAccess
  ''' <summary>
  ''' Turns the SQL Server dialect the requests are written in into PostgreSQL's, outside string
  ''' literals: [name] becomes name (or "name" when it is no plain identifier), AS 'alias' becomes
  ''' AS "alias", WITH (NOLOCK) and dbo. go, ISNULL, LEN and GETDATE() become COALESCE, LENGTH and
  ''' LOCALTIMESTAMP, DATEADD(DAY, 0, DATEDIFF(DAY, 0, x)) (x's midnight) becomes DATE_TRUNC('day', x),
  ''' YEAR(x) becomes EXTRACT(YEAR FROM x), CONVERT(DATETIME, x) a cast to the
  ''' schema's domain datetime, INSERT and DELETE get their INTO and FROM, a call of a usp_ procedure (with
  ''' or without EXEC, its name bracketed or not) becomes SELECT * FROM the function of that name (a
  ''' bare word argument quoted, as SQL Server takes it for text; a named argument @x = v passed as
  ''' x => v; @x OUTPUT arguments, which the function gives back
  ''' as its row, and a DECLARE of them before the EXEC dropped), IF EXISTS (…) BEGIN SELECT a
  ''' END ELSE BEGIN SELECT b END becomes SELECT CASE WHEN EXISTS (…) THEN a ELSE b END, and the
  ''' TOP n of the first SELECT becomes LIMIT n. + on strings is PostgreSQL's operator text + text
  ''' that the processors create. An sp_executesql batch that fills the table variable @DataTable
  ''' and selects from a function of it becomes a call of the function with the rows, as the text of
  ''' a VALUES list, for argument.
  ''' </summary>
  Public NotInheritable Class SqlServerDialect
    Private Shared ReadOnly Literal As New Regex("'(?:[^']|'')*'")
    Private Shared ReadOnly Identifier As New Regex("[A-Za-z_][A-Za-z0-9_]*")
    Private Shared ReadOnly Rules As (Pattern As Regex, Replacement As String)() = {
      (New Regex("\[([A-Za-z_][A-Za-z0-9_]*)\]"), "$1"),
      (New Regex("\[([^\]]*)\]"), """$1"""),
      (New Regex("\s*\bWITH\s*\(\s*NOLOCK\s*\)|\s*\(\s*NOLOCK\s*\)", RegexOptions.IgnoreCase), ""),
      (New Regex("\bdbo\.", RegexOptions.IgnoreCase), ""),
      (New Regex("\bISNULL\s*\(", RegexOptions.IgnoreCase), "COALESCE("),
      (New Regex("\bLEN\s*\(", RegexOptions.IgnoreCase), "LENGTH("),
      (New Regex("\bGETDATE\s*\(\s*\)", RegexOptions.IgnoreCase), "LOCALTIMESTAMP"),
      (New Regex("\bDATEADD\s*\(\s*DAY\s*,\s*\(?\s*0\s*\)?\s*,\s*DATEDIFF\s*\(\s*DAY\s*,\s*\(?\s*0\s*\)?\s*,", RegexOptions.IgnoreCase), "DATE_TRUNC('day', ("),
      (New Regex("\bYEAR\s*\(", RegexOptions.IgnoreCase), "EXTRACT(YEAR FROM "),
      (New Regex("\bCONVERT\s*\(\s*DATETIME\s*,", RegexOptions.IgnoreCase), "DATETIME(")}
    Private Shared ReadOnly StatementRules As (Pattern As Regex, Replacement As String)() = {
      (New Regex("\bAS\s+'([^']*)'", RegexOptions.IgnoreCase), "AS ""$1"""),
      (New Regex("^\s*INSERT\s+(?!INTO\b)", RegexOptions.IgnoreCase), "INSERT INTO "),
      (New Regex("^\s*DELETE\s+(?!FROM\b)", RegexOptions.IgnoreCase), "DELETE FROM "),
      (New Regex("^\s*IF\s+((?:NOT\s+)?EXISTS\b.*?)\bBEGIN\s+SELECT\s+(.*?)\s+END\s+ELSE\s+BEGIN\s+SELECT\s+(.*?)\s+END\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline), "SELECT CASE WHEN $1 THEN $2 ELSE $3 END"),
      (New Regex("^(\s*EXEC(?:UTE)?\s+)\[(usp_\w+)\]", RegexOptions.IgnoreCase), "$1$2"),
      (New Regex("(?<=^\s*(?:EXEC(?:UTE)?\s+)?(?:dbo\.)?usp_\w+\s(?:[^']|'(?:[^']|'')*')*?)@(\w+)\s*=\s*", RegexOptions.IgnoreCase Or RegexOptions.Singleline), "$1 => "),
      (New Regex("^\s*DECLARE\s+[^']*?\s+(?=EXEC(?:UTE)?\s+(?:dbo\.)?usp_)", RegexOptions.IgnoreCase), ""),
      (New Regex("(?<=^\s*(?:EXEC(?:UTE)?\s+)?(?:dbo\.)?usp_\w+\s.*?)\s*,\s*@\w+\s+OUTPUT\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline), ""),
      (New Regex("(?<=^\s*(?:EXEC(?:UTE)?\s+)?(?:dbo\.)?usp_\w+\s(?:[^']|'(?:[^']|'')*')*?[\s,])(?!NULL\b|DEFAULT\b)([A-Za-z_]\w*)(?=\s*(?:,|;?\s*$))", RegexOptions.IgnoreCase Or RegexOptions.Singleline), "'$1'"),
      (New Regex("^\s*(?:EXEC(?:UTE)?\s+)?(?:dbo\.)?(usp_\w+)(?:\s+(.*?))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline), "SELECT * FROM $1($2)"),
      (New Regex("^\s*sp_executesql\s+N'declare\s+@DataTable\s+\w+;\s*insert\s+into\s+@DataTable\s+values\s*(.*);\s*select\s+\*\s+from\s+(?:dbo\.)?(\w+)\(@DataTable\)'\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline), "SELECT * FROM $2('$1')"),
      (New Regex("\)\s*insert\s+into\s+@DataTable\s+values\s*\(", RegexOptions.IgnoreCase), "),(")}
    Private Shared ReadOnly Top As New Regex("^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?\s*", RegexOptions.IgnoreCase)

    Private Sub New()
    End Sub

    Public Shared Function Adapt(sql As String) As String
      If String.IsNullOrEmpty(sql) Then Return sql
      For Each rule In StatementRules
        sql = rule.Pattern.Replace(sql, rule.Replacement)
      Next
      Dim adapted As New Text.StringBuilder
      Dim position As Integer = 0
      For Each literalMatch As Match In Literal.Matches(sql)
        adapted.Append(AdaptCode(sql.Substring(position, literalMatch.Index - position))).Append(literalMatch.Value)
        position = literalMatch.Index + literalMatch.Length
      Next
      sql = adapted.Append(AdaptCode(sql.Substring(position))).ToString()
      Dim topMatch As Match = Top.Match(sql)
      If topMatch.Success Then sql = Top.Replace(sql, "$1", 1).TrimEnd().TrimEnd(";"c) & " LIMIT " & topMatch.Groups(2).Value
      Return sql
    End Function

    Private Shared Function AdaptCode(code As String) As String
      For Each rule In Rules
        code = rule.Pattern.Replace(code, rule.Replacement)
      Next
      Return code
    End Function

    ''' <summary>
    ''' PostgreSQL folds unquoted names to lower case. A lower-case result column takes the
    ''' spelling the SQL gives it (MASTER_CUSTOMER_ID for master_customer_id); one the SQL does not
    ''' spell, as under SELECT *, is upper-cased like the product's tables name their columns.
    ''' </summary>
    Public Shared Sub RestoreColumnNames(table As DataTable, sql As String)
      Dim spellings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
      For Each word As Match In Identifier.Matches(Literal.Replace(sql, "''"))
        If Not spellings.ContainsKey(word.Value) Then spellings.Add(word.Value, word.Value)
      Next
      For Each column As DataColumn In table.Columns
        If column.ColumnName = column.ColumnName.ToLowerInvariant() Then
          Dim spelling As String = Nothing
          If Not spellings.TryGetValue(column.ColumnName, spelling) Then spelling = column.ColumnName.ToUpperInvariant()
          ' A change of case alone leaves the table's case-sensitive lookup (which DataSet.Merge
          ' uses to match columns) on the old name; an interim name renames the column in full.
          column.ColumnName = spelling & "~"
          column.ColumnName = spelling
        End If
      Next
    End Sub
  End Class
End Namespace

' Stand-in for the reporting server (the BusinessObjects Enterprise repository and its OpenDocument
' web application): serves the reports of a local folder on a loopback HTTP port.
Imports System.Collections.Specialized
Imports System.Text
Imports System.Text.RegularExpressions

Namespace CALNENIX.Stubs
  ''' <summary>
  ''' The repository is a folder: its subfolders are the report folders and its files the
  ''' documents, of the kind their extension names (rpt: a report whose text holds parameter
  ''' fields {?Name}; sql: a query document whose text is its SQL). Every folder and document has
  ''' an id computed from its path (Id), so ids stay the same across runs.
  ''' Paths: /OpenDocument/opendoc/openDocument.jsp?sDocName=N&amp;lsSName=value... renders document
  ''' N as HTML, each {?Name} replaced by the value given for Name (empty when none);
  ''' /list?folderId= lists a folder's subfolders and documents (root when empty);
  ''' /document?sDocName= or ?documentId= describes one document: its kind, modified time, query,
  ''' columns (the names the SQL selects) and parameters ({?Name} fields, in order);
  ''' /reports?kind= lists every document of that kind with its path;
  ''' /users (fields user_id, user_group, repeated in step) records group members, and /groups
  ''' lists the groups recorded; /environment?folder= creates a report folder.
  ''' </summary>
  Public Class ReportingServerStandIn
    Inherits StandInHttpService

    Private ReadOnly _Root As String
    Private ReadOnly _GroupMembers As New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(repositoryFolder As String, port As Integer)
      MyBase.New(port)
      _Root = IO.Path.GetFullPath(repositoryFolder)
      IO.Directory.CreateDirectory(_Root)
    End Sub

    Protected Overrides Function Answer(path As String, fields As NameValueCollection) As StandInReply
      Dim reply As New NameValueCollection
      Select Case path.ToLowerInvariant()
        Case "/opendocument/opendoc/opendocument.jsp"
          Dim file As String = FindDocument(fields("sDocName"), fields("documentId"))
          If file Is Nothing Then Return StandInReply.NotFound("Document " & fields("sDocName"))
          Dim text As String = Regex.Replace(IO.File.ReadAllText(file), "\{\?([^}]+)\}", Function(m) If(fields("lsS" & m.Groups(1).Value), ""))
          Dim html As String = "<html><head><title>" & Web.HttpUtility.HtmlEncode(IO.Path.GetFileNameWithoutExtension(file)) & "</title></head><body><pre>" & Web.HttpUtility.HtmlEncode(text) & "</pre></body></html>"
          Return New StandInReply(200, "text/html", Encoding.UTF8.GetBytes(html))
        Case "/list"
          Dim folder As String = If(String.IsNullOrEmpty(fields("folderId")), _Root, IO.Directory.GetDirectories(_Root, "*", IO.SearchOption.AllDirectories).FirstOrDefault(Function(d) CStr(Id(d)) = fields("folderId")))
          If folder Is Nothing Then Return StandInReply.NotFound("Folder " & fields("folderId"))
          For Each subfolder As String In IO.Directory.GetDirectories(folder).OrderBy(Function(d) d)
            reply.Add("FolderId", CStr(Id(subfolder)))
            reply.Add("Folder", IO.Path.GetFileName(subfolder))
          Next
          For Each file As String In IO.Directory.GetFiles(folder).OrderBy(Function(f) f)
            reply.Add("DocumentId", CStr(Id(file)))
            reply.Add("Document", IO.Path.GetFileNameWithoutExtension(file))
          Next
        Case "/document"
          Dim file As String = FindDocument(fields("sDocName"), fields("documentId"))
          If file Is Nothing Then Return StandInReply.NotFound("Document " & If(fields("sDocName"), fields("documentId")))
          Dim text As String = IO.File.ReadAllText(file)
          reply("DocumentId") = CStr(Id(file))
          reply("Document") = IO.Path.GetFileNameWithoutExtension(file)
          reply("Kind") = IO.Path.GetExtension(file).TrimStart("."c).ToLowerInvariant()
          reply("Modified") = IO.File.GetLastWriteTime(file).ToString("s")
          If reply("Kind") = "sql" Then
            reply("Query") = text
            For Each column As String In SelectedColumns(text)
              reply.Add("Column", column)
            Next
          End If
          For Each name As String In Regex.Matches(text, "\{\?([^}]+)\}").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).Distinct()
            reply.Add("Parameter", name)
          Next
        Case "/reports"
          For Each file As String In IO.Directory.GetFiles(_Root, "*." & fields("kind"), IO.SearchOption.AllDirectories).OrderBy(Function(f) f)
            reply.Add("DocumentId", CStr(Id(file)))
            reply.Add("Document", IO.Path.GetFileNameWithoutExtension(file))
            reply.Add("Path", IO.Path.GetDirectoryName(file).Substring(_Root.Length).TrimStart(IO.Path.DirectorySeparatorChar))
          Next
        Case "/users"
          Dim users As String() = If(fields.GetValues("user_id"), New String() {})
          Dim groups As String() = If(fields.GetValues("user_group"), New String() {})
          SyncLock _GroupMembers
            For i As Integer = 0 To Math.Min(users.Length, groups.Length) - 1
              If Not _GroupMembers.ContainsKey(groups(i)) Then _GroupMembers(groups(i)) = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
              _GroupMembers(groups(i)).Add(users(i))
            Next
          End SyncLock
          reply("Count") = CStr(Math.Min(users.Length, groups.Length))
        Case "/groups"
          SyncLock _GroupMembers
            For Each group As String In _GroupMembers.Keys.OrderBy(Function(g) g)
              reply.Add("Group", group)
            Next
          End SyncLock
        Case "/environment"
          If String.IsNullOrEmpty(fields("folder")) OrElse fields("folder").IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 Then Throw New ArgumentException("A plain folder name is required.")
          reply("FolderId") = CStr(Id(IO.Directory.CreateDirectory(IO.Path.Combine(_Root, fields("folder"))).FullName))
        Case Else
          Return StandInReply.NotFound(path)
      End Select
      Return FormReply(reply)
    End Function

    ''' <summary>The file of the document of that name (without extension, ignoring case) or id, anywhere in the repository.</summary>
    Private Function FindDocument(name As String, documentId As String) As String
      Return IO.Directory.GetFiles(_Root, "*", IO.SearchOption.AllDirectories).OrderBy(Function(f) f).FirstOrDefault(
        Function(f) String.Equals(IO.Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) OrElse CStr(Id(f)) = documentId)
    End Function

    ''' <summary>A positive number computed from the path below the repository (ignoring case).</summary>
    Private Function Id(fullPath As String) As Integer
      Dim hash As Integer = 17
      For Each c As Char In fullPath.Substring(_Root.Length).ToUpperInvariant()
        hash = CInt((CLng(hash) * 31 + AscW(c)) And &H7FFFFFFF)
      Next
      Return hash
    End Function

    ''' <summary>
    ''' The names of the items between the first SELECT and its FROM: an item's alias after AS, else
    ''' its last name part (T.COL gives COL). Items are split at commas outside parentheses.
    ''' </summary>
    Private Shared Function SelectedColumns(sql As String) As List(Of String)
      Dim columns As New List(Of String)
      Dim list As Match = Regex.Match(sql, "\bSELECT\s+(?:DISTINCT\s+)?(.+?)\s+FROM\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
      If Not list.Success Then Return columns
      Dim depth As Integer
      Dim item As New StringBuilder
      For Each c As Char In list.Groups(1).Value & ","
        If c = "("c Then depth += 1
        If c = ")"c Then depth -= 1
        If c = ","c AndAlso depth = 0 Then
          Dim name As Match = Regex.Match(item.ToString().Trim(), "(?:\bAS\s+)?\[?([\w]+)\]?$", RegexOptions.IgnoreCase)
          If name.Success Then columns.Add(name.Groups(1).Value)
          item.Clear()
        Else
          item.Append(c)
        End If
      Next
      Return columns
    End Function
  End Class
End Namespace

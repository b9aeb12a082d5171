' Turns each reporting request into form posts and fetches against the reporting server, then
' fills a response object of the matching type. ProcessSync chooses a branch by the request's type
' name and reaches each request's and response's own members by late binding. Describe,
' DocumentUrl, Rows and Table are the helpers the branches share. A WebException from any branch
' ends the request with its message, or the server's error body, as Status; other exceptions reach
' the caller.
Imports System.Collections.Specialized
Imports System.Web
Imports CALNENIX.Server.Reporting.Messages
Imports CALNENIX.Server.ResourceStorage

Namespace Server.Reporting
  ''' <summary>
  ''' Answers the reporting requests from the reporting server at http://SERVER[:PORT] (the
  ''' BUSINESSOBJECTS interface parameters in BoParms). A report is opened by its OpenDocument URL,
  ''' .../OpenDocument/opendoc/openDocument.jsp?sDocName=Name&amp;lsS&lt;Parameter&gt;=value; the
  ''' lists, descriptions and group members go through the server's /list, /document, /reports,
  ''' /users, /groups and /environment. Report types: CrystalReport are rpt documents, Webi sql
  ''' (query) documents, any other type the documents of that extension. Status is "SUCCESS" when
  ''' the request was served and otherwise tells why not; requests this server has nothing for
  ''' (data providers, privileges, universes, DSNs, PDF output, report upload, previews, launch
  ''' pages) are answered with a Status saying they are not supported.
  ''' </summary>
  Public Class ReportingProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Private Const Success As String = "SUCCESS"

    ''' <summary>
    ''' The request and response stay typed as Object below so that members that differ per message
    ''' type can be read and set without a cast per branch.
    ''' </summary>
    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As ReportingRequest = CType(message, ReportingRequest)
      ' The response type is the request's full name with "Request" replaced by "Response", in the
      ' same assembly, so OnlineReportRequest gets an OnlineReportResponse; the True makes GetType
      ' throw when no such type exists.
      Dim response As Object = Activator.CreateInstance(request.GetType().Assembly.GetType(request.GetType().FullName.Replace("Request", "Response"), True))
      Dim server As String = FormPost.Address("reporting server", CStr(request.BoParms("SERVER")), CStr(request.BoParms("PORT")), "")
      Dim req As Object = request
      ' Status starts as success, and branches overwrite it only to report a problem, so a branch
      ' that sets nothing reports success.
      response.Status = Success
      Try
        Select Case request.GetType().Name
          Case "OnlineReportRequest", "GenerateWebiReportURLRequest"
            ' Describe runs first only so that a document the server does not know raises a
            ' WebException before any URL is handed out; only GenerateWebiReportURLRequest also
            ' passes its ReportId.
            Describe(server, req.ReportName, If(TypeOf request Is GenerateWebiReportURLRequest, req.ReportId, Nothing))
            response.ReportURL = DocumentUrl(server, req.ReportName, If(TypeOf request Is GenerateWebiReportURLRequest, req.ReportId, Nothing), req.ReportParams)
          Case "GetReportByteRequest", "DownloadReportRequest"
            ' Both request types get the document's raw bytes as the server returns them.
            response.FileContent = FormPost.Fetch(DocumentUrl(server, req.ReportName, Nothing, req.ReportParams))
          Case "GenerateWebiReportHTMLRequest"
            response.ReportHTML = Text.Encoding.UTF8.GetString(FormPost.Fetch(DocumentUrl(server, req.ReportName, Nothing, req.ReportParams)))
          Case "GenerateReportURLRequest"
            ' Only the last path segment is used as the name, so "Finance\Monthly/Sales" looks up
            ' "Sales", and a missing path looks up "".
            Dim name As String = If(req.ReportNameWithPath, "").Split("\"c, "/"c).Last()
            Dim document As NameValueCollection = Describe(server, name, req.ReportId)
            response.ReportKind = document("Kind")
            response.LastRunDateTime = document("Modified")
            ' The URL uses the name the server reported, not the requested one, and carries no
            ' parameters.
            response.ReportURL = DocumentUrl(server, document("Document"), Nothing, Nothing)
          Case "GenerateTRSODBCReportRequest"
            Dim document As NameValueCollection = Describe(server, req.ReportName, Nothing)
            Dim given As NameValueCollection = If(req.ReportParams, New NameValueCollection)
            Dim all As String() = If(document.GetValues("Parameter"), New String() {})
            response.AllParameters = String.Join(",", all)
            ' A parameter counts as given under its plain name or with a leading "?"; with Year
            ' and Month required and only "?Year" given, MissingParameters is "Month".
            response.MissingParameters = String.Join(",", all.Where(Function(p) given(p) Is Nothing AndAlso given("?" & p) Is Nothing))
            If response.MissingParameters <> "" Then
              response.Status = "Missing report parameters: " & response.MissingParameters
            Else
              ' The report runs only when nothing is missing, and its returned content is
              ' discarded.
              FormPost.Fetch(DocumentUrl(server, req.ReportName, Nothing, given))
            End If
          Case "ImportCrystalReportParametersRequest"
            ' Each server parameter becomes a row named with a leading "?", typed STRING and with
            ' an empty default; DocumentUrl strips that "?" again when building a URL.
            response.dsReportParameter = Table("Report_Parameter", {"Parameter_Name", "Parameter_Type", "Default_Value"},
              If(Describe(server, req.ReportName, Nothing).GetValues("Parameter"), New String() {}).Select(Function(p) New Object() {"?" & p, "STRING", ""})).DataSet
          Case "GetReportsListRequest"
            ' CrystalReport maps to rpt and Webi to sql; any other type is passed lowercased, so
            ' "PDF" asks for "pdf" documents.
            Dim kind As String = If(req.ReportType = "CrystalReport", "rpt", If(req.ReportType = "Webi", "sql", CStr(req.ReportType).ToLowerInvariant()))
            Dim found As NameValueCollection = FormPost.Send(server & "/reports", New NameValueCollection From {{"kind", kind}})
            response.dsReport = Table("Reports", {"id", "Name", "Path"}, Rows(found, "DocumentId", "Document", "Path")).DataSet
            response.ErrorLog = ""
          Case "GetListOfWebiFoldersRequest"
            response.FolderListing = Table("Folders", {"FOLDER_ID", "FOLDER_NAME"}, Rows(FormPost.Send(server & "/list", New NameValueCollection), "FolderId", "Folder")).DataSet
          Case "GetAllFolderandWEBIListRequest"
            Dim listing As NameValueCollection = FormPost.Send(server & "/list", New NameValueCollection From {{"folderId", CStr(req.FolderId)}})
            ' Folders are added first and documents appended after them; the TYPE column tells
            ' them apart.
            Dim entries As DataTable = Table("Entries", {"ID", "NAME", "TYPE"}, Rows(listing, "FolderId", "Folder").Select(Function(r) New Object() {r(0), r(1), "Folder"}))
            For Each document As Object() In Rows(listing, "DocumentId", "Document")
              entries.Rows.Add(document(0), document(1), "Document")
            Next
            response.WebiDataSet = entries.DataSet
          Case "GetListOfWebiDocumentsRequest", "GetListOfWebiDocumentsOnlyRequest", "GetListofWEBIDocumentsColumnsRequest"
            Dim ids As IEnumerable(Of String)
            If TypeOf request Is GetListofWEBIDocumentsColumnsRequest Then
              ids = {CStr(req.ReportId)}
            Else
              ' Folder 0, the one a request names when it names none, is the root.
              ids = If(FormPost.Send(server & "/list", New NameValueCollection From {{"folderId", If(req.FolderId = 0, "", CStr(req.FolderId))}}).GetValues("DocumentId"), New String() {})
            End If
            Dim documents As DataTable = Table("Documents", {"LIST_QUERY_ID", "LIST_QUERY_NAME", "LIST_QUERY_STRING"}, New List(Of Object()))
            Dim columns As DataTable = Table("Columns", {"LIST_QUERY_ID", "COLUMN_NO", "COLUMN_NAME"}, New List(Of Object()))
            For Each id As String In ids
              Dim document As NameValueCollection = Describe(server, Nothing, id)
              ' Only documents of kind "sql" are listed; any other document is skipped together
              ' with its columns.
              If document("Kind") <> "sql" Then Continue For
              documents.Rows.Add(id, document("Document"), document("Query"))
              Dim names As String() = If(document.GetValues("Column"), New String() {})
              For i As Integer = 0 To names.Length - 1
                ' COLUMN_NO counts from 1 in the order the server lists the columns.
                columns.Rows.Add(id, i + 1, names(i))
              Next
            Next
            response.DocumentListing = documents.DataSet
            ' The documents-only request leaves ColumnListing unset.
            If Not TypeOf request Is GetListOfWebiDocumentsOnlyRequest Then response.ColumnListing = columns.DataSet
          Case "SyncGroupUsersRequest"
            Dim members As New NameValueCollection
            For Each row As DataRow In req.dsGroupUsers.Tables(0).Rows
              ' Each row adds one user_id and one user_group value, so the server gets two
              ' repeated fields whose values pair up by position.
              members.Add("user_id", CStr(row("user_id")))
              members.Add("user_group", CStr(row("user_group")))
            Next
            FormPost.Send(server & "/users", members)
          Case "CreateNewEnvironmentRequest"
            ' The environment folder is named OrgId_OrgUnitId, for example "ORG1_UNIT2".
            FormPost.Send(server & "/environment", New NameValueCollection From {{"folder", req.OrgId & "_" & req.OrgUnitId}})
          Case "GetAllAvailableGroupsRequest"
            response.GroupsListing = Table("Groups", {"GROUP_NAME"}, Rows(FormPost.Send(server & "/groups", New NameValueCollection), "Group")).DataSet
          Case "LogoffBOERequest", "ReleaseTokenRequest"
            ' This server opens no sessions and issues no tokens, so there is nothing to end.
          Case Else
            ' Every "Request" in the type name is removed, so a type named XRequest reports "X is
            ' not supported by this reporting server."
            response.Status = request.GetType().Name.Replace("Request", "") & " is not supported by this reporting server."
        End Select
      Catch ex As Net.WebException
        response.Status = ex.Message
        If ex.Response IsNot Nothing Then
          Using reader As New IO.StreamReader(ex.Response.GetResponseStream())
            ' When the server sent an error body, that text replaces the exception message as the
            ' Status.
            response.Status = reader.ReadToEnd()
          End Using
        End If
      End Try
      Return CType(response, Messaging.IMessage)
    End Function

    ''' <summary>The server's description of the document of that name or id; a WebException when it has none.</summary>
    Private Shared Function Describe(server As String, name As String, documentId As String) As NameValueCollection
      ' Both fields are always sent, empty when absent, so the server can look the document up by
      ' whichever one is filled.
      Return FormPost.Send(server & "/document", New NameValueCollection From {{"sDocName", If(name, "")}, {"documentId", If(documentId, "")}})
    End Function

    Private Shared Function DocumentUrl(server As String, name As String, documentId As String, parameters As NameValueCollection) As String
      Dim url As New Text.StringBuilder(server & "/OpenDocument/opendoc/openDocument.jsp?sDocName=" & HttpUtility.UrlEncode(If(name, "")))
      If Not String.IsNullOrEmpty(documentId) Then url.Append("&documentId=" & HttpUtility.UrlEncode(documentId))
      If parameters IsNot Nothing Then
        For Each key As String In parameters.AllKeys
          ' Each key loses any leading "?" and gains the lsS prefix, so "?Region" with value
          ' "West" appends "&lsSRegion=West".
          url.Append("&lsS" & HttpUtility.UrlEncode(key.TrimStart("?"c)) & "=" & HttpUtility.UrlEncode(parameters(key)))
        Next
      End If
      Return url.ToString()
    End Function

    ''' <summary>Rows of the values of the named list fields, taken in step.</summary>
    Private Shared Function Rows(fields As NameValueCollection, ParamArray names As String()) As List(Of Object())
      ' The row count comes from the first name alone, zero when that field is absent; every other
      ' name must have at least as many values.
      Dim count As Integer = If(fields.GetValues(names(0)), New String() {}).Length
      ' Row i takes the i-th value of each name, so DocumentId 7,9 and Document A,B give rows
      ' {7,A} and {9,B}.
      Return Enumerable.Range(0, count).Select(Function(i) names.Select(Function(n) CObj(fields.GetValues(n)(i))).ToArray()).ToList()
    End Function

    ''' <summary>A table (in a data set of its own) of string columns holding the rows.</summary>
    Private Shared Function Table(name As String, columns As String(), rows As IEnumerable(Of Object())) As DataTable
      ' The table is created inside a new DataSet so that callers can return its DataSet property.
      Dim result As DataTable = New DataSet().Tables.Add(name)
      For Each column As String In columns
        result.Columns.Add(column, GetType(String))
      Next
      For Each row As Object() In rows
        result.Rows.Add(row)
      Next
      Return result
    End Function
  End Class
End Namespace

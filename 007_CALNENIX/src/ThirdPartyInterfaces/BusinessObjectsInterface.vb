' Wraps reporting-server operations as shared functions that the rest of the application calls
' directly. Nearly every function loads a parameter Hashtable from
' BusinessObjectsSecurityManagement.BOParameters for the org, org unit and the fixed code "TR",
' attaches it as BoParms to a request message, fills in the request fields, and sends it through
' [Global].App.CurrentDeliveryStrategy cast to ISynchronousMessageProcessor. The response is then
' mapped to a return value and ByRef outputs. Error handling differs by function: some turn
' exceptions into a Status string, others let them propagate, and many normalize a blank or
' "success" status to STR_SUCCESS. GeneratePreviewReportURL, ShowReport and GetCustomerProfileURL
' chain several of these calls together.
Imports CALNENIX.Server.Reporting.Messages
Imports System.IO
Imports System.Text
Imports System.Net
Imports CALNENIX.Common
Imports Belikov.GenuineChannels

Namespace ThirdPartyInterfaces

    ''' <SPECIFICATION>The p90* specifications are contained in 
    ''' Implementing BO Reporting in CALNENIX (p90).doc</SPECIFICATION>
    Partial Public Class BusinessObjectsInterface

#Region "Int - Constants"
        ''' <summary>
        ''' Returned as the normalized success status and compared against Response.Status.ToUpper,
        ''' so a server status of "Success" or "success" is also treated as success.
        ''' </summary>
        Private Const STR_SUCCESS As String = "SUCCESS"
        ''' <summary>
        ''' The file-type codes below are always compared with FileType.ToUpper(), so callers may
        ''' pass "rpt", "Log" and so on in any case.
        ''' </summary>
        Private Const RPT_TYPE As String = "RPT"
        Private Const LOG_FILE_TYPE As String = "LOG"
        Private Const TEXT_FILE_TYPE As String = "TXT"
        Private Const CSV_FILE_TYPE As String = "CSV"
#End Region

        ''' <SUMMARY>This function is used for returning a URL for the Business
        ''' Objects Enterprise Release session for the supplied OrgId. </SUMMARY>
        ''' <PARAMETERS>
        ''' Name   Type    I/O   Description
        ''' OrgId  String  In    Identifies the organization for which the Release
        '''                      session is to be used.
        ''' OrgUnitId String In Identifies the Application
        ''' </PARAMETERS>
        ''' <RETVAL>The URL for the Release session.</RETVAL>
        ''' <SPECIFIES>p9011</SPECIFIES>
        Public Shared Function GetReleaseSessionURL( _
            ByVal OrgId As String, _
            ByVal OrgUnitId As String, _
            ByVal SessionType As String) As String

            ' Holds the name/value settings for this org and org unit; only the two
            ' release-session URL keys are read from it.
            Dim poHshOfBOParameters As Hashtable

            ' Uses the same "TR" parameter set that every other request in this class uses.
            poHshOfBOParameters = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            ' The comparison ignores case, so "Proxy" or "PROXY" also selects the proxy URL;
            ' "user", "" or any other text falls through to the user-session URL.
            If SessionType.ToLower() = "proxy" Then
                Return CStr(poHshOfBOParameters("RELEASEPROXYSESSIONURL"))
            Else
                Return CStr(poHshOfBOParameters("RELEASEUSERSESSIONURL"))
            End If

        End Function

        ''' <SUMMARY>This function is used for returning a URL for specified report (RPTDesign)
        ''' for specified Organization id and report parameters. </SUMMARY>
        Public Shared Function OnlineReportGenerateURL( _
              ByVal OrgId As String, _
              ByVal OrgUnitId As String, _
              ByVal ReportName As String, _
              ByVal ReportParameters As Specialized.NameValueCollection, _
              ByRef Status As String) As String

            ' Report URL flow: check the persona's VIEW permission, send the request, then copy
            ' Status and ReportURL from the response. Every failure, including a denied
            ' permission, is caught and comes back as Status text with "" as the URL.
            Dim Request As New OnlineReportRequest()
            Dim Response As OnlineReportResponse
            Dim rtnValue As String

            ' Callers must inspect Status, because an empty return value is the only other sign of
            ' failure.
            Try
                ' check report permission before running report
                If [Global].Personas(OrgId, OrgUnitId).HasApplicationPermission(ReportName, "VIEW") = False Then
                    ' This exception is caught by the Catch below, so the caller sees only its
                    ' message in Status and an empty URL.
                    Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not have permission to view " & ReportName)
                End If

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportName = ReportName
                Request.ReportParams = ReportParameters
                ' If the current delivery strategy does not implement
                ' ISynchronousMessageProcessor, DirectCast throws InvalidCastException, and that
                ' also ends up in Status.
                Response = (DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request))
                Status = Response.Status
                rtnValue = Response.ReportURL
            Catch ex As System.Exception
                Status = ex.Message
                rtnValue = ""
            End Try

            Return rtnValue

        End Function

        ''' <SUMMARY>This function is used for returning a report in stream for specified report (RPTDesign)
        ''' for specified Organization id and report parameters. </SUMMARY>
        Public Shared Function GetReportByte( _
              ByVal OrgId As String, _
              ByVal OrgUnitId As String, _
              ByVal ReportName As String, _
              ByVal ReportParameters As Specialized.NameValueCollection, _
              ByRef Status As String) As Byte()

            ' Same permission check and request flow as OnlineReportGenerateURL, but it returns
            ' the report file bytes, and Nothing rather than "" on failure.
            Dim Request As New GetReportByteRequest()
            Dim Response As GetReportByteResponse
            Dim rtnValue As Byte()

            Try
                ' check report permission before running report
                If [Global].Personas(OrgId, OrgUnitId).HasApplicationPermission(ReportName, "VIEW") = False Then
                    ' Caught by the Catch below, so a denied permission yields Nothing and a
                    ' Status that holds this message.
                    Throw New CALNENIX.Exceptions.SecurityInfo.AccessDeniedException("User does not have permission to view " & ReportName)
                End If

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportName = ReportName
                Request.ReportParams = ReportParameters
                Response = (DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request))
                Status = Response.Status
                rtnValue = Response.FileContent
            Catch ex As System.Exception
                Status = ex.Message
                rtnValue = Nothing
            End Try

            Return rtnValue

        End Function

        ''' <summary>
        ''' Fetches the report bytes and writes them to ReportSavePath. Unlike the two functions
        ''' above, it runs no persona permission check before sending the request.
        ''' </summary>
        Public Shared Function DownloadReport(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportName As String, ByVal ReportParameters As Specialized.NameValueCollection, ByVal ReportSavePath As String, ByRef status As String) As String

            Dim Request As New DownloadReportRequest()
            Dim Response As DownloadReportResponse

            Dim funcStatus As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportName = ReportName
                Request.ReportParams = ReportParameters
                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)
                status = Response.Status

                ' WriteAllBytes creates or overwrites the file. If FileContent is Nothing it
                ' throws ArgumentNullException, which the Catch turns into a status message and a
                ' Nothing result.
                System.IO.File.WriteAllBytes(ReportSavePath, Response.FileContent)

                ' On success the return value equals the server status; on failure it is Nothing,
                ' so callers can test the return value for Nothing.
                funcStatus = status
            Catch ex As System.Exception
                status = ex.Message
                funcStatus = Nothing
            End Try

            Return funcStatus

        End Function

        ''' <SUMMARY>This function is used for returning report HTML from specified webi report</SUMMARY>
        Public Shared Function GenerateWebiReportHTML(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportName As String, ByVal ReportParameters As Specialized.NameValueCollection, ByRef status As String, Optional ByVal MilerelUserId As String = "", Optional ByVal MilerelUserPassword As String = "") As String

            ' Asks the server to render a report as HTML. The optional Milerel credentials default
            ' to "" and are passed through unchanged.
            Dim Request As New GenerateWebiReportHTMLRequest()
            Dim Response As GenerateWebiReportHTMLResponse

            Dim funcStatus As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportName = ReportName
                Request.ReportParams = ReportParameters
                Request.MilerelUserId = MilerelUserId
                Request.MilerelUserPassword = MilerelUserPassword

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                status = Response.Status
                funcStatus = Response.ReportHTML
            Catch ex As System.Exception
                status = ex.Message
                ' Nothing (not "") signals failure here; the reason is in status.
                funcStatus = Nothing
            End Try

            Return funcStatus
        End Function

        ''' <summary>
        ''' Has no Try block, so delivery or cast exceptions propagate to the caller; the raw server
        ''' status is returned without normalizing.
        ''' </summary>
        Public Shared Function LogoffBOE(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal Token As String) As String

            Dim Request As New LogoffBOERequest()
            Dim Response As LogoffBOEResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.Token = Token

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            Return Response.Status
        End Function


        ''' <SUMMARY>This function is used for returning a List of Folder and Report inside that specified folder </SUMMARY>
        Public Shared Function GetAllFolderandWEBIList( _
               ByVal OrgId As String, _
               ByVal OrgUnitId As String, _
               ByVal FolderName As String, _
               ByVal FolderId As String, ByRef Status As String) As DataSet

            ' Lists folders and reports under the given folder. The DataSet comes straight from
            ' the response; on any exception the result is Nothing and Status holds the message.
            Dim Request As New GetAllFolderandWEBIListRequest
            Dim Response As GetAllFolderandWEBIListResponse

            Dim funcStatus As DataSet

            Try


                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.FolderId = FolderId
                Request.FolderName = FolderName

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                Status = Response.Status

                funcStatus = Response.WebiDataSet

            Catch ex As System.Exception

                Status = ex.Message
                funcStatus = Nothing

            End Try

            Return funcStatus

        End Function

        '
        ' Returns a URL to launch a specified BusinessObjects Enterprise report, given the report name and id
        '
        Public Shared Function GenerateWebiReportURL( _
              ByVal OrgId As String, _
              ByVal OrgUnitId As String, _
              ByVal ReportName As String, _
              ByVal ReportId As String, ByRef Status As String) As String

            ' Builds the launch URL from the report id and name only; no parameter collection is
            ' sent.
            Dim Request As New GenerateWebiReportURLRequest
            Dim Response As GenerateWebiReportURLResponse

            Dim rtnValue As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportId = ReportId
                Request.ReportName = ReportName

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                Status = Response.Status

                rtnValue = Response.ReportURL

            Catch ex As System.Exception

                Status = ex.Message
                ' On failure the error message is returned as the "URL" too, so an empty return
                ' does not signal failure here; callers must check Status.
                rtnValue = Status

            End Try

            Return rtnValue

        End Function

        ''' <summary>
        ''' Overload that sends report parameters and optional Milerel credentials instead of a
        ''' report id, and returns "" rather than the message on failure.
        ''' </summary>
        Public Shared Function GenerateWebiReportURL(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportName As String, ByVal ReportParameters As Specialized.NameValueCollection, ByRef Status As String, Optional ByVal MilerelUserId As String = "", Optional ByVal MilerelUserPassword As String = "") As String
            Dim Request As New GenerateWebiReportURLRequest
            Dim Response As GenerateWebiReportURLResponse

            Dim rtnValue As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportName = ReportName
                Request.ReportParams = ReportParameters
                Request.MilerelUserId = MilerelUserId
                Request.MilerelUserPassword = MilerelUserPassword

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                Status = Response.Status

                rtnValue = Response.ReportURL

            Catch ex As System.Exception

                Status = ex.Message
                rtnValue = ""

            End Try

            Return rtnValue

        End Function

        ''' <summary>
        ''' Resolves a report by its path. Besides the URL it fills ReportKind and LastRundateTime,
        ''' but only on success; after an exception those ByRef arguments keep whatever the caller
        ''' passed in.
        ''' </summary>
        Public Shared Function GenerateReportURL( _
               ByVal OrgId As String, _
               ByVal OrgUnitId As String, _
               ByVal ReportNameWithPath As String, _
               ByVal ReportInstance As Boolean, ByRef Status As String, ByRef ReportKind As String, ByRef LastRundateTime As String) As String

            Dim Request As New GenerateReportURLRequest
            Dim Response As GenerateReportURLResponse

            Dim rtnValue As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportNameWithPath = ReportNameWithPath
                Request.ReportInstance = ReportInstance

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                ' CStr is used because Response.Status is not necessarily typed as String in this
                ' response.
                Status = CStr(Response.Status)

                ' GetCustomerProfileURL reads ReportKind to decide whether to append its extra
                ' run-from-browser parameters.
                ReportKind = Response.ReportKind
                LastRundateTime = Response.LastRunDateTime
                rtnValue = Response.ReportURL

            Catch ex As System.Exception

                Status = ex.Message
                rtnValue = ""

            End Try

            Return rtnValue

        End Function


        ''' <summary>
        ''' Overload that identifies the report by numeric id; only ReportId is set on the request,
        ''' so path and instance fields keep their defaults.
        ''' </summary>
        Public Shared Function GenerateReportURL( _
               ByVal OrgId As String, _
               ByVal OrgUnitId As String, _
               ByVal ReportId As Integer, ByRef Status As String) As String

            Dim Request As New GenerateReportURLRequest
            Dim Response As GenerateReportURLResponse

            Dim rtnValue As String

            Try

                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                ' The id is sent as text, for example 42 becomes "42".
                Request.ReportId = CStr(ReportId)

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                Status = CStr(Response.Status)

                rtnValue = Response.ReportURL

            Catch ex As System.Exception

                Status = ex.Message
                ' As in the id-based GenerateWebiReportURL, the error text is also the return
                ' value on failure.
                rtnValue = Status

            End Try

            Return rtnValue

        End Function

        ''' <SUMMARY>This function is used for generating the HTML Structure String to launch the Info View </SUMMARY>
        ''' <PARAMETERS>
        ''' Name   Type    I/O   Description
        ''' OrgId  String  In    Identifies the organization for which the Release
        '''                      session is to be used.
        ''' OrgUnitId String In Identifies the Application
        ''' SiteType String In This type holds which Source Application has invoked
        ''' </PARAMETERS>
        ''' <RETVAL>The HTML string to launch the Info View.</RETVAL>
        Public Shared Function GenerateHTMLtoLaunchInfoView( _
            ByVal OrgId As String, _
            ByVal OrgUnitId As String, _
            ByVal SiteType As String, ByRef Status As String) As String

            ' Only BoParms is set on this request; the server builds the launch HTML from the
            ' org's parameters alone.
            Dim Request As New GenerateHTMLtoLaunchInfoViewRequest()
            Dim Response As GenerateHTMLtoLaunchInfoViewResponse
            Dim rtnValue As String
            Try


                ' Either branch loads the same "TR" parameter set. A Nothing SiteType throws at
                ' ToLower, which the Catch turns into Status text and an empty result.
                If SiteType.ToLower.Contains("analyzer") Then
                    Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Else
                    Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                End If

                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                Status = Response.Status

                rtnValue = Response.HTMLString
            Catch ex As System.Exception
                Status = ex.Message
                rtnValue = ""
            End Try
            Return rtnValue
        End Function

        ''' <summary>
        ''' Has no Try block. The job id and log-file details are forwarded so the server can tie
        ''' its output to the calling job.
        ''' </summary>
        Public Shared Function GenerateTRSODBCReport( _
            ByVal OrgId As String, _
            ByVal OrgUnitId As String, _
            ByVal ReportName As String, _
            ByVal ReportParams As Specialized.NameValueCollection, _
            ByVal JobId As Integer, _
            ByVal LogFileHandler As Int32, _
            ByVal LogFileNamewithId As String, _
            ByRef outMissingParameters As String, _
            ByRef outAllParameters As String) As String

            Dim Request As New GenerateTRSODBCReportRequest()
            Dim Response As GenerateTRSODBCReportResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.ReportName = ReportName
            Request.ReportParams = ReportParams
            ' JobID is a string on the request, so the integer is converted here, for example 17
            ' becomes "17".
            Request.JobID = CStr(JobId)
            Request.LogFileHandler = LogFileHandler
            Request.LogFileNamewithId = LogFileNamewithId

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            ' Both parameter outputs are assigned before the status check, so callers get them on
            ' failure as well as on success.
            outMissingParameters = Response.MissingParameters
            outAllParameters = Response.AllParameters

            ' A blank or case-insensitive "success" becomes exactly "SUCCESS"; any other status,
            ' such as "Timeout", is returned unchanged.
            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If

        End Function

        ''' <summary>
        ''' Returns the folder listing through outFolderListingDataset; the status is normalized the
        ''' same way as in GenerateTRSODBCReport.
        ''' </summary>
        Public Shared Function GetListofWebiFolders(ByVal OrgId As String, ByVal OrgUnitId As String, ByRef outFolderListingDataset As DataSet) As String
            Dim Request As New GetListOfWebiFoldersRequest()
            Dim Response As GetListOfWebiFoldersResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            outFolderListingDataset = Response.FolderListing

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' Fetches both the document list and the column list for one folder in a single request.
        ''' </summary>
        Public Shared Function GetListofWebiDocuments(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal WebiFolderId As Integer, ByRef outDocumentListingDataset As DataSet, ByRef outColumnListingDataset As DataSet) As String
            Dim Request As New GetListOfWebiDocumentsRequest()
            Dim Response As GetListOfWebiDocumentsResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.FolderId = WebiFolderId
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            outDocumentListingDataset = Response.DocumentListing
            outColumnListingDataset = Response.ColumnListing

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' Variant of GetListofWebiDocuments that asks only for the document list. The response
        ''' object created here is replaced by the ProcessSync result.
        ''' </summary>
        Public Shared Function GetListofwebidocmentsQuery(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal WebiFolderId As Integer, ByRef outDocumentListingDataset As DataSet) As String
            Dim Request As New GetListOfWebiDocumentsOnlyRequest()
            Dim Response As New GetListOfWebiDocumentsOnlyResponse()

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.FolderId = WebiFolderId
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            outDocumentListingDataset = Response.DocumentListing

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' Fetches documents and columns for one report; the report name is sent in the request's
        ''' ReportNames field.
        ''' </summary>
        Public Shared Function GetListofwebidocmentsColumn(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportName As String, ByVal Reportid As Integer, ByRef outDocumentListingDataset As DataSet, ByRef outColumnListingDataset As DataSet) As String
            Dim Request As New GetListofWEBIDocumentsColumnsRequest()
            Dim Response As New GetListofWEBIDocumentsColumnsResponse()

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.ReportNames = ReportName
            Request.ReportId = Reportid
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            outDocumentListingDataset = Response.DocumentListing
            outColumnListingDataset = Response.ColumnListing

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <SUMMARY>
        ''' Get and show preview of report in log,dbg,burst files
        ''' Download report flag is used to download report file to user machine
        ''' </SUMMARY>
        ''' <PARAMETERS>
        ''' Name   Type    I/O   Description
        ''' OrgId  String  In    Identifies the organization for which the Release
        '''                      session is to be used.
        ''' OrgUnitId String In Identifies the Application
        ''' ReportFileName String In Name of the Report
        ''' FileType as String In Type of the report output file
        ''' TRSJobId as String In TRSJobId 
        ''' outReportURL as String Out Returns Report URL or local file path
        ''' outToken as String Out Returns Report Token
        ''' DownLoadFlag as String In Specify if to download report file to client machine
        ''' </PARAMETERS>
        ''' <RETVAL>The Status for success or Failure case.</RETVAL>
        Public Shared Function GeneratePreviewReportURL(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportFileName As String, _
                                                 ByVal SubmittedBy As String, ByVal FileType As String, ByVal TrsjobId As String, _
                                                 ByRef outReportURL As String, ByRef outToken As String, _
                                                 Optional ByVal DownloadFlag As String = "N", Optional ByVal BOJobId As Integer = 0, Optional ByVal PrintStyle As String = "") As String
            ' The mail-merge path runs only when PrintStyle is exactly "MAILMERGE"
            ' (case-sensitive) and FileType is DOC, DOCX, DOT or DOTX in any case. For example,
            ' "MAILMERGE" with "pdf" falls through to GenerateReportURL. The mail-merge path does
            ' not assign outReportURL or outToken.
            If PrintStyle = "MAILMERGE" Then
                If Utilities.StringInArr(FileType.ToUpper(), New String() {"DOC", "DOCX", "DOT", "DOTX"}) Then
                    Return GenerateMailMergeLetter(OrgId, OrgUnitId, ReportFileName, SubmittedBy, FileType, TrsjobId, BOJobId)
                End If
            End If
            Return GenerateReportURL(OrgId, OrgUnitId, ReportFileName, SubmittedBy, FileType, TrsjobId, outReportURL, outToken, DownloadFlag, BOJobId)

        End Function

        ''' <summary>
        ''' Private worker for GeneratePreviewReportURL. RPT output is returned as a server URL plus
        ''' token. Other types are cached as a file in the temp folder, then optionally copied to a
        ''' user-chosen path through a save dialog. Because it shows a Windows Forms dialog, the
        ''' download path must run where such a dialog can be shown.
        ''' </summary>
        Private Shared Function GenerateReportURL(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportFileName As String, _
                                                 ByVal SubmittedBy As String, ByVal FileType As String, ByVal TrsjobId As String, _
                                                 ByRef outReportURL As String, ByRef outToken As String, _
                                                 Optional ByVal DownloadFlag As String = "N", Optional ByVal BOJobId As Integer = 0) As String
            Dim Request As New GeneratePreviewReportURLRequest()
            Dim Response As GeneratePreviewReportURLResponse
            ' Created up front because both download branches below configure and show the same
            ' dialog instance.
            Dim objSaveFileDialog As New Windows.Forms.SaveFileDialog
            Dim ReportResult As Windows.Forms.DialogResult
            Dim statusMsg As String = ""
            Dim localication As String = ""
            Dim PdfUrlForEmailFax As String
            Dim fStream As FileStream

            Try
                Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
                Request.ReportFileName = ReportFileName
                Request.TrsJobId = TrsjobId
                Request.BOJobId = BOJobId
                Request.FileType = FileType
                Request.SubmittedBy = SubmittedBy

                ' The request is sent even when a cached temp file already exists, so the server
                ' call happens on every preview.
                Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

                If FileType.ToUpper() = RPT_TYPE Then
                    outReportURL = Response.ReportURL
                    outToken = Response.Token
                    ' For RPT output, a status of 0 is what counts as success at this step.
                    If Response.Status = 0 Then statusMsg = STR_SUCCESS Else statusMsg = "FAILURE"
                Else
                    ' Non-RPT output is kept in a local file whose extension is the file type,
                    ' except LOG, which becomes "lg".
                    Dim localFileExt As String = FileType
                    If FileType.ToUpper() = LOG_FILE_TYPE Then
                        localFileExt = "lg"
                    End If
                    ' GetTempPath ends with a directory separator, so plain concatenation gives a
                    ' valid path. For example, report "INV", job "17" and type "LOG" give
                    ' "<temp>\INV_17.lg".
                    localication = System.IO.Path.GetTempPath() & ReportFileName & "_" & TrsjobId & "." & localFileExt
                    ' An existing temp file is reused as is and the response's FileContent is
                    ' ignored. With DownloadFlag "N", the function returns success at once with
                    ' outReportURL pointing to that file.
                    If My.Computer.FileSystem.FileExists(localication) Then
                        outReportURL = localication
                        If DownloadFlag = "N" Then
                            Return STR_SUCCESS
                        Else
                            If Response.Status = 0 Then statusMsg = STR_SUCCESS Else statusMsg = "FAILURE"
                        End If
                    ElseIf Response.FileContent IsNot Nothing Then
                        ' FileMode.Create overwrites any file left by an earlier call, and the
                        ' Using block closes the stream before the path is handed out.
                        fStream = New FileStream(localication, FileMode.Create, FileAccess.Write)
                        Using (fStream)
                            fStream.Write(Response.FileContent, 0, Response.FileContent.Length)
                        End Using
                        outReportURL = localication
                        ' If there is neither a cached file nor content, statusMsg stays "" and
                        ' outReportURL is left unchanged, so the result depends only on
                        ' Response.Status below.
                        statusMsg = STR_SUCCESS
                    End If
                End If

                ' Success here means either the server reported "SUCCESS" (any case) or the local
                ' RPT or file handling above set statusMsg.
                If Response.Status.ToUpper = STR_SUCCESS OrElse statusMsg = STR_SUCCESS Then
                    'IF Download_flag is set to Y then ask user for saving the file . . . .
                    If DownloadFlag = "Y" Then
                        If FileType.ToUpper() = RPT_TYPE Then
                            'generate pdf to download
                            PdfUrlForEmailFax = ""
                            ' Converts the RPT preview to a PDF URL. This call also overwrites
                            ' outToken with the token from the PDF response.
                            GeneratePDFStreamForEmailFax(OrgId, OrgUnitId, outReportURL, PdfUrlForEmailFax, outToken)
                            ' If no PDF URL comes back, no dialog is shown and the function still
                            ' returns STR_SUCCESS.
                            If PdfUrlForEmailFax <> "" Then
                                outReportURL = PdfUrlForEmailFax
                                With objSaveFileDialog
                                    .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                                    .FileName = ReportFileName & "_" & TrsjobId
                                    .Title = "Save Report Output"
                                    .DefaultExt = "dbg"
                                    ' FilterIndex is 1-based into these description|pattern pairs,
                                    ' so index 1 preselects the PDF filter.
                                    .Filter = "Acrobat Files|*.pdf|Log File|*.Log|Debug Log File|*.dbg|All Files|*.*"
                                    .FilterIndex = 1
                                    ReportResult = .ShowDialog()
                                    ' An empty FileName ends the call with this message before the
                                    ' dialog result is checked.
                                    If .FileName = "" Then
                                        Return "Download cancelled. File name has not be provided !"
                                    End If
                                End With
                                ' Both Yes and OK count as confirmation; Cancel or any other
                                ' result returns the cancellation message.
                                If ReportResult = Windows.Forms.DialogResult.Yes Or ReportResult = Windows.Forms.DialogResult.OK Then
                                    ' DownloadPdfFromWeb throws on failure rather than returning
                                    ' False, so the outer Catch returns that message to the
                                    ' caller.
                                    DownloadPdfFromWeb(PdfUrlForEmailFax, objSaveFileDialog.FileName)
                                Else
                                    Return "Report download has been cancelled by user !"
                                End If
                            End If
                        Else
                            With objSaveFileDialog
                                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                                .FileName = ReportFileName & "_" & TrsjobId
                                ' Each index matches its entry in the seven-pair filter set below:
                                ' 2 is txt, 3 csv, 4 Log and 5 dbg. Any other file type uses the
                                ' debug filter.
                                If FileType.ToUpper() = TEXT_FILE_TYPE Then
                                    .Title = "Text Output File"
                                    .FilterIndex = 2
                                ElseIf FileType.ToUpper() = CSV_FILE_TYPE Then
                                    .Title = "CSV Output File"
                                    .FilterIndex = 3
                                ElseIf FileType.ToUpper() = LOG_FILE_TYPE Then
                                    .Title = "Log Output File"
                                    .FilterIndex = 4
                                Else
                                    .Title = "Debug Output File"
                                    .FilterIndex = 5
                                End If
                                ' DefaultExt takes the raw FileType, so a name typed without an
                                ' extension gets that type appended.
                                .DefaultExt = FileType
                                .Filter = "Acrobat Files|*.pdf|Text File|*.txt|CSV File|*.csv|Log File|*.Log|Debug Log File|*.dbg|All Files|*.*"
                                ReportResult = .ShowDialog()
                                If .FileName = "" Then
                                    Return "Download cancelled. File name has not be provided !"
                                End If
                            End With
                            If ReportResult = Windows.Forms.DialogResult.Yes Or ReportResult = Windows.Forms.DialogResult.OK Then
                                ' Copies from the temp file with overwrite enabled, so an existing
                                ' file at the chosen path is replaced. The temp copy stays in
                                ' place for later previews.
                                My.Computer.FileSystem.CopyFile(localication, objSaveFileDialog.FileName, True)
                            Else
                                Return "Download has been cancelled by the user !"
                            End If
                        End If
                    End If
                    Return STR_SUCCESS
                Else
                    ' Failures return the server's StatusMessage rather than its Status.
                    Return Response.StatusMessage
                End If
            Catch ex As System.Exception
                ' Any exception, including a dialog or file error, is reported as the returned
                ' message instead of being thrown.
                Return ex.Message
            Finally
                objSaveFileDialog = Nothing
                Request = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Streams the HTTP response body straight into FileName. It returns True on success and
        ''' signals failure only by throwing.
        ''' </summary>
        Public Shared Function DownloadPdfFromWeb(ByVal URL As String, ByVal FileName As String) As Boolean
            Dim rtnValue As Boolean

            Try
                ' WebRequest.Create picks the request class from the URL scheme; the result is
                ' treated as an HttpWebRequest, so URL is expected to use http or https.
                Dim req As HttpWebRequest = WebRequest.Create(URL)
                req.Accept = "text/html, image/gif, image/jpeg, *; q=.2, */*; q=.2"
                req.UserAgent = "ASP.NET Application"
                ' GetResponse throws WebException for error HTTP status codes, and the Catch below
                ' wraps that as well.
                Using httpResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                    ' FileMode.Create replaces an existing file at FileName. Both Using blocks
                    ' close the stream and the response even if copying fails.
                    Using str = New FileStream(FileName, FileMode.Create)
                        GenuineUtility.CopyStreamToStream(httpResponse.GetResponseStream(), str)
                    End Using

                End Using
                rtnValue = True
            Catch ex As System.Exception
                ' Only the inner message is kept in the new exception's text; the inner exception
                ' itself is not attached.
                Throw New System.Exception("Error in downloading pdf from web :" & ex.Message)
            End Try

            Return rtnValue
        End Function

        ''' <SUMMARY>This function is used for returning a pdf file to be sent as email attachments for specified 
        ''' business objects report (.RPT design) for specified Organization id and report token.</SUMMARY>
        ''' <PARAMETERS>
        ''' Name   Type    I/O   Description
        ''' OrgId  String  In    Identifies the organization for which the Release the report
        '''                      session is to be used.
        ''' OrgUnitId String In Identifies the Application
        ''' CurrentReportURL As String  In    Current Report URL where .rpt is stored as to show preview . . .
        ''' outPdfURL as String Out if success returns the pdf file to be ret as attachment in pdf form.
        ''' outToken as String Returns the token value for stateless report . . . 
        ''' </PARAMETERS>
        ''' <RETVAL>The Status for success or Failure case.</RETVAL>
        Public Shared Function GeneratePDFStreamForEmailFax(ByVal OrgId As String, ByVal OrgUnitId As String, _
                                                            ByVal CurrentReportURL As String, _
                                                            ByRef outPdfURL As String, _
                                                             ByRef outToken As String) As String
            ' Sends the current RPT report URL and returns the PDF URL and token through the ByRef
            ' outputs. Both are assigned before the status check, so they are set on failure too.
            Dim Request As New GeneratePDFStreamForEmailFaxRequest()
            Dim Response As GeneratePDFStreamForEmailFaxResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.CurrentReportURL = CurrentReportURL

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            outPdfURL = Response.PdfURL
            outToken = Response.Token

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' Registers a report with the server. The custom flag and the path/name pair are passed
        ''' through unchanged, and the status is normalized to STR_SUCCESS when blank or "success".
        ''' </summary>
        Public Shared Function AddReport(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ApplicationType As String, ByVal CustomReport As Boolean, ByVal ReportPathName As String, ByVal ReportName As String) As String
            Dim Request As New AddReportRequest()
            Dim Response As AddReportResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.ApplicationType = ApplicationType
            Request.CustomReport = CustomReport
            Request.ReportPathName = ReportPathName
            Request.ReportName = ReportName

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' Releases a server-side report token, such as the one returned by
        ''' GeneratePreviewReportURL or GeneratePDFStreamForEmailFax.
        ''' </summary>
        Public Shared Function ReleaseToken(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal Token As String) As String
            Dim Request As New ReleaseTokenRequest()
            Dim Response As ReleaseTokenResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.Token = Token
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If
        End Function

        ''' <summary>
        ''' outReportParamDataSet is assigned only on success; on failure the caller's DataSet
        ''' reference is left unchanged.
        ''' </summary>
        Public Shared Function ImportCrystalReportParameters(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportName As String, ByRef outReportParamDataSet As DataSet) As String
            Dim Request As New ImportCrystalReportParametersRequest()
            Dim Response As ImportCrystalReportParametersResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.ReportName = ReportName
            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                outReportParamDataSet = Response.dsReportParameter
                Return STR_SUCCESS
            Else
                Return Response.Status
            End If

        End Function

        ''' <summary>
        ''' Converts screen parameters into a parameter DataSet and hands it to GenerateCRReport,
        ''' which converts it back to a collection for OnlineReportGenerateURL. It returns the
        ''' report URL, or "" when that call fails.
        ''' </summary>
        Public Shared Function ShowReport(ByVal OrgId As String, ByVal OrgUnitId As String, _
                                          ByVal CrystalReportName As String, ByVal ParametersFromScreen As Specialized.NameValueCollection, _
                                           Optional ByVal ModalDialog As Boolean = False, Optional ByVal poStrBillMasterCustomer As String = "", Optional ByVal poStrBillSubCustomer As String = "", Optional ByVal poStrShipMasterCustomer As String = "", Optional ByVal postrShipSubCustomer As String = "", Optional ByVal postrINVorACK As String = "", Optional ByVal poShipToColl As Specialized.NameValueCollection = Nothing) As String
            Dim pds, pdsQuery As DataSet
            Dim i As Integer
            Dim pdr As DataRow
            Dim FileName As String = ""
            Dim rtnMessage As String
            Dim Status As String = ""
            rtnMessage = ""
            Try

                ' The table and column names must match what GenerateCRReport reads:
                ' "Parameter_Name" and "Default_Value".
                pds = New DataSet()                         ' used as input parameter
                pds.Tables.Add("Report_Parameter")
                pds.Tables(0).Columns.Add("Parameter_Name", GetType(System.String))
                pds.Tables(0).Columns.Add("Default_Value", GetType(System.String))
                ' MaxLength applies to string columns, so a parameter name longer than 30
                ' characters or a value longer than 2000 raises an ArgumentException when
                ' assigned. That exception is rethrown to the caller.
                pds.Tables(0).Columns(0).MaxLength = 30
                pds.Tables(0).Columns(1).MaxLength = 2000

                ' An empty collection leaves the table with no rows, and the report is requested
                ' with no parameters. For a key holding several values, Item(i) returns them
                ' joined by commas.
                For i = 0 To ParametersFromScreen.Count - 1
                    pdr = pds.Tables(0).NewRow
                    pdr.Item("Parameter_Name") = ParametersFromScreen.GetKey(i)
                    pdr.Item("Default_Value") = ParametersFromScreen.Item(i)
                    pds.Tables(0).Rows.Add(pdr)
                Next i

                ' Marks the added rows as unchanged; GenerateCRReport reads the rows regardless of
                ' their row state.
                pds.AcceptChanges()
                ' Status is passed as RptQueryString and receives the status text from
                ' OnlineReportGenerateURL; FileName receives "".
                rtnMessage = GenerateCRReport(OrgId, OrgUnitId, CrystalReportName, pds, FileName, Status, poStrBillMasterCustomer, poStrBillSubCustomer, poStrShipMasterCustomer, postrShipSubCustomer, postrINVorACK, poShipToColl)

                Return rtnMessage

            Catch ex As System.Exception
                Throw ex
            Finally
                pdsQuery = Nothing
                pds = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Flattens the first table of ReportParameters into a NameValueCollection and requests the
        ''' report URL. RptQueryString receives that call's status text, not a query string.
        ''' </summary>
        Public Shared Function GenerateCRReport(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal CrystalReportFile As String, ByVal ReportParameters As DataSet, ByRef OutputFile As String, ByRef RptQueryString As String, Optional ByVal poStrBillMasterCustomer As String = "", Optional ByVal poStrBillSubCustomer As String = "", Optional ByVal poStrShipMasterCustomer As String = "", Optional ByVal postrShipSubCustomer As String = "", Optional ByVal postrINVorACK As String = "", Optional ByVal poShipToColl As Specialized.NameValueCollection = Nothing) As String
            Dim pcCollOfParams As New Specialized.NameValueCollection
            Dim pdrWithRow As DataRow
            Dim pstrReportResult As String = ""
            Dim parameterKey As String
            Dim retValue As String
            Try
                OutputFile = ""
                parameterKey = ""
                Dim parameterValue As String = ""
                ' Only Tables(0) is read, so the parameter table must be the first table in the
                ' DataSet.
                For Each pdrWithRow In ReportParameters.Tables(0).Rows
                    ' Missing or DBNull names and values become "", so a row with a null value
                    ' still sends an empty-string parameter.
                    If pdrWithRow("Parameter_Name") Is Nothing OrElse IsDBNull(pdrWithRow("Parameter_Name")) Then
                        parameterKey = ""
                    Else
                        parameterKey = pdrWithRow("Parameter_Name")
                    End If
                    If pdrWithRow("Default_Value") Is Nothing OrElse IsDBNull(pdrWithRow("Default_Value")) Then
                        parameterValue = ""
                    Else
                        parameterValue = pdrWithRow("Default_Value")
                    End If
                    ' NameValueCollection.Add appends, so two rows with the same name produce one
                    ' key whose value is the two values joined by a comma.
                    pcCollOfParams.Add(parameterKey, parameterValue)
                Next

                retValue = ""
                ' OnlineReportGenerateURL catches its own failures, so a permission or delivery
                ' error comes back as "" with the reason in retValue rather than as an exception.
                pstrReportResult = OnlineReportGenerateURL(OrgId, OrgUnitId, CrystalReportFile, pcCollOfParams, retValue)
                RptQueryString = retValue

                Return pstrReportResult

            Catch ex As System.Exception
                Throw ex
            Finally
                pdrWithRow = Nothing
                pcCollOfParams = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Derives a session-end URL from the "WEBI" entry of the global "BUSINESSOBJECTS"
        ''' interface parameters, without using any org or unit.
        ''' </summary>
        Public Shared Function CloseBOESession() As String

            Dim poHshOfBOParameters As Hashtable
            Dim pecEntry As DictionaryEntry
            Dim pstrRetVal As String = ""

            poHshOfBOParameters = New Hashtable()
            ' The empty Hashtable created above is replaced by the one returned here.
            poHshOfBOParameters = [Global].InterfaceParameters.GetParamValues("BUSINESSOBJECTS")
            For Each pecEntry In poHshOfBOParameters
                ' Hashtable keys are unique, so at most one entry matches. The match is an exact,
                ' case-sensitive string comparison.
                If pecEntry.Key = "WEBI" Then
                    pstrRetVal = pecEntry.Value
                End If
            Next
            ' If there is no "WEBI" entry the result is "". Otherwise the page name is swapped,
            ' for example ".../display_webidoc_data_provider.jsp" becomes
            ' ".../logon/clientSessionEnd.jsp".
            Return pstrRetVal.Replace("display_webidoc_data_provider.jsp", "logon/clientSessionEnd.jsp")

        End Function

        ''' <summary>
        ''' Sends the data-provider settings and returns the server's result DataSet. Mode is ByRef,
        ''' but it is only read here, never written back.
        ''' </summary>
        Public Shared Function SetWebiDocumentDataProvider(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal UniverseFolderId As String, ByRef Mode As String, ByVal WebiDataset As DataSet, ByRef WebiResultDataset As DataSet, ByRef Status As String) As Boolean
            Dim Request As New SetWebiDocumentDataProviderRequest()
            Dim Response As SetWebiDocumentDataProviderResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")

            Request.UniverseFolderId = UniverseFolderId
            Request.Mode = Mode
            Request.WebiDataSet = WebiDataset

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            WebiResultDataset = Response.WebiResultDataset
            Status = Response.Status

            ' True only for a blank or case-insensitive "success" status; Status still carries the
            ' raw server text either way.
            If Response.Status = "" Or Response.Status.ToUpper = STR_SUCCESS Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Success is judged by Response.ErrorLog being "", not by Response.Status; Status is
        ''' written only when ErrorLog has content, and Nothing is returned then.
        ''' </summary>
        Public Shared Function GetReportsList( _
               ByVal OrgId As String, _
               ByVal OrgUnitId As String, _
               ByVal ReportType As String, ByRef Status As String) As DataSet

            Dim Request As New GetReportsListRequest()
            Dim Response As GetReportsListResponse

            Request.BoParms = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")
            Request.ReportType = ReportType

            Response = DirectCast([Global].App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request)

            If Response.ErrorLog = "" Then
                Return Response.dsReport
            Else
                Status = CStr(Response.Status)
                Return Nothing
            End If

        End Function

        Public Shared Function GetCustomerProfileURL(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32) As String
            ' Delegates with no image path, so no lsSImagePath parameter is appended.
            Return GetCustomerProfileURL(OrgId, OrgUnitId, MasterCustomerId, SubCustomerId, Nothing)
        End Function

        ''' <summary>
        ''' Builds a customer-profile report URL. It resolves the configured report path through
        ''' GenerateReportURL and appends customer query parameters. When the report kind is
        ''' "flash", it also appends server, user-folder and password parameters.
        ''' </summary>
        Public Shared Function GetCustomerProfileURL(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal ImagePath As String) As String
            Dim Status As String
            Dim BoParameters As Hashtable
            Dim sBoServer As String
            Dim sBoUser As String
            Dim sClientEnvFolder As String
            Dim sBoPass As String
            Dim sMilerelEnv As String
            Dim ReportPath As String
            Dim blah As String()
            Dim oStbBoParms As New StringBuilder
            Dim strRunFromBrowser As String
            Dim strScmsName As String
            Dim iPortPos As Int32
            Dim theUrl As String
            Dim sFolderName As String

            Status = ""
            sBoServer = ""
            strRunFromBrowser = ""
            sFolderName = String.Empty
            sClientEnvFolder = String.Empty
            sBoUser = String.Empty
            sBoPass = String.Empty

            ' An empty configured value means no profile report is set up, and the function
            ' returns "".
            ReportPath = InterfaceParameters.GetParamValue("BUSINESSOBJECTS", "CUSTOMER PROFILE")

            If ReportPath.Length = 0 Then Return ""

            ' The value is split on "|": element 0 is the report name and element 1 its folder.
            ' For example, "Profile.rpt|Reports/Cust" becomes "Reports\Cust\Profile.rpt". A value
            ' with no "|" makes blah(1) throw, and that exception is not caught here.
            blah = ReportPath.Split("|")
            oStbBoParms.Append(blah(1).Replace("/", "\"))
            oStbBoParms.Append("\")
            oStbBoParms.Append(blah(0))

            ' The ReportKind and LastRundateTime outputs are captured into strRunFromBrowser and
            ' sBoServer, and strRunFromBrowser is what drives the flash branch below.
            theUrl = GenerateReportURL(OrgId, OrgUnitId, oStbBoParms.ToString(), False, Status, strRunFromBrowser, sBoServer)

            ' GenerateReportURL returns "" on failure, so any lookup error also yields "".
            If theUrl.Length = 0 Then Return ""

            ' The builder is reset so it now holds the final URL instead of the report path.
            oStbBoParms = New StringBuilder()

            oStbBoParms.Append(theUrl)
            ' Customer ids and the image path are appended as given, without URL encoding.
            oStbBoParms.Append("&lsSMasterCustomerId=")
            oStbBoParms.Append(MasterCustomerId)
            oStbBoParms.Append("&lsSSubCustomerId=")
            oStbBoParms.Append(SubCustomerId.ToString())
            If Not String.IsNullOrEmpty(ImagePath) Then
                oStbBoParms.Append("&lsSImagePath=")
                oStbBoParms.Append(ImagePath)
            End If

            ' The extra parameters are added only when the report kind, lowercased, equals
            ' "flash".
            If Utilities.StringsEqual(strRunFromBrowser.ToLower, "flash") Then

                BoParameters = BusinessObjectsSecurityManagement.BOParameters(OrgId, OrgUnitId, "TR")

                sClientEnvFolder = InterfaceParameters.GetParamValue("BUSINESSOBJECTS", "CLIENTENVFOLDER")
                ' The user folder name joins environment folder, org, unit, "TR" and the current
                ' user id with underscores. For example, "ENV", "A", "B" and user "u1" give
                ' "ENV_A_B_TR_u1".
                sFolderName = String.Format("{0}_{1}_{2}_{3}_{4}", sClientEnvFolder, OrgId, OrgUnitId, "TR", [Global].App.Context.UserId)

                ' The password is decrypted only when a non-empty value is stored; otherwise
                ' lsSbopassword is appended empty.
                If BoParameters("PASSWORD") IsNot Nothing AndAlso BoParameters("PASSWORD").ToString().Length > 0 Then
                    sBoPass = Encryption.Decrypt(BoParameters("PASSWORD"))
                End If

                sMilerelEnv = theUrl.Substring(0, 5)
                If Utilities.StringsEqual(sMilerelEnv, "http:") Then
                    iPortPos = 7
                Else   'must be https
                    iPortPos = 8
                End If

                ' Replace works on the whole builder, so this flips the flag only if the server
                ' URL already contains "&lsSrunfrombrowser=N".
                oStbBoParms.Replace("&lsSrunfrombrowser=N", "&lsSrunfrombrowser=Y")

                ' IndexOf returns -1 when "/OpenDocument/" is missing, which is below iPortPos and
                ' returns "". The same happens if the marker appears before the host starts.
                If theUrl.IndexOf("/OpenDocument/") < iPortPos Then Return ""
                strScmsName = theUrl.Substring(iPortPos, theUrl.IndexOf("/OpenDocument/") - iPortPos)

                oStbBoParms.Append("&lsScmssiteaddress=")
                oStbBoParms.Append(strScmsName)

                oStbBoParms.Append("&lsScmsname=")
                ' strScmsName is reused here to hold the configured SERVER parameter, which
                ' differs from the site address appended above.
                strScmsName = InterfaceParameters.GetParamValue("BUSINESSOBJECTS", "SERVER")
                oStbBoParms.Append(strScmsName)

                oStbBoParms.Append("&lsSbouser=")
                oStbBoParms.Append(sFolderName)

                oStbBoParms.Append("&lsSbopassword=")
                oStbBoParms.Append(sBoPass)
            End If

            Return oStbBoParms.ToString()

        End Function

    End Class
End Namespace

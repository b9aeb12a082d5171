' Extends the generated organization-unit business object with behavior for several subsystems.
' Flag setters and the load hooks (BuildRow, OnFillComplete) keep the read-only and required
' states of dependent fields in step with the flags they depend on. Transcript upload runs in
' order: UploadASCIIFile takes a new _JobId and saves the tab-delimited rows, then
' ValidateUploadData or CreateTranscriptFromUploadData runs a stored procedure for that job, and
' RefreshTranscriptUpload refills the view filtered by _JobId, with _IsFilterAdded marking when a
' refill is due. Price summaries are built lazily from fields set by the
' AssignValuesForPriceSummary overloads. Fund-giving analysis and the copy-setup routines also go
' through stored procedures, and the copy routines report their outcome as text through
' CopySetupResult.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.Core.Validation
Imports Milerel.DataServices.Common
Imports System.Text
Imports CALNENIX.Shared.SysTools
Imports CALNENIX.Shared
Imports Milerel.ApplicationServices.Object_Model_Library.Shared_Code
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.ApplicationInfo
Imports System.IO
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.TranscriptInfo
Imports CALNENIX.ClientBase
Imports System.Data.SqlClient
Imports CALNENIX.CommunicationLayer.WebServices
Imports CALNENIX.API.Base.AdvertisingInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.API.Generated.ApplicationInfo
Imports System.Linq
Imports CALNENIX.API.FinancialInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.EventInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.AccountingInfo

Namespace ApplicationInfo
    ''' <summary>
    ''' Marked serializable so it can be binary-serialized; the SerializationInfo constructor below
    ''' is what restores it.
    ''' </summary>
    <Serializable()>
    Public Class ApplicationOrganizationUnit
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnit

#Region " Constructors"

        ''' <summary>
        ''' Deserialization constructor: the base rebuilds the object's state from the serialized
        ''' data.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
                context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor for an object created inside a collection; the organization unit id starts
        ''' as an empty string rather than unset.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
            Me.OrganizationUnitId = ""
        End Sub

        ''' <summary>
        ''' Constructor for an object backed by an existing data row, as used when a collection is
        ''' filled.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructor that takes a schema; all setup is done by the base.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Overrides "

        ''' <summary>
        ''' Like the four getters after it, turns UseContextInQuery off only while the base builds
        ''' the child collection. The Finally puts it back to True even if the base getter throws,
        ''' so later queries on this object still use the context.
        ''' </summary>
        Public Overrides ReadOnly Property GLProductAccountDefaults As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults
            Get
                Try
                    UseContextInQuery = False
                    Return MyBase.GLProductAccountDefaults()
                Finally
                    UseContextInQuery = True
                End Try
            End Get
        End Property

        Public Overrides ReadOnly Property SalesCommissions() As IApplicationOrganizationUnitSalesCommissions
            Get
                Try
                    UseContextInQuery = False
                    Return MyBase.SalesCommissions()
                Finally
                    UseContextInQuery = True
                End Try
            End Get
        End Property

        Public Overrides ReadOnly Property Broadcasts As IApplicationOrganizationUnitBroadcasts
            Get
                Try
                    UseContextInQuery = False
                    Return MyBase.Broadcasts()
                Finally
                    UseContextInQuery = True
                End Try
            End Get
        End Property

        Public Overrides ReadOnly Property OrderDomesticShipCountries As CALNENIX.API.OrderInfo.IOrderDomesticShipCountries
            Get
                Try
                    UseContextInQuery = False
                    Return MyBase.OrderDomesticShipCountries()
                Finally
                    UseContextInQuery = True
                End Try
            End Get
        End Property

        Public Overrides ReadOnly Property Addresses() As IApplicationOrganizationUnitAddresses
            Get
                Try
                    UseContextInQuery = False
                    Return MyBase.Addresses()
                Finally
                    UseContextInQuery = True
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The EmailFooter field is editable only while the footer flag is on. The setter reads the
        ''' flag back from the base after storing it, so the lock follows the value actually held.
        ''' </summary>
        Public Overrides Property IncludeFooterFlag() As Boolean
            Get
                Return MyBase.IncludeFooterFlag()
            End Get
            Set(ByVal NewValue As Boolean)
                MyBase.IncludeFooterFlag() = NewValue
                If MyBase.IncludeFooterFlag = True Then
                    Me.ReadOnly("EmailFooter") = False
                Else
                    Me.ReadOnly("EmailFooter") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' The master free-shipping flag passes False so the DomesticOnly and OnlineOnly checkboxes
        ''' are locked or unlocked with it as well as the ship-via fields. The two sub-flags below
        ''' pass True because they only affect the ship-via fields.
        ''' </summary>
        Public Overrides Property UseFreeShippingFlag As Boolean
            Get
                Return MyBase.UseFreeShippingFlag
            End Get
            Set(value As Boolean)
                MyBase.UseFreeShippingFlag = value
                SetReadonlyFreeShippingFields(False)
            End Set
        End Property

        Public Overrides Property FreeShippingDomesticOnly As Boolean
            Get
                Return MyBase.FreeShippingDomesticOnly
            End Get
            Set(value As Boolean)
                MyBase.FreeShippingDomesticOnly = value
                SetReadonlyFreeShippingFields(True)
            End Set
        End Property

        Public Overrides Property FreeShippingOnlineOnly As Boolean
            Get
                Return MyBase.FreeShippingOnlineOnly
            End Get
            Set(value As Boolean)
                MyBase.FreeShippingOnlineOnly = value
                SetReadonlyFreeShippingFields(True)
            End Set
        End Property

#Region " Transcripts "

        ''' <summary>
        ''' Kept in a private field rather than the base row; UploadASCIIFile writes the batch
        ''' number here, and each uploaded row copies it.
        ''' </summary>
        Public Overrides Property UploadBatchId As String
            Get
                Return _UploadBatchId
            End Get
            Set(value As String)
                _UploadBatchId = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the CE_CREDIT_TYPE code list on every read but stores it only the first time it
        ''' has entries. The result is returned by assigning to the property name. If the list is
        ''' empty, nothing is stored and the property returns Nothing, so a later read tries again.
        ''' </summary>
        Public Overrides ReadOnly Property CECreditTypeCodeList() As CALNENIX.API.Core.ICodeList
            Get
                Dim appCode As CALNENIX.API.Core.AppCode
                appCode = New CALNENIX.API.Core.AppCode(Nothing, "", "TRN", "CE_CREDIT_TYPE")
                If _ListToReturnList Is Nothing AndAlso (appCode.List.Count > 0) Then
                    _ListToReturnList = appCode.List
                End If
                CECreditTypeCodeList = _ListToReturnList
            End Get
        End Property

        ''' <summary>
        ''' For objects that are neither new nor cancelled, the collection gets a "1=2" filter once;
        ''' that condition matches no row, so Fill gives an empty list ready for new entries. Fill
        ''' runs again on every read. New or cancelled objects get the base collection without
        ''' filtering or filling.
        ''' </summary>
        Public Overrides ReadOnly Property NewCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
            Get
                If Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.ChangesCancelled AndAlso
                    Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.NewObjectAdded Then
                    If _IsFilterAdded = False Then
                        MyBase.NewCustomerTranscriptInfo.Filter.Add(New FilterItem("1=2"))
                        _IsFilterAdded = True
                    End If
                    MyBase.NewCustomerTranscriptInfo.Fill()
                End If
                Return MyBase.NewCustomerTranscriptInfo
            End Get
        End Property

        ''' <summary>
        ''' When no upload has run in this object (GetJobID is 0), returns a separate read-only
        ''' TranscriptUploads collection and keeps it in _TranscriptUploads. Otherwise the base
        ''' collection is refiltered to the current job through RefreshTranscriptUpload and
        ''' returned. New or cancelled objects get the base collection untouched.
        ''' </summary>
        Public Overrides ReadOnly Property NewTranscriptUpload() As CALNENIX.API.TranscriptInfo.ITranscriptUploads
            Get
                If Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.ChangesCancelled AndAlso
                    Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.NewObjectAdded Then
                    If Me.GetJobID() = 0 Then
                        _TranscriptUploads = DirectCast(Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo, "TranscriptUploads"), ITranscriptUploads)
                        Return _TranscriptUploads
                    Else
                        Me.RefreshTranscriptUpload()
                    End If
                End If
                Return MyBase.NewTranscriptUpload
            End Get
        End Property

        ''' <summary>
        ''' Reads the file line by line and adds one TranscriptUpload row per line, mapping
        ''' tab-separated columns 0 to 10 by position; columns missing at the end of a line leave
        ''' those fields unset. Parse problems inside a row are written to that row, failures
        ''' outside that step are collected as skipped line numbers, and the user is asked whether
        ''' to save anyway. The function returns True when it reaches the end; exceptions from
        ''' opening the file or saving propagate.
        ''' </summary>
        Public Overrides Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrAdHocDescr As String) As Boolean
            Dim intLineNo As Integer = 0
            Dim sr As StreamReader
            Dim Rows As String()
            Dim max As Integer
            Dim Line As String
            Dim errMsg As String = ""
            Dim continueUploading As Boolean
            Dim transcriptUpload As ITranscriptUpload
            Dim transcriptUploads As ITranscriptUploads

            continueUploading = True
            ' The file is opened before the Try, so if OpenText throws there is no reader and the
            ' Finally is not reached.
            sr = System.IO.File.OpenText(pstrFileName)
            Try
                ' A writable collection is used here because the rows are added and then saved.
                transcriptUploads = DirectCast(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo, "TranscriptUploads"), ITranscriptUploads)
                ' The batch id is stored for the rows. _IsFilterAdded is reset so the
                ' RefreshTranscriptUpload call at the end refilters by the job id generated next.
                _UploadBatchId = pintUploadBatchId
                _IsFilterAdded = False

                'generate next job id
                _JobId = App.NextNumber("TRS_JOB", "TRS_JOB_ID")

                ' ReadLine returns Nothing at the end of the stream, which ends the loop.
                ' intLineNo is 1-based and counts blank lines too, so reported numbers match the
                ' file.
                Line = sr.ReadLine()
                Do While Not Line Is Nothing
                    intLineNo += 1
                    Try
                        ' An empty line splits into one empty string, so max is 0 and a row is
                        ' still added with an empty MasterCustomerId. A line "C1<tab>2<tab>Lee"
                        ' gives max 2 and fills MasterCustomerId, SubCustomerId and LastName only.
                        Rows = Line.Split(CChar(vbTab))
                        max = Rows.GetUpperBound(0)

                        ' The row is added before any column is read, so a line whose parsing
                        ' fails still leaves a row in the collection, carrying the error text set
                        ' by the inner Catch.
                        transcriptUpload = transcriptUploads.AddNew()
                        With transcriptUpload
                            .JobId = _JobId
                            .UploadBatchId = Me.UploadBatchId
                            .OrganizationId = BusinessContext.OrgId
                            .OrganizationUnitId = BusinessContext.OrgUnitId
                            ' ProgramTitle comes from the pstrAdHocDescr argument for every row,
                            ' not from a file column.
                            .ProgramTitle = pstrAdHocDescr   'column 3
                            ' Comparing with Nothing tests for the default Date value, so the
                            ' credit date is applied only when the caller passes a real date.
                            If Not (pdtCECreditDate = Nothing) Then .CECreditDate = pdtCECreditDate
                            If max >= 0 Then .MasterCustomerId = Rows(0)    'column 0
                            Try
                                ' The property is passed ByRef, so VB copies the TryParse result
                                ' back; text that does not parse, such as "x", sets SubCustomerId
                                ' to 0.
                                If max >= 1 Then Integer.TryParse(Rows(1), .SubCustomerId)    'column 1
                                If max >= 2 Then .LastName = Rows(2)    'column 2
                                If max >= 3 Then .AdHocActivityDescription = Rows(3)    'column 3
                                ' Column 4 is looked up as a code in GradeCode's own list. If the
                                ' lookup throws, the inner Catch records the message on this row
                                ' instead of skipping the line.
                                If max >= 4 Then .GradeCode = .GradeCode.List.Item(Rows(4)).ToCodeObject() 'column 4
                                'CECreditTypeCode:

                                If max >= 5 Then
                                    ' An empty column 5 falls back to the pstrCECreditType
                                    ' argument. A line with fewer than six columns gets neither
                                    ' value, because this whole block is skipped when max is below
                                    ' 5.
                                    If String.IsNullOrEmpty(Rows(5)) Then
                                        .CECreditTypeCode = pstrCECreditType  'set based on the UI parameter    'column 5
                                    Else
                                        .CECreditTypeCode = Rows(5)    'column 5
                                    End If
                                End If

                                'CECredits:
                                If max >= 6 Then
                                    ' An empty column 6 takes pdecCECredits. Non-numeric text
                                    ' leaves CECredits at 0 through TryParse, and lines with fewer
                                    ' than seven columns take neither value.
                                    If String.IsNullOrEmpty(Rows(6)) Then
                                        .CECredits = pdecCECredits  'set based on the UI parameter    'column 6
                                    Else
                                        Decimal.TryParse(Rows(6), .CECredits)    'column 6
                                    End If
                                End If

                                If max >= 7 Then .Comments = Rows(7)   'column 7
                                ' Start and end dates that do not parse become the default Date
                                ' value rather than raising an error.
                                If max >= 8 Then Date.TryParse((Rows(8)), .StartDate)    'column 8
                                If max >= 9 Then Date.TryParse((Rows(9)), .EndDate)    'column 9
                                If max >= 10 Then .LocationName = Rows(10)   'column 10
                            Catch ex As System.Exception
                                ' The message joins the 1-based line number and the exception
                                ' text, for example "...Line No. <4>" followed directly by the
                                ' message.
                                .UploadStatusDescription = "Error: Failed to upload from file. Check the file format. Line No. <" & intLineNo & ">" & ex.Message
                            End Try
                        End With
                    Catch ex As Exception
                        ' Reached only when something outside the inner Try fails, such as AddNew
                        ' or the first assignments. Line numbers are collected into one message,
                        ' for example "...Skipped Line No(s). 3, 7".
                        If errMsg = "" Then
                            errMsg = "Error: Failed to upload from file. Check the file format. Skipped Line No(s). " & intLineNo
                        Else
                            errMsg = errMsg & ", " & intLineNo.ToString
                        End If
                    End Try

                    Line = sr.ReadLine()
                Loop

                If errMsg <> "" Then
                    ' The last row added is passed as the row the issue is attached to. A "No" or
                    ' no response stops the save.
                    If Not ContinueUploadingWithErrors(transcriptUpload, errMsg) Then
                        continueUploading = False
                    End If
                End If

                If (continueUploading) Then
                    ' When not continuing, the added rows stay unsaved in the collection.
                    transcriptUploads.Save()
                End If

                ' Because _IsFilterAdded was reset at the start, this refills NewTranscriptUpload
                ' with the rows of the new _JobId.
                RefreshTranscriptUpload()

                Return True
            Finally
                ' Closes the reader on every path through the Try, including exceptions raised
                ' while reading or saving.
                If Not sr Is Nothing Then sr.Close()
            End Try
        End Function

        ''' <summary>
        ''' The job id taken by the last UploadASCIIFile in this object; 0 until an upload has run.
        ''' </summary>
        Public Overrides Function GetJobID() As Long
            Return _JobId
        End Function


        ''' <summary>
        ''' Runs the upload procedure in "EDIT" mode with "N" as the repeat-transcript flag, for the
        ''' current _JobId. Resetting _IsFilterAdded first makes the refresh inside
        ''' UploadTranscripts reload the rows.
        ''' </summary>
        Public Overrides Function ValidateUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean
            _IsFilterAdded = False
            Return UploadTranscripts("TRN005B", "EDIT", "AD-HOC TRANSCRIPT", "N")
        End Function

        ''' <summary>
        ''' Same procedure in "PROD" mode, passing the caller's repeat-transcript flag through. It
        ''' works on the rows of the current _JobId.
        ''' </summary>
        Public Overrides Function CreateTranscriptFromUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrIncludeRepeatTranscript As String) As Boolean
            _IsFilterAdded = False
            Return UploadTranscripts("TRN005B", "PROD", "AD-HOC TRANSCRIPT", pstrIncludeRepeatTranscript)
        End Function

        ''' <summary>
        ''' Does nothing unless _IsFilterAdded is False, which the upload entry points set before
        ''' calling it; the same flag is also set by NewCustomerTranscriptInfo. Filters are removed
        ''' from the last index down, so removing one does not shift the ones still to visit.
        ''' </summary>
        Public Overrides Function RefreshTranscriptUpload() As Boolean
            Dim idx As Integer
            If _IsFilterAdded = False Then
                With MyBase.NewTranscriptUpload
                    For idx = .Filter.Count - 1 To 0 Step -1
                        .Filter.Remove(.Filter.Item(idx))
                    Next
                    If _JobId > 0 Then
                        ' With _JobId 42 the filter text is "job_id = 42". With no job yet, "1=2"
                        ' matches no row, so an empty list is loaded.
                        .Filter.Add(New FilterItem("job_id = " & _JobId))
                    Else
                        .Filter.Add(New FilterItem("1=2"))
                    End If
                    .Fill()
                    ' Marks the filter as applied so repeated reads do not refill until an upload
                    ' entry point resets the flag; the change notice lets bound views reload the
                    ' collection.
                    _IsFilterAdded = True
                    NotifyPropertyChanged("NewTranscriptUpload")
                End With
            End If
        End Function

        ''' <summary>
        ''' Calls the UploadTranscripts stored procedure for this job, with the server date, the
        ''' context organization and unit, and the caller's run mode and control values. Any failure
        ''' messages are joined, one per line, into a single StoredProcedureExecutionError in
        ''' ValidationIssues. The transcript view is then refreshed, and True is returned in every
        ''' path, so callers must check ValidationIssues for the outcome.
        ''' </summary>
        Private Function UploadTranscripts(strCalledFrom As String,
                                           strRunMode As String,
                                           strTranscriptControl As String,
                                           strIncludeRepeatTranscript As String) As Boolean
            Dim storedProcedureRequest As IStoredProcedureRequest
            Dim queryRequest As IQueryRequest
            Dim queryResult As IQueryResult
            Dim intIndex As Integer
            Dim strError As System.Text.StringBuilder

            storedProcedureRequest = New StoredProcedureRequest("UploadTranscripts")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("ip_called_from", strCalledFrom, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_process_date", App.ServerDateTime, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_id", BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_unit_id", BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_job_id", _JobId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_run_mode", strRunMode, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_transcript_control", strTranscriptControl, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_program_id", "", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_include_repeat_transcript", strIncludeRepeatTranscript, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
            End With

            ' The procedure request is wrapped in a query request and run through App.Execute.
            queryRequest = New QueryRequest(storedProcedureRequest)
            queryResult = App.Execute(queryRequest)
            If Not queryResult.Success Then
                strError = New StringBuilder()
                For intIndex = 0 To queryResult.ValidationMessages.Count - 1
                    strError.Append(queryResult.ValidationMessages.Item(intIndex))
                    strError.Append(Environment.NewLine)
                Next
                Me.ValidationIssues.Add(New StoredProcedureExecutionError("UploadTranscripts", strError.ToString()))
            End If

            RefreshTranscriptUpload()

            Return True
        End Function

#End Region

#Region "Advertising"

        ''' <summary>
        ''' Built once and then reused until an AssignValuesForPriceSummary overload clears it. The
        ''' constructor is chosen by the lowercased _SummaryType: "contract" uses the contract id,
        ''' "ins" or "ord" the order number, and "agn", "adv" or "bill" the customer and label. Any
        ''' other type leaves the property Nothing. The contract overload stores "CONTRACT", which
        ''' lowercases into the first branch.
        ''' </summary>
        Public Overrides ReadOnly Property PriceSummary() As IPriceSummary
            Get
                If _PriceSummary Is Nothing Then
                    If Utilities.StringsEqual(_SummaryType.ToLower(), "contract") Then
                        _PriceSummary = New CALNENIX.API.Base.AdvertisingInfo.PriceSummary(_LineStatus, _StartDate, _EndDate, _ContractID)
                    ElseIf Utilities.StringInArr(_SummaryType.ToLower(), {"ins", "ord"}) Then
                        _PriceSummary = New CALNENIX.API.Base.AdvertisingInfo.PriceSummary(_LineStatus, _StartDate, _EndDate, _OrderNo, _SummaryType)
                    ElseIf Utilities.StringInArr(_SummaryType.ToLower(), {"agn", "adv", "bill"}) Then
                        _PriceSummary = New CALNENIX.API.Base.AdvertisingInfo.PriceSummary(_LineStatus, _StartDate, _EndDate, _MasterCustomerID, _SubCustomerID, _LabelName, _SummaryType)
                    End If
                End If
                Return _PriceSummary
            End Get
        End Property

        ''' <summary>
        ''' True when this unit has at least one advertising product default row.
        ''' </summary>
        Public Overrides ReadOnly Property IsADVProdTypeDefaultExisting() As Boolean
            Get
                Return Me.AdvertisingProductDefaults.Count > 0
            End Get
        End Property

#End Region

#Region "Fundraising"

        ''' <summary>
        ''' Required always follows the flag. Turning it on unlocks the creation code and sets it to
        ''' ON_PAYMENT from its list, replacing any earlier choice. Turning it off clears the code
        ''' and locks it. Both states are decided from the value read back from the base.
        ''' </summary>
        Public Overrides Property AutoCreateMatchingGiftPledgeFlag As Boolean
            Get
                Return MyBase.AutoCreateMatchingGiftPledgeFlag
            End Get
            Set(value As Boolean)
                MyBase.AutoCreateMatchingGiftPledgeFlag = value
                Me.Required("MatchingGiftCreationCode") = MyBase.AutoCreateMatchingGiftPledgeFlag
                If MyBase.AutoCreateMatchingGiftPledgeFlag Then
                    Me.ReadOnly("MatchingGiftCreationCode") = False
                    MatchingGiftCreationCode = MatchingGiftCreationCode.List.Item("ON_PAYMENT").ToCodeObject()
                Else
                    MatchingGiftCreationCode.Code = String.Empty
                    Me.ReadOnly("MatchingGiftCreationCode") = True
                End If
            End Set
        End Property

#End Region

#Region " Marketing  "
        ''' <summary>
        ''' Setting a code first clears MarketingListDetails. Details are then loaded only when
        ''' exactly one master matches the code, so no match or several matches leave them Nothing,
        ''' and so does an empty code. The container's list-changed event is raised in every case so
        ''' bound lists redraw.
        ''' </summary>
        Public Overrides Property MarketingListCode As String
            Get
                Return MyBase.MarketingListCode
            End Get
            Set(value As String)
                MyBase.MarketingListCode = value
                MarketingListDetails = Nothing

                If Not String.IsNullOrEmpty(value) Then

                    ' Get new master. It picks up a cached version for this session
                    Dim marketingListMasters As IMarketingListMasters = DirectCast(GetCollection(NamespaceEnum.MarketingInfo, "MarketingListMasters"), IMarketingListMasters)
                    marketingListMasters.Filter.Add("ListCode", value)
                    marketingListMasters.Fill()
                    If marketingListMasters.Count = 1 Then
                        MarketingListDetails = marketingListMasters(0).Details
                    End If
                End If
                DirectCast(Container, BusinessObjectCollection).RaiseListChanged()
            End Set
        End Property
#End Region

#Region "Event Management"

        ''' <summary>
        ''' Id of the first badge configuration whose DefaultFlag is set. When there is none,
        ''' FirstOrDefault returns 0.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultBadgeId() As Long
            Get
                Return (From bc As API.MeetingInfo.IMeetingBadgeConfigMaster In Me.Badges Where bc.DefaultFlag = True Select bc.MeetingBadgeConfigMasterId).FirstOrDefault()
            End Get
        End Property

#Region "Fundraising"
        ''' <summary>
        ''' The coupon flag is unlocked before it is assigned, then set True only when the method
        ''' code is "NET". Afterwards it is locked again for every other code, so any non-NET method
        ''' leaves the flag False and read-only.
        ''' </summary>
        Public Overrides Property SalesCalculationMethodCode As ICode
            Get
                Return MyBase.SalesCalculationMethodCode
            End Get
            Set(value As ICode)
                MyBase.SalesCalculationMethodCode = value
                Me.ReadOnly("NetSalesSubtractsCouponAmountFlag") = False
                NetSalesSubtractsCouponAmountFlag = SalesCalculationMethodCodeString = "NET"
                Me.ReadOnly("NetSalesSubtractsCouponAmountFlag") = Not (SalesCalculationMethodCodeString = "NET")
            End Set
        End Property
#End Region

#Region "Application Questions"
        ''' <summary>
        ''' Override the ApplicationQuestions to order by SortOrder
        ''' </summary>
        Public Overrides ReadOnly Property ApplicationQuestions() As IApplicationQuestions
            Get
                ' Sorted on every read, by SortOrder with ApplicationQuestionId breaking ties, so
                ' questions with the same SortOrder keep a stable order.
                MyBase.ApplicationQuestions.Sort(New SortPropertyInfo("SortOrder"), New SortPropertyInfo("ApplicationQuestionId"))
                Return MyBase.ApplicationQuestions
            End Get
        End Property
#End Region

#End Region

        ''' <summary>
        ''' Does nothing unless the cached MTG PRODUCT_CLASS application type exists. An existing
        ''' MeetingResourceInfo is reused; otherwise a new child resource is created with system,
        ''' fixed-name and overridable flags and the IMAGE type. Either way the file path, a 64 by
        ''' 64 pixel limit and the application type's resize code are applied.
        ''' </summary>
        Public Overrides Sub AddMeetingGenericCalenderImage(ByVal FilePath As String)
            Dim applicationType As CALNENIX.API.ApplicationInfo.IApplicationType = CALNENIX.API.CachedApplicationData.ApplicationDataCache.ApplicationType("MTG", "PRODUCT_CLASS")
            If applicationType IsNot Nothing Then
                Dim appResource As CALNENIX.API.ApplicationInfo.IApplicationResource

                appResource = MeetingResourceInfo
                If Not appResource Is Nothing Then
                    'appResource must be flagged for deletion already.
                    'We would be reusing that same IApplicationResource object. 
                    'System would have also reset the ResourceId to a new value. 
                    'The new ResourceId value will automatically get updated in MeetingGenericCalenderImageResourceId.
                Else
                    appResource = DirectCast(Children("MeetingResourceInfo").AddNew(), CALNENIX.API.ApplicationInfo.IApplicationResource)
                    ' Recording the new ResourceId makes MeetingGenericCalenderImageResourceId
                    ' greater than 0, which is what makes Validate assign the folder and file
                    ' name.
                    MeetingGenericCalenderImageResourceId = Convert.ToInt64(appResource.ResourceId)

                    appResource.UploadRootString = UploadResourceType.AP_MTG_PRODCLASSES_PRODCLASS_IMAGES.ToString
                    appResource.SystemFlag = True
                    appResource.FixedNameFlag = True
                    appResource.OverridableFlag = True
                    appResource.ResourceTypeCodeString = "IMAGE"
                End If

                appResource.FullLocalPath = FilePath
                appResource.MaxImageWidth = 64
                appResource.MaxImageHeight = 64
                appResource.ImageResizeCodeString = applicationType.ImageResizeCodeString

            End If
        End Sub

        ''' <summary>
        ''' The SystemFlag is cleared before the child is removed, and the id is reset to 0 so
        ''' Validate no longer names a file.
        ''' </summary>
        Public Overrides Sub DeleteMeetingGenericCalenderImage()
            If MeetingResourceInfo IsNot Nothing Then
                MeetingResourceInfo.SystemFlag = False 'This flag will ensure that the current MeetingResourceInfo will get a SystemFlag = 0 in APP_RESOURCE when the ApplicationOrganizationUnit object gets updated
                Children("MeetingResourceInfo").RemoveAll()
                MeetingGenericCalenderImageResourceId = 0
            End If
        End Sub

#Region "Price Summary"
        ''' <summary>
        ''' Each overload first resets every price-summary field and the cached summary, then stores
        ''' only its own inputs. Here the caller's type is stored as is and chosen
        ''' case-insensitively in PriceSummary.
        ''' </summary>
        Public Overrides Sub AssignValuesForPriceSummary(LineStatusCode As String, StartDate As Date, EndDate As Date, MasterCustomerID As String, SubCustomerID As Integer, LabelName As String, Type As String)
            InitializePriceSummaryRelatedFields(LineStatusCode, StartDate, EndDate)
            _MasterCustomerID = MasterCustomerID
            _SubCustomerID = SubCustomerID
            _LabelName = LabelName
            _SummaryType = Type
        End Sub

        ''' <summary>
        ''' Contract overload: stores the id and fixes the type to "CONTRACT".
        ''' </summary>
        Public Overrides Sub AssignValuesForPriceSummary(LineStatusCode As String, StartDate As Date, EndDate As Date, Id As Int64)
            InitializePriceSummaryRelatedFields(LineStatusCode, StartDate, EndDate)
            _ContractID = Id
            _SummaryType = "CONTRACT"
        End Sub

        ''' <summary>
        ''' Order overload: the type passed here, such as "ins" or "ord", picks the order-number
        ''' constructor in PriceSummary.
        ''' </summary>
        Public Overrides Sub AssignValuesForPriceSummary(LineStatusCode As String, StartDate As Date, EndDate As Date, OrderNo As String, Type As String)
            InitializePriceSummaryRelatedFields(LineStatusCode, StartDate, EndDate)
            _OrderNo = OrderNo
            _SummaryType = Type
        End Sub

#End Region

        ''' <summary>
        ''' Override Validate() to add rule to check whether MasterCustomerID is valid or not (system level validations)
        ''' </summary>
        Public Overrides Sub Validate()
            ' Base validation runs first, then the customer id pair is checked. For a new object,
            ' the two default rate structures are added once; _DefaultStructuresAdded stops
            ' repeated Validate calls from adding them again.
            MyBase.Validate()
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            If (Me.ObjectState = BusinessObjectState.NewObjectAdded) Then
                If Not _DefaultStructuresAdded Then
                    InsertDefaultRateStructures()
                    _DefaultStructuresAdded = True
                End If
            End If

            ' VTS-30088 Create and upload an AppResource object to store meeting calender image
            If MeetingGenericCalenderImageResourceId > 0 Then
                ' Folder and file name are set only for a resource not yet saved. With
                ' OrganizationId "A" and OrganizationUnitId "B", the file name is
                ' "MeetingGenericCalendarImage_A_B.png".
                If MeetingResourceInfo IsNot Nothing Then
                    If DirectCast(MeetingResourceInfo, IBusinessObject).IsNewObjectFlag Then
                        MeetingResourceInfo.Subfolder = "MTG_PRODUCT_CLASS"
                        MeetingResourceInfo.FileName = String.Format("{0}_{1}_{2}{3}", "MeetingGenericCalendarImage", OrganizationId, OrganizationUnitId, ".png")
                    End If
                End If
            End If
        End Sub

#End Region

#Region " Properties and Methods for the API Consumers "

        ''' <summary>
        ''' Sets up a newly built row: it is marked for environment creation, gets advertising
        ''' defaults from the base table, has its read-only and required states matched to its
        ''' flags, and gets MajorDonorThresholdAmount set to 1000000.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Me.CreateBusinessObjectEnvironment = True

            Me.CopyAdvSetup() ' Copy APP_ADV_ORG_UNIT_PROD_DEFAULT from APP_ORG_UNIT_PROD_DEFAULT
            ' The soft-credit field is locked when householding is off in the runtime parameters.
            Me.ReadOnly("MatchingGiftCreationCode") = Not AutoCreateMatchingGiftPledgeFlag
            Me.ReadOnly("SoftCreditToHouseholdFlag") = Not App.ApplicationRuntimeParameters.UseHouseholding
            Me.Required("MatchingGiftCreationCode") = AutoCreateMatchingGiftPledgeFlag
            MajorDonorThresholdAmount = 1000000

            'EVENT
            Me.ReadOnly("NetSalesSubtractsCouponAmountFlag") = Not (SalesCalculationMethodCodeString = "NET")

            ' False so that the DomesticOnly and OnlineOnly fields are included along with the
            ' ship-via fields.
            SetReadonlyFreeShippingFields(False)
        End Sub

        ''' <summary>
        ''' Adds the MEMBER structure (sort 1, member price, not default) and the LIST structure
        ''' (sort 2, default). Both are set to prevent recursion, and only MEMBER can buy member
        ''' products.
        ''' </summary>
        Private Sub InsertDefaultRateStructures()
            Dim RateStructure As IRateStructure
            RateStructure = Me.RateStructures.AddNew()
            With RateStructure
                .OrganizationId = OrganizationId
                .OrganizationUnitId = OrganizationUnitId
                .RateStructure = "MEMBER"
                .Description = "Member Price"
                .PreventRecursion = True
                .SortOrder = 1
                .MemberPriceFlag = True
                .CanPurchaseMemberProductsFlag = True
                .DefaultStructureFlag = False
            End With
            RateStructure = Me.RateStructures.AddNew()
            With RateStructure
                .OrganizationId = OrganizationId
                .OrganizationUnitId = OrganizationUnitId
                .RateStructure = "LIST"
                .Description = "List Price"
                .PreventRecursion = True
                .SortOrder = 2
                .CanPurchaseMemberProductsFlag = False
                .MemberPriceFlag = False
                .DefaultStructureFlag = True
            End With

        End Sub

        ''' <summary>
        ''' Looks for an AVAILABLE ECOMMERCE batch dated today by server date for the context
        ''' organization and unit. If none exists, one is created and saved. When the save reports
        ''' issues or still leaves no rows, the collection is returned without registering anything;
        ''' otherwise the first batch is added to the global financial batches.
        ''' </summary>
        Public Overrides Function SetCurrentECommerceBatch() As IARBatches
            Dim ecommerceBatches As IARBatches = DirectCast(GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)
            ecommerceBatches.Filter.Add("BatchTypeCode", "ECOMMERCE")
            ecommerceBatches.Filter.Add("BatchStatusCode", "AVAILABLE")
            ecommerceBatches.Filter.Add("BatchDate", App.ServerDateTime.Date)
            ecommerceBatches.Filter.Add("OrganizationId", BusinessContext.OrgId)
            ecommerceBatches.Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
            ecommerceBatches.Fill()
            If ecommerceBatches.Count = 0 Then
                Dim ecommerceBatch As IARBatch
                ecommerceBatch = ecommerceBatches.AddNew()
                With ecommerceBatch
                    .BatchTypeCode = .BatchTypeCode.List("ECOMMERCE").ToCodeObject()
                    .Comments = "Created by Ecommerce Application"
                End With
                ecommerceBatches.Save()
                If ecommerceBatches.ValidationIssues.Count > 0 OrElse ecommerceBatches.Count = 0 Then
                    Return ecommerceBatches
                End If
            End If
            ' When several batches match, the first one in the collection is registered.
            [Global].FinancialBatches.Add(BusinessContext.OrgId, BusinessContext.OrgUnitId, ecommerceBatches(0).Batch, ecommerceBatches(0).BatchTypeCodeString, ecommerceBatches(0).BatchDate)
            Return ecommerceBatches
        End Function

        ''' <summary>
        ''' Code to execute after the fill query completes.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            ' For loaded rows, environment creation is switched off and locked, and the same
            ' read-only and required rules as in BuildRow are applied to the stored values.
            MyBase.OnFillComplete()
            Me.CreateBusinessObjectEnvironment = False
            Me.ReadOnly("CreateBusinessObjectEnvironment") = True
            Me.ReadOnly("SoftCreditToHouseholdFlag") = Not App.ApplicationRuntimeParameters.UseHouseholding
            Me.ReadOnly("MatchingGiftCreationCode") = Not AutoCreateMatchingGiftPledgeFlag
            Me.Required("MatchingGiftCreationCode") = AutoCreateMatchingGiftPledgeFlag

            'EVENT
            Me.ReadOnly("NetSalesSubtractsCouponAmountFlag") = Not (SalesCalculationMethodCodeString = "NET")

            SetReadonlyFreeShippingFields(False)
        End Sub

        ''' <summary>
        ''' Forwards with no customer: an empty MasterCustomerId and -1 for SubCustomerId.
        ''' </summary>
        Public Overrides Function ComputeFundGivingAnalysis(ByVal AddCustomerInfo As Boolean, ByVal AnalysisType As String, ByVal Filter As String) As System.Data.DataTable
            Return ComputeFundGivingAnalysis(AddCustomerInfo, AnalysisType, Filter, "", -1)
        End Function

        ''' <summary>
        ''' Forwards with the caller tag, an empty customer id and -1 as the sub id.
        ''' </summary>
        Public Overrides Function ComputeFundGivingAnalysis(ByVal AddCustomerInfo As Boolean, ByVal AnalysisType As String, ByVal Filter As String, ByVal Caller As String) As System.Data.DataTable
            Return ComputeFundGivingAnalysis(AddCustomerInfo, AnalysisType, Filter, Caller, "", -1)
        End Function

        ''' <summary>
        ''' "totals by year" and "amounts by product", matched after trimming and lowercasing, use
        ''' the typed procedure with the analysis type; anything else uses the plain procedure with
        ''' "y" or "n" for customer info. Customer parameters are added only for a non-empty
        ''' MasterCustomerId, and a sub id below 0 is sent as 0. On failure the messages go to
        ''' ValidationIssues and Nothing is returned. A result with no DataSet or no tables also
        ''' gives Nothing.
        ''' </summary>
        Public Overrides Function ComputeFundGivingAnalysis(ByVal AddCustomerInfo As Boolean, ByVal AnalysisType As String, ByVal Filter As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As System.Data.DataTable
            Dim dataTable As System.Data.DataTable = Nothing
            Dim storedProcedureRequest As IStoredProcedureRequest

            If AnalysisType.Trim().ToLower() = "totals by year" OrElse AnalysisType.Trim().ToLower() = "amounts by product" Then
                ' Execute the stored procedure.
                storedProcedureRequest = New StoredProcedureRequest("usp_ComputeFundGivingAnalysisWithType")


                With storedProcedureRequest.InvocationParameters
                    .Add(New StoredProcedureParameterItem("pi_org_id", Me.OrganizationId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_org_unit_id", Me.OrganizationUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_analysis_type", AnalysisType, ParameterDirection.Input))
                End With

            Else
                ' Execute the stored procedure.
                storedProcedureRequest = New StoredProcedureRequest("usp_ComputeFundGivingAnalysis")

                With storedProcedureRequest.InvocationParameters
                    .Add(New StoredProcedureParameterItem("pi_org_id", Me.OrganizationId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_org_unit_id", Me.OrganizationUnitId, ParameterDirection.Input))
                    If AddCustomerInfo Then
                        .Add(New StoredProcedureParameterItem("pi_add_customer_info", "y", ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("pi_add_customer_info", "n", ParameterDirection.Input))
                    End If
                End With
            End If

            With storedProcedureRequest.InvocationParameters
                ' The filter is added to whichever procedure was chosen above.
                .Add(New StoredProcedureParameterItem("pi_filter", Filter, ParameterDirection.Input))
                If MasterCustomerId.Length > 0 Then
                    .Add(New StoredProcedureParameterItem("pi_customer_id", MasterCustomerId, ParameterDirection.Input))
                    If SubCustomerId > -1 Then
                        .Add(New StoredProcedureParameterItem("@pi_sub_id", SubCustomerId, ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("@pi_sub_id", 0, ParameterDirection.Input))
                    End If
                End If
            End With


            If Not storedProcedureRequest Is Nothing Then
                Dim queryRequest As IQueryRequest = New QueryRequest(storedProcedureRequest)
                Dim queryResult As IQueryResult = App.Execute(queryRequest)

                If Not queryResult.Success Then
                    Dim extractErrors As StringBuilder = New StringBuilder()

                    For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                        extractErrors.Append(queryResult.ValidationMessages.Item(index))
                        extractErrors.Append(Environment.NewLine)
                    Next

                    Me.ValidationIssues.Add(New StoredProcedureExecutionError(storedProcedureRequest.StoredProcedureName, extractErrors.ToString()))
                Else
                    ' Only the first table of the result is returned.
                    If Not queryResult.DataSet Is Nothing AndAlso queryResult.DataSet.Tables.Count > 0 Then
                        dataTable = queryResult.DataSet.Tables(0)
                    End If
                End If
            End If

            Return dataTable
        End Function

        ''' <summary>
        ''' Same choice as the five-argument overload, except that the plain procedure also gets the
        ''' caller tag; the typed procedure does not receive it. For example, "Amounts by Product"
        ''' ignores Caller.
        ''' </summary>
        Public Overrides Function ComputeFundGivingAnalysis(ByVal AddCustomerInfo As Boolean, ByVal AnalysisType As String, ByVal Filter As String, ByVal Caller As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As System.Data.DataTable
            Dim dataTable As System.Data.DataTable = Nothing
            Dim storedProcedureRequest As IStoredProcedureRequest

            If AnalysisType.Trim().ToLower() = "totals by year" OrElse AnalysisType.Trim().ToLower() = "amounts by product" Then
                ' Execute the stored procedure.
                storedProcedureRequest = New StoredProcedureRequest("usp_ComputeFundGivingAnalysisWithType")


                With storedProcedureRequest.InvocationParameters
                    .Add(New StoredProcedureParameterItem("pi_org_id", Me.OrganizationId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_org_unit_id", Me.OrganizationUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_analysis_type", AnalysisType, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_filter", Filter, ParameterDirection.Input))
                End With

            Else
                ' Execute the stored procedure.
                storedProcedureRequest = New StoredProcedureRequest("usp_ComputeFundGivingAnalysis")

                With storedProcedureRequest.InvocationParameters
                    .Add(New StoredProcedureParameterItem("pi_org_id", Me.OrganizationId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_org_unit_id", Me.OrganizationUnitId, ParameterDirection.Input))
                    If AddCustomerInfo Then
                        .Add(New StoredProcedureParameterItem("pi_add_customer_info", "y", ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("pi_add_customer_info", "n", ParameterDirection.Input))
                    End If
                    .Add(New StoredProcedureParameterItem("pi_filter", Filter, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_Caller", Caller, ParameterDirection.Input))
                End With
            End If
            With storedProcedureRequest.InvocationParameters
                If MasterCustomerId.Length > 0 Then
                    .Add(New StoredProcedureParameterItem("pi_customer_id", MasterCustomerId, ParameterDirection.Input))
                    If SubCustomerId > -1 Then
                        .Add(New StoredProcedureParameterItem("@pi_sub_id", SubCustomerId, ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("@pi_sub_id", 0, ParameterDirection.Input))
                    End If
                End If
            End With

            If Not storedProcedureRequest Is Nothing Then
                Dim queryRequest As IQueryRequest = New QueryRequest(storedProcedureRequest)
                Dim queryResult As IQueryResult = App.Execute(queryRequest)

                If Not queryResult.Success Then
                    Dim extractErrors As StringBuilder = New StringBuilder()

                    For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                        extractErrors.Append(queryResult.ValidationMessages.Item(index))
                        extractErrors.Append(Environment.NewLine)
                    Next

                    Me.ValidationIssues.Add(New StoredProcedureExecutionError(storedProcedureRequest.StoredProcedureName, extractErrors.ToString()))
                Else
                    If Not queryResult.DataSet Is Nothing AndAlso queryResult.DataSet.Tables.Count > 0 Then
                        dataTable = queryResult.DataSet.Tables(0)
                    End If
                End If
            End If

            Return dataTable
        End Function

        ''' <summary>
        ''' Household version: with an empty HouseholdID no procedure runs and Nothing is returned.
        ''' Otherwise the plain procedure runs with customer info "y", the filter and the household
        ''' id. Errors are handled as in the other overloads.
        ''' </summary>
        Public Overrides Function ComputeFundGivingAnalysis(ByVal HouseholdID As String, ByVal Filter As String) As System.Data.DataTable
            Dim dataTable As System.Data.DataTable = Nothing

            If HouseholdID.Length > 0 Then
                ' Execute the stored procedure.
                Dim storedProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_ComputeFundGivingAnalysis")

                With storedProcedureRequest.InvocationParameters
                    .Add(New StoredProcedureParameterItem("pi_org_id", Me.OrganizationId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_org_unit_id", Me.OrganizationUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_add_customer_info", "y", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_filter", Filter, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("pi_household_id", HouseholdID, ParameterDirection.Input))
                End With

                If Not storedProcedureRequest Is Nothing Then
                    Dim queryRequest As IQueryRequest = New QueryRequest(storedProcedureRequest)
                    Dim queryResult As IQueryResult = App.Execute(queryRequest)

                    If Not queryResult.Success Then
                        Dim extractErrors As StringBuilder = New StringBuilder()

                        For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                            extractErrors.Append(queryResult.ValidationMessages.Item(index))
                            extractErrors.Append(Environment.NewLine)
                        Next

                        Me.ValidationIssues.Add(New StoredProcedureExecutionError(storedProcedureRequest.StoredProcedureName, extractErrors.ToString()))
                    Else
                        If Not queryResult.DataSet Is Nothing AndAlso queryResult.DataSet.Tables.Count > 0 Then
                            dataTable = queryResult.DataSet.Tables(0)
                        End If
                    End If
                End If
            End If

            Return dataTable
        End Function

        ''' <summary>
        ''' Text describing the last copy operation's outcome; each copy method clears it at the
        ''' start.
        ''' </summary>
        Public ReadOnly Property CopySetupResult() As String
            Get
                Return _CopySetupResult
            End Get
        End Property

        ''' <summary>
        ''' Cached CE credit type list used by CECreditTypeCodeList.
        ''' </summary>
        Private _ListToReturnList As ICodeList = Nothing

#Region "Copy Setup variables"
        ''' <summary>
        ''' Set after the default rate structures have been added, so Validate adds them only once.
        ''' </summary>
        Dim _DefaultStructuresAdded As Boolean = False
        Dim _CopySetupResult As String = String.Empty
        ''' <summary>
        ''' Shared by the transcript getters and RefreshTranscriptUpload; False means the upload
        ''' view still has to be refiltered and filled.
        ''' </summary>
        Dim _IsFilterAdded As Boolean
        Dim _UploadBatchId As String
        ''' <summary>
        ''' Job id from the last UploadASCIIFile; it drives the upload procedure and the job_id
        ''' filter.
        ''' </summary>
        Dim _JobId As Long
        Dim _TranscriptUploads As ITranscriptUploads = Nothing
        Dim _InsertionNo As String = String.Empty
        Dim _OrderNo As String = String.Empty
        Dim _MasterCustomerID As String = String.Empty
        Dim _SubCustomerID As Integer = 0
        Dim _LabelName As String = String.Empty
        Dim _ContractID As Int64 = 0
        ''' <summary>
        ''' Together with the fields around it, describes the price summary to build; the
        ''' AssignValuesForPriceSummary overloads reset and fill them.
        ''' </summary>
        Dim _SummaryType As String = String.Empty
        Dim _LineStatus As String = 0
        Dim _StartDate As Date = Nothing
        ''' <summary>
        ''' Defaults to the server date at the time the object is created.
        ''' </summary>
        Dim _EndDate As Date = App.ServerDateTime.Date
        Dim _PriceSummary As IPriceSummary = Nothing
        Private _SourceOrg As String = String.Empty
        Private _SourceOrgUnit As String = String.Empty
        Private _TargetOrg As String = String.Empty
        Private _TargetOrgUnit As String = String.Empty
#End Region

        ''' <summary>
        ''' The parameters have the same names as the private fields and hide them, so those fields
        ''' are not changed here. On failure, the procedure messages follow a failure line; on
        ''' success, a fixed success text is stored.
        ''' </summary>
        Public Sub CopyDefaultBadgeConfiguration(_SourceOrg As String, _SourceOrgUnit As String, _TargetOrg As String, _TargetOrgUnit As String)
            _CopySetupResult = String.Empty
            Dim queryRequest As IQueryRequest = GetCopyDefaultBadgeConfigruation(_SourceOrg, _SourceOrgUnit, _TargetOrg, _TargetOrgUnit)
            Dim queryResult As IQueryResult = App.Execute(queryRequest)
            If Not queryResult.Success Then
                Dim extractErrors As StringBuilder = New StringBuilder()
                For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                    extractErrors.Append(queryResult.ValidationMessages.Item(index))
                    extractErrors.Append(Environment.NewLine)
                Next
                _CopySetupResult = _CopySetupResult & "Failed to copy the default badge configuration !" & vbCrLf & extractErrors.ToString()
                Return
            End If
            _CopySetupResult = "Default Badge Configuration has been copied successfully."
        End Sub

        ''' <summary>
        ''' Builds the result text in parts. A result whose first table does not have exactly two
        ''' rows adds an error prefix. Then a failure or success line is added. When two or more
        ''' rows exist, column 1 of row 0 is the error code: "0" appends the text from row 1 on a
        ''' new line, and any other value appends the code and that text as an error.
        ''' </summary>
        Public Overrides Sub CopyTrsUserSetup(ByVal _Application As String)
            _CopySetupResult = String.Empty
            Dim queryRequest As IQueryRequest = GetTrsCopyStoredProcedureRequest(_Application)
            Dim queryResult As IQueryResult = App.Execute(queryRequest)
            If queryResult.DataSet IsNot Nothing AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count <> 2 Then
                _CopySetupResult = "Error fetching output results !"
            End If
            If Not queryResult.Success Then
                Dim extractErrors As StringBuilder = New StringBuilder()
                For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                    extractErrors.Append(queryResult.ValidationMessages.Item(index))
                    extractErrors.Append(Environment.NewLine)
                Next
                _CopySetupResult = _CopySetupResult & "Failed to copy the TRS user setup !" & vbCrLf & extractErrors.ToString()
            Else
                _CopySetupResult = _CopySetupResult & "TRS User setup has been copied successfully"
            End If

            If queryResult.DataSet IsNot Nothing AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count >= 2 Then
                If queryResult.DataSet.Tables(0).Rows(0)(1).ToString() = "0" Then
                    _CopySetupResult = _CopySetupResult & vbCrLf & queryResult.DataSet.Tables(0).Rows(1)(1).ToString()
                Else
                    _CopySetupResult = _CopySetupResult & "Error while copying TRS user setup !" & vbCrLf &
                        "Error Code: " & queryResult.DataSet.Tables(0).Rows(0)(1).ToString() & vbCrLf &
                        "Error Desc: " & queryResult.DataSet.Tables(0).Rows(1)(1).ToString()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The event and subsystem arguments are ignored; the call goes to the parameterless
        ''' version.
        ''' </summary>
        <Obsolete("This is an obsolete routine, please use CopyNotificationSetup() instead")>
        Public Overrides Sub CopyNotificationSetup(ByVal EventCode As String, ByVal SubSystem As String)
            CopyNotificationSetup()
        End Sub

        ''' <summary>
        ''' Copies notification events from the session's context organization and unit to this
        ''' object's organization and unit, and reports the outcome in CopySetupResult.
        ''' </summary>
        Public Overrides Sub CopyNotificationSetup()
            _CopySetupResult = String.Empty
            Dim queryRequest As IQueryRequest = GetCopyNotifyStoredProcedureRequest()
            Dim queryResult As IQueryResult = App.Execute(queryRequest)
            If Not queryResult.Success Then
                Dim extractErrors As StringBuilder = New StringBuilder()
                For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
                    extractErrors.Append(queryResult.ValidationMessages.Item(index))
                    extractErrors.Append(Environment.NewLine)
                Next
                _CopySetupResult = _CopySetupResult & "Failed to copy the notification setup !" & vbCrLf & extractErrors.ToString()
            Else
                _CopySetupResult = "Notification setup has been copied successfully. Please configure the Notification Service for the copied setups."
            End If
        End Sub

        ''' <summary>
        ''' Runs only when the unit has no advertising defaults yet. Each base row becomes a new
        ''' override row with the same product type and flags.
        ''' </summary>
        Public Overrides Sub CopyAdvSetup()
            If Me.AdvertisingProductDefaults.Count = 0 Then
                Dim advDefault As IApplicationOrganizationUnitAdvertisingProdDefault = Nothing
                Dim appOrgUnitProdDefaultBases As IApplicationOrganizationUnitAdvertisingProdDefaultsBases = DirectCast(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationOrganizationUnitAdvertisingProdDefaultsBases"), IApplicationOrganizationUnitAdvertisingProdDefaultsBases)
                appOrgUnitProdDefaultBases.Fill()
                For Each appOrgUnitProdDefaultBase As IApplicationOrganizationUnitAdvertisingProdDefaultsBase In appOrgUnitProdDefaultBases
                    advDefault = Me.AdvertisingProductDefaults.AddNew()
                    With appOrgUnitProdDefaultBase
                        advDefault.ProductTypeCode.Code = .ProductTypeCode
                        advDefault.PrintAdFlag = .PrintAdFlag
                        advDefault.WebAdFlag = .WebAdFlag
                        advDefault.DefaultRequiresContractFlag = .DefaultRequiresContractFlag
                        advDefault.DefaultFulfillsFreqFlag = .DefaultFulfillsFreqFlag
                        advDefault.DefaultInclInPercentFeeFlag = .DefaultInclInPercentFeeFlag
                        advDefault.DefaultEligForCommissionFlag = .DefaultEligForCommissionFlag
                        advDefault.DefaultRenewableFlag = .DefaultRenewableFlag
                        advDefault.DefaultInclInPgPlanFlag = .DefaultInclInPgPlanFlag
                        advDefault.DefaultUseAdvertisingRateCardPricingFlag = .DefaultUseAdvertisingRateCardPricingFlag
                    End With
                Next
            End If
        End Sub

        ''' <summary>
        ''' Adds override rows only for product types that have no row yet, found by
        ''' ProductTypeCode. Existing rows keep their settings.
        ''' </summary>
        Public Overrides Sub SynchronizeAdvertisingProductDefaults()
            Dim advDefault As IApplicationOrganizationUnitAdvertisingProdDefaultsBase
            Dim advDefaults As IApplicationOrganizationUnitAdvertisingProdDefaultsBases
            Dim advDefaultOverride As IApplicationOrganizationUnitAdvertisingProdDefault
            Dim errMsg As StringBuilder = New StringBuilder()
            advDefaults = DirectCast(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationOrganizationUnitAdvertisingProdDefaultsBases"), IApplicationOrganizationUnitAdvertisingProdDefaultsBases)
            advDefaults.Fill()
            For Each advDefault In advDefaults
                With advDefault
                    If AdvertisingProductDefaults.FindObject("ProductTypeCode", .ProductTypeCode) Is Nothing Then
                        advDefaultOverride = Me.AdvertisingProductDefaults.AddNew()
                        advDefaultOverride.ProductTypeCode.Code = .ProductTypeCode
                        advDefaultOverride.PrintAdFlag = .PrintAdFlag
                        advDefaultOverride.WebAdFlag = .WebAdFlag
                        advDefaultOverride.DefaultRequiresContractFlag = .DefaultRequiresContractFlag
                        advDefaultOverride.DefaultFulfillsFreqFlag = .DefaultFulfillsFreqFlag
                        advDefaultOverride.DefaultInclInPercentFeeFlag = .DefaultInclInPercentFeeFlag
                        advDefaultOverride.DefaultEligForCommissionFlag = .DefaultEligForCommissionFlag
                        advDefaultOverride.DefaultRenewableFlag = .DefaultRenewableFlag
                        advDefaultOverride.DefaultInclInPgPlanFlag = .DefaultInclInPgPlanFlag
                        advDefaultOverride.DefaultUseAdvertisingRateCardPricingFlag = .DefaultUseAdvertisingRateCardPricingFlag
                    End If
                End With
            Next
        End Sub

        ''' <summary>
        ''' The ADDOPER parameter is filled from the current user id.
        ''' </summary>
        Private Function GetCopyDefaultBadgeConfigruation(_SourceOrg As String, _SourceOrgUnit As String, _TargetOrg As String, _TargetOrgUnit As String) As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            storedProcedureRequest = New StoredProcedureRequest("usp_COPY_DEFAULT_MTG_BADGE_CONFIG_TO_NEW_ORG")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("ORIG_ORG_ID", _SourceOrg, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ORIG_ORG_UNIT_ID", _SourceOrgUnit, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("NEW_ORG_ID", _TargetOrg, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("NEW_ORG_UNIT_ID", _TargetOrgUnit, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ADDOPER", App.Context.UserId, ParameterDirection.Input))
            End With
            Return New QueryRequest(storedProcedureRequest)
        End Function


        ''' <summary>
        ''' The user id is passed through Functions.QuoteString before it is sent. The two output
        ''' parameters carry the procedure's error number and text.
        ''' </summary>
        Private Function GetTrsCopyStoredProcedureRequest(_Application As String) As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            storedProcedureRequest = New StoredProcedureRequest("CREATE_DEFAULT_TRS_SETUPS")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("pstrOrgId", Me.OrganizationId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrOrgUnitId", Me.OrganizationUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrApplication", _Application, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrAddOper", Functions.QuoteString(App.Context.UserId), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("po_err_num", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("po_err_txt", "", ParameterDirection.Output))
            End With
            Return New QueryRequest(storedProcedureRequest)
        End Function
        ''' <summary>
        ''' The source is the business context organization and unit, and the target is this
        ''' object's organization and unit.
        ''' </summary>
        Private Function GetCopyNotifyStoredProcedureRequest() As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            storedProcedureRequest = New StoredProcedureRequest("usp_NTS_NOTIFICATION_COPY_NOTIFICATION_EVENTS_TO_NEW_ORG")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("ORIG_ORG_ID", Me.BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ORIG_ORG_UNIT_ID", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("NEW_ORG_ID", Me.OrganizationId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("NEW_ORG_UNIT_ID", Me.OrganizationUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ADDOPER", App.Context.UserId, ParameterDirection.Input))
            End With
            Return New QueryRequest(storedProcedureRequest)
        End Function

#End Region

#Region " Methods  "

        ''' <summary>
        ''' Raises an upload issue tied to the row and reads it back by its key. The result is True
        ''' only if the issue was answered Yes, so a missing or unanswered issue gives False. The
        ''' issue is removed afterwards so it does not stay in ValidationIssues.
        ''' </summary>
        Private Function ContinueUploadingWithErrors(ByVal transcriptUpload As ITranscriptUpload, ByVal Message As String) As Boolean
            Dim continueUploading As Boolean
            UploadFileIssue.Assert(True, transcriptUpload, Message)

            Dim uploadIssue As IIssue = Me.ValidationIssues.Item(UploadFileIssue.GetKey(transcriptUpload))
            If Not uploadIssue Is Nothing Then
                If uploadIssue.Responded AndAlso uploadIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                    continueUploading = True
                End If
                Me.ValidationIssues.Remove(uploadIssue)
            End If
            Return continueUploading
        End Function

        ''' <summary>
        ''' Clears every summary field and the cached summary, so the next read of PriceSummary
        ''' builds a new one from the values just given.
        ''' </summary>
        Private Sub InitializePriceSummaryRelatedFields(LineStatusCode As String, StartDate As Date, EndDate As Date)
            _InsertionNo = String.Empty
            _OrderNo = String.Empty
            _MasterCustomerID = String.Empty
            _SubCustomerID = 0
            _LabelName = String.Empty
            _ContractID = 0
            _SummaryType = String.Empty
            _LineStatus = LineStatusCode
            _StartDate = StartDate
            _EndDate = EndDate
            _PriceSummary = Nothing
        End Sub

        ''' <summary>
        ''' The ship-via fields unlock from the three flags: internal domestic needs shipping on and
        ''' not online-only, internal foreign needs neither restriction, web domestic needs only
        ''' shipping on, and web foreign needs not domestic-only. With shipping on, online-only on
        ''' and domestic-only off, both internal fields are locked and both web fields are editable.
        ''' </summary>
        Private Sub SetReadonlyFreeShippingFields(OnlyShipVia As Boolean)
            If OnlyShipVia = False Then
                Me.ReadOnly("FreeShippingDomesticOnly") = Not UseFreeShippingFlag
                Me.ReadOnly("FreeShippingOnlineOnly") = Not UseFreeShippingFlag
            End If

            Me.ReadOnly("FreeShipInternalDomesticShipVia") = Not (UseFreeShippingFlag AndAlso Not FreeShippingOnlineOnly)

            Me.ReadOnly("FreeShipInternalForeignShipVia") = Not (UseFreeShippingFlag AndAlso (Not FreeShippingOnlineOnly AndAlso Not FreeShippingDomesticOnly))

            Me.ReadOnly("FreeShipWebDomesticShipVia") = Not UseFreeShippingFlag

            Me.ReadOnly("FreeShipWebForeignShipVia") = Not (UseFreeShippingFlag AndAlso Not FreeShippingDomesticOnly)
        End Sub
#End Region

    End Class

End Namespace

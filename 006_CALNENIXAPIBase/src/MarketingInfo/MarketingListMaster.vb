' Holds a marketing list business object that layers rules over its generated base class. Setters
' for creation method, usage limit, exclusion and query fields cascade into dependent values and
' switch read-only and required flags, while Validate raises issues and recounts detail rows.
' Query category names and query fields come from a third-party reporting interface and are cached
' per category or per query name in the application code cache. LoadList and LyrisListUpload
' submit batch jobs from an application's default user setup. LoadList first overwrites that
' setup's parameter defaults with this list's values, keeps the old ones in a hashtable, and
' writes them back once the job exists. OnFillComplete reapplies the flag rules to loaded records
' and reads the latest job id submitted for this list code.
Imports CALNENIX.Common
Imports CALNENIX.Client.Implementation

Namespace MarketingInfo
    <Serializable> _
    Public Class MarketingListMaster
        Inherits CALNENIX.API.Generated.MarketingInfo.MarketingListMaster

        Private Const cCALNENIX As String = "CALNENIX"

#Region " Declarations "
        Private mblnIsUsageLimitReadOnly As Boolean
        ''' <summary>
        ''' Datasets from the last third-party lookups; each is reset to Nothing before its fetch,
        ''' so a failed call leaves no rows from an earlier lookup behind.
        ''' </summary>
        Dim dsWebiColumns As DataSet = Nothing
        Dim dsWebiDocuments As DataSet = Nothing
        Dim dsMetaQueryDocument As DataSet = Nothing

        ''' <summary>
        ''' Default user setups for the application being submitted, filled by LoadList or
        ''' LyrisListUpload; CreateJobParameters and SubmitBatchJob read only its first entry, so it
        ''' must be filled before either runs.
        ''' </summary>
        Dim oUserSetups As CALNENIX.API.ReportingInfo.IReportingUserSetupList = Nothing
        Dim oReportJobParameter As CALNENIX.API.ReportingInfo.IReportingJobParameter = Nothing
        ''' <summary>
        ''' Built on the first read of QueryCategoryCode and reused by every later read.
        ''' </summary>
        Private _oCategoryCode As CALNENIX.API.Core.ICode = Nothing ' Not serialized - will rehydrate if necessary
        ''' <summary>
        ''' Query field choices for the current ListQueryName, built or taken from cache by
        ''' GetQueryCategoryFieldList and exposed through QueryCategoryField.
        ''' </summary>
        Dim oCategoryFieldList As CALNENIX.API.Core.CodeList = Nothing
        ''' <summary>
        ''' Query name choices for the current DataAnalyzerQueryCategory, built by
        ''' GetCategoryNameList; stays Nothing until the category changes or a field list lookup
        ''' needs it.
        ''' </summary>
        Dim oCategoryNameList As CALNENIX.API.Core.ICodeList = Nothing
        ''' <summary>
        ''' Message of the exclusion rule broken in the current pass, cleared at the start of every
        ''' ValidateExclusionValues call.
        ''' </summary>
        Dim strErrMessage As String = String.Empty
        ''' <summary>
        ''' Highest job id found in the job tables for this list code after a fill; 0 when nothing
        ''' matched or no fill has run.
        ''' </summary>
        Dim _submittedTRSJobIdFromDatabase As Long
        ''' <summary>
        ''' Original parameter defaults keyed by parameter name; it exists only while LoadList
        ''' creates job parameters, submits the job and restores the setup.
        ''' </summary>
        Private _hashOriginalUserSetups As Hashtable
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Deserialization path; all state comes from the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Only this constructor gives a new list its defaults, including a freshly drawn list
        ''' code; the row constructor builds from existing data and applies none.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.new(Container)
            SetDefaultPropertyValues()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.new(Schema)
        End Sub

#End Region

#Region "Overrides Properties"
        ''' <summary>
        ''' Overrides House Hold Inclusion RuleCode for New CALNENIX.API.Core.ICode option
        ''' </summary>
        Public Overrides Property HouseholdInclusionRuleCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.HouseholdInclusionRuleCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.HouseholdInclusionRuleCode = Value
            End Set
        End Property

        ''' <summary>
        ''' Overrides Lyris Flag for New Required property
        ''' </summary>
        Public Overrides Property LyrisSegmentFlag() As Boolean
            Get
                Return MyBase.LyrisSegmentFlag
            End Get
            Set(ByVal value As Boolean)
                ' LyrisSegmentName is required exactly while the flag is on. Turning the flag on
                ' fills an empty segment name with the list code, and turning it off clears any
                ' name, so through this setter a list does not keep a segment name with the flag
                ' off.
                MyBase.LyrisSegmentFlag = value
                MyBase.Required("LyrisSegmentName") = value
                If value Then
                    If String.IsNullOrEmpty(LyrisSegmentName) Then
                        LyrisSegmentName = ListCode
                    End If
                Else
                    If Not String.IsNullOrEmpty(LyrisSegmentName) Then LyrisSegmentName = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Overrides Code Method Code to set related values
        ''' </summary>
        Public Overrides Property CreationMethodCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.CreationMethodCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.CreationMethodCode = value
                ' Every change of creation method re-derives the usage limit, list source,
                ' category, opt-in and regeneration rules; see SetRelatedPropertyValues.
                SetRelatedPropertyValues()
            End Set
        End Property


        ''' <summary>
        ''' Overrides Usage Limit Code for protection from updation
        ''' </summary>
        Public Overrides Property UsageLimitCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.UsageLimitCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)

                ' "MILEREL" stands in for an empty or null code on both sides, so going from
                ' empty to null is not counted as a change and does not reset the counters.
                Dim strOriginalUsageLimitCode As String = "MILEREL"
                Dim strNewUsageLimitCode As String = "MILEREL"

                If Not String.IsNullOrEmpty(Me.UsageLimitCodeString) Then strOriginalUsageLimitCode = Me.UsageLimitCodeString
                If Not value Is Nothing AndAlso Not String.IsNullOrEmpty(value.Code) Then strNewUsageLimitCode = value.Code

                'Set the new value
                MyBase.UsageLimitCode = value
                ' Any assignment, even of the same code, marks the usage limit as modified.
                ModifiedUsageLimit = True

                ' Limits are unlocked for LIMITED and locked otherwise, and counters are reset
                ' only when the normalised code really changed. Example: UNLIMITED to LIMITED
                ' passes Enable True and ResetCounters True, so every channel flag is switched off
                ' and each flag setter then zeroes its number.
                EnableDisableUsageLimits(Utilities.StringsEqual(Me.UsageLimitCodeString, "LIMITED"), Not Utilities.StringsEqual(strOriginalUsageLimitCode, strNewUsageLimitCode))

            End Set
        End Property

        ''' <summary>
        ''' Overrides Flag for New Reset Value
        ''' </summary>
        Public Overrides Property MailUseFlag() As Boolean
            Get
                Return MyBase.MailUseFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.MailUseFlag = Value
                ModifiedUsageLimit = True
                ' Switching a channel off zeroes its limit, so no stale number stays behind a
                ' cleared flag; the phone, fax, email and combined flags below follow the same
                ' pattern.
                If Not value Then
                    MailUseNumber = 0
                End If

            End Set
        End Property


        ''' <summary>
        ''' Overrides Flag for New Reset Value
        ''' </summary>
        Public Overrides Property PhoneUseFlag() As Boolean
            Get
                Return MyBase.PhoneUseFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.PhoneUseFlag = Value
                ModifiedUsageLimit = True
                If Not value Then
                    PhoneUseNumber = 0
                End If
            End Set
        End Property


        ''' <summary>
        ''' Overrides Flag for New Reset Value
        ''' </summary>
        Public Overrides Property FaxUseFlag() As Boolean
            Get
                Return MyBase.FaxUseFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.FaxUseFlag = Value
                ModifiedUsageLimit = True
                If Not value Then
                    FaxUseNumber = 0
                End If
            End Set
        End Property


        ''' <summary>
        ''' Overrides Flag for New Reset Value
        ''' </summary>
        Public Overrides Property EmailUseFlag() As Boolean
            Get
                Return MyBase.EmailUseFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.EmailUseFlag = Value
                ModifiedUsageLimit = True
                If Not value Then
                    EmailUseNumber = 0
                End If
            End Set
        End Property


        ''' <summary>
        ''' Overrides Flag for New Reset Value
        ''' </summary>
        Public Overrides Property CombinedUseFlag() As Boolean
            Get
                Return MyBase.CombinedUseFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.CombinedUseFlag = Value
                ModifiedUsageLimit = True
                If Not value Then
                    CombinedUseNumber = 0
                End If
            End Set
        End Property

        ''' <summary>
        ''' overrides Propery to set flag
        ''' </summary>
        Public Overrides Property MailUseNumber() As Integer
            Get
                Return MyBase.MailUseNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.MailUseNumber = Value
                ' Number setters only mark the usage limit as modified; their range is checked
                ' later in ValidateUsageLimitValues.
                ModifiedUsageLimit = True
            End Set
        End Property

        Public Overrides Property ExclusionOrderObjectCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ExclusionOrderObjectCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' Assigning the same code leaves dependent values alone. A real change clears the
                ' campaign, fund or appeal value, and any type other than PRODUCT also nulls the
                ' excluded product, so values entered for the old type are dropped; both changes
                ' are announced so bound views refresh.
                If MyBase.ExclusionOrderObjectCode.Code = Value.Code Then Return
                MyBase.ExclusionOrderObjectCode = Value
                ExcludedCampaignFundAppeal = ""
                NotifyPropertyChanged("ExcludedCampaignFundAppeal")
                If Value.Code <> "PRODUCT" Then
                    SetNull("ExcludedProductId")
                    NotifyPropertyChanged("ExcludedProductId")
                End If
            End Set
        End Property

        Public Overrides Property ExcludedCampaignFundAppeal() As String
            Get
                Return MyBase.ExcludedCampaignFundAppeal
            End Get
            Set(ByVal Value As String)
                MyBase.ExcludedCampaignFundAppeal = Value
                NotifyPropertyChanged("ExcludedCampaignFundAppeal")
            End Set
        End Property

        ''' <summary>
        ''' overrides Propery to set flag
        ''' </summary>
        Public Overrides Property PhoneUseNumber() As Integer
            Get
                Return MyBase.PhoneUseNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.PhoneUseNumber = Value
                ModifiedUsageLimit = True
            End Set
        End Property

        ''' <summary>
        ''' overrides Propery to set flag
        ''' </summary>
        Public Overrides Property FaxUseNumber() As Integer
            Get
                Return MyBase.FaxUseNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.FaxUseNumber = Value
                ModifiedUsageLimit = True
            End Set
        End Property

        ''' <summary>
        ''' overrides Propery to set flag
        ''' </summary>
        Public Overrides Property EmailUseNumber() As Integer
            Get
                Return MyBase.EmailUseNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.EmailUseNumber = Value
                ModifiedUsageLimit = True
            End Set
        End Property

        ''' <summary>
        ''' overrides Propery to set flag
        ''' </summary>
        Public Overrides Property CombinedUseNumber() As Integer
            Get
                Return MyBase.CombinedUseNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.CombinedUseNumber = Value
                ModifiedUsageLimit = True
            End Set
        End Property

        Public Overrides Property QueryCategoryCode As CALNENIX.API.Core.ICodeList
            Get
                If _oCategoryCode Is Nothing Then
                    ' The lookup is created once, with this object, on the first read; the list
                    ' returned comes from that lookup, and assignments to this property are
                    ' ignored.
                    _oCategoryCode = New CALNENIX.API.Core.QueryCategoryCodeLookup(Me)
                End If

                If Not _oCategoryCode Is Nothing Then
                    Return _oCategoryCode.List
                End If

                Return Nothing
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICodeList)

            End Set
        End Property


        Public Overrides Property DataAnalyzerQueryCategory() As String
            Get
                Return MyBase.DataAnalyzerQueryCategory
            End Get
            Set(ByVal Value As String)

                'VALIDATE QUERY_CATEGORY VALUE BEFORE SETTING IT. MUST BE NUMERIC OR NULL TO ALLOW
                Dim intQueryCategory As Integer
                ' Only an empty value, Nothing or a value that parses as a 32-bit integer is
                ' stored; anything else, such as "abc", is dropped silently and the old category
                ' stays. The check matters because GetCategoryNameList converts the category with
                ' CInt.
                If String.IsNullOrEmpty(Value) OrElse Int32.TryParse(Value, intQueryCategory) Then
                    Dim strTempCategoryValue As String = MyBase.DataAnalyzerQueryCategory

                    MyBase.DataAnalyzerQueryCategory = Value

                    'Populate Category Field list
                    If Not Utilities.StringsEqual(strTempCategoryValue, Value) Then
                        ' Assigning the same category again fetches nothing; a new one rebuilds
                        ' the name list, which may come from cache.
                        GetCategoryNameList()
                        NotifyPropertyChanged("QueryCategoryName")


                        'fix issue with the InvalidPropertyChangedException -- it had caused the BO not to be removed after an error while creating a new list
                        If Not QueryCategoryName.Contains(MyBase.ListQueryName) Then
                            ' to remove an association with this object:
                            ListQueryName = String.Empty
                            ' The query name belonged to the previous category, so it and its BO
                            ' copy are cleared; clearing ListQueryName goes through its setter,
                            ' which rebuilds the field list and clears QueryCustomerField.
                            NotifyPropertyChanged("ListQueryName")

                            BOQueryName = String.Empty
                            NotifyPropertyChanged("BOQueryName")

                        End If


                    End If

                End If


            End Set
        End Property

        Public Overrides Property QueryCategoryName As CALNENIX.API.Core.ICodeList
            Get
                ' Returns whatever GetCategoryNameList last built or took from cache; assignments
                ' are ignored.
                Return oCategoryNameList
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICodeList)



            End Set
        End Property

        Public Overrides Property LyrisSegmentName As String
            Get
                Return MyBase.LyrisSegmentName
            End Get
            Set(ByVal Value As String)

                Dim strOldValue As String = MyBase.LyrisSegmentName
                MyBase.LyrisSegmentName = Value

                ' The rename check applies only to a loaded record already marked modified and
                ' only while SendToLyrisFlag is on; new records take any name.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified Then

                    'this must be done here, IN THIS ORDER to see if it's already there
                    If Me.SendToLyrisFlag Then

                        'See if LyrisSegmentName is changed 
                        LyrisSegmentNameIssue.Assert(Not Utilities.StringsEqual(strOldValue, Value), Me)


                        ' The issue is raised first, when the name differs from the old one, and
                        ' then looked up by its key. A response of CancelUpdate or None restores
                        ' the old name. The issue is then removed in every case so it does not
                        ' stay on the object.
                        Dim objIssue As CALNENIX.API.Core.Validation.IIssue = Me.ValidationIssues(LyrisSegmentNameIssue.GetKey(Me))


                        If Not objIssue Is Nothing Then
                            'LyrisSegmentNameIssue issue code Seems to have a problem with readonly field -- 
                            'it does not return change to be invalid
                            If objIssue.Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.CancelUpdate OrElse objIssue.Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.None Then
                                MyBase.LyrisSegmentName = strOldValue
                            End If

                            Me.ValidationIssues.Remove(objIssue)
                        End If

                    End If

                End If

            End Set
        End Property

        Public Overrides Property ListQueryName As String
            Get
                Return MyBase.ListQueryName
            End Get
            Set(ByVal Value As String)
                MyBase.ListQueryName = Value


                ' A new query name reloads the field list for that query, which may also set
                ' ListQuerySql. It then notifies views and clears the chosen customer field, since
                ' that field belonged to the previous query.
                GetQueryCategoryFieldList()
                NotifyPropertyChanged("QueryCategoryField")
                QueryCustomerField = ""
            End Set
        End Property


        Public Overrides Property BOQueryName As String
            Get
                ' An empty BOQueryName reads as the current ListQueryName.
                If String.IsNullOrEmpty(MyBase.BOQueryName) Then Return ListQueryName
                Return MyBase.BOQueryName
            End Get
            Set(ByVal Value As String)
                MyBase.BOQueryName = Value


            End Set
        End Property

        Public Overrides Property QueryCategoryField As CALNENIX.API.Core.ICodeList
            Get
                Return oCategoryFieldList
            End Get

            Set(ByVal Value As CALNENIX.API.Core.ICodeList)


            End Set
        End Property


        Public Overrides Property OptInInterestAreaCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.OptInInterestAreaCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.OptInInterestAreaCode = Value
                ' OptInProcessingCode is unlocked before its code is touched and relocked
                ' afterwards. For OPT_IN_INTEREST_AREA it is forced to SELECT and locked; for any
                ' other method it is required only when an interest area is set. Example:
                ' LIST_IMPORT with an area set gives required True and read-only False.
                Me.ReadOnly("OptInProcessingCode") = False
                If Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA") Then OptInProcessingCode.Code = "SELECT"
                Required("OptInProcessingCode") = Not (Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA") OrElse MyBase.OptInInterestAreaCodeString.Length <= 0)
                Me.ReadOnly("OptInProcessingCode") = Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA")
            End Set
        End Property

        Public Overrides ReadOnly Property ShowUsageExhaustedFlag() As Boolean
            Get
                ' Compared case-sensitively: LIST_IMPORT always shows the flag, MERGE_LISTS shows
                ' it only when the usage limit is not UNLIMITED, and every other method hides it.
                Return Me.CreationMethodCodeString = "LIST_IMPORT" OrElse _
                       (Me.CreationMethodCodeString = "MERGE_LISTS" AndAlso _
                        Me.UsageLimitCodeString <> "UNLIMITED")


            End Get
        End Property

        Public Overrides ReadOnly Property TRSJobId As Long
            Get
                ' Returns the larger of the id read from the database and the base SubmittedJobId.
                ' With 120 from the database and 95 submitted it returns 120; on a tie it returns
                ' the base value.
                If _submittedTRSJobIdFromDatabase > SubmittedJobId Then
                    Return _submittedTRSJobIdFromDatabase
                Else
                    Return MyBase.SubmittedJobId
                End If
            End Get
        End Property

#End Region

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The usage limit is set through the overridden setter, so the default from the code
            ' list, or UNLIMITED when the list has none, also decides the channel limits' lock
            ' state and counters. Example: UNLIMITED on a new row differs from the empty start, so
            ' every channel flag is switched on, every number becomes 99999, and all of them are
            ' locked.
            If String.IsNullOrEmpty(UsageLimitCode.List.DefaultCode) Then
                UsageLimitCode = UsageLimitCode.List("UNLIMITED").ToCodeObject
            Else
                UsageLimitCode = UsageLimitCode.List(UsageLimitCode.List.DefaultCode).ToCodeObject
            End If
        End Sub
#Region "Methods"
        Public Overrides Sub FilterRelatedObjectsonExclusionFlag(ByVal ExclusionFlag As Boolean)

            'Get Excluded Records
            If ExclusionFlag Then
                ' Adds a filter on ExclusionFlag to the matching related collection and refills
                ' it: Y for the excluded lists, N for the combined lists.
                With ExcludedListsInfo
                    .Filter.Add("ExclusionFlag", "Y")
                    .Fill(True, True, False)
                End With


            Else
                With CombinedListsInfo
                    'in case it has just changed
                    .Filter.Add("ExclusionFlag", "N")
                    .Fill(True, True, False)
                End With


            End If


        End Sub

        ''' <summary>
        ''' Loading the list of SF leads through batch.
        ''' </summary>
        ''' <param name="IsProdMode"></param>
        Public Overrides Function LoadList(ByVal IsProdMode As Boolean, ByVal IsRegenerateList As Boolean, ByVal Application As String) As String
            Dim oReportJobs As CALNENIX.API.ReportingInfo.IReportingJobParameters = Nothing
            Dim oReportJob As CALNENIX.API.ReportingInfo.IReportingUserSetup = Nothing
            ' An empty id is returned whenever no job is submitted: when concurrent runs are off
            ' and a run is active, when an MKT500 upload fails, or when no default setup exists.
            Dim strJobId As String = ""
            Dim strUploadResult As String = ""

            ' Check if job can be run concurrently or already running
            If Not IsConcurrentRunningAllowed() AndAlso JobAlreadyRunning(Application) Then Return strJobId

            ' Set mode in the object
            If IsProdMode Then
                'Always receiving prod mode MKT submitted through prod
            End If
            ' Upload the input file
            If Utilities.StringsEqual(Application.ToUpper, "MKT500") Then
                ' Only MKT500 uploads the list file first. Success is judged only by the message
                ' text, so the "File path not defined" default from UploadInputFile also stops the
                ' submit.
                strUploadResult = UploadInputFile()

                If strUploadResult.Contains("has successfully been uploaded") = False Then Return strJobId

            End If


            'Create the batch job. The application parameter has been hardcoded because we will not always have just one user setup
            'Loading Parameter of the batch job with default user setup information   
            oUserSetups = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingUserSetupList"), CALNENIX.API.ReportingInfo.IReportingUserSetupList)

            ' Only the default setup for this application is read; its first entry supplies both
            ' the parameters and the job attributes.
            With oUserSetups
                .Filter.Add("APPLICATION", Application)
                .Filter.Add("DEFAULTFLAG", "Y")
                .Fill()
            End With


            ' The hashtable must exist before CreateJobParameters adds to it. Create, submit,
            ' restore builds the job from list-specific values and then returns the shared default
            ' setup to its former values; the table is dropped once the restore is done.
            _hashOriginalUserSetups = New Hashtable

            If Not oUserSetups Is Nothing AndAlso oUserSetups.Count > 0 Then
                CreateJobParameters(IsProdMode, IsRegenerateList, Application)
                strJobId = SubmitBatchJob()
                RestoreJobParameters(Application, oUserSetups)
                _hashOriginalUserSetups = Nothing
            End If
            Return strJobId


        End Function

        ''' <summary>
        ''' Walks the same parameter names per application that CreateJobParameters saved and writes
        ''' back each saved default that differs from the current one. The table is keyed by the
        ''' name as spelled in the setup, and the lookup uses that same spelling even though the
        ''' match itself is upper-cased.
        ''' </summary>
        Private Sub RestoreJobParameters(ByVal Application As String, ByVal oUserSetups As CALNENIX.API.ReportingInfo.IReportingUserSetupList)

            'The name of the parameters should be the same in saved setup and parameter definition of SF report
            For Each oJobUserParameter As CALNENIX.API.ReportingInfo.IReportingUserParameter In oUserSetups(0).Parameters
                ' Applications other than MKT500, MKT510 and MKT520 had nothing saved, so nothing
                ' is restored for them.
                Select Case Application
                    Case "MKT520" ' MARKETING_SF_REFRESH
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                'Job Parameters ListCode & LISTCODE might not exactly match 
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If


                            Case "RUNMODE" 'DESIGN_MODE
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                            Case "REGENERATE_FLAG"
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                        End Select

                    Case "MKT510" 'MARKETING_SF_LOAD_LEADS
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                'Job Parameters ListCode & LISTCODE might not exactly match 
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                            Case "RECORDTOBELOADED" '"RECORDTOBELOADED"
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If

                            Case "TOTALRECORDS" 'TOTACRECORDS
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If


                            Case "REGENERATE_FLAG"  'REGENERATE_FLAG
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                        End Select

                    Case "MKT500" 'MARKETING_SF_GET_QUERY
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                'Job Parameters ListCode & LISTCODE might not exactly match 
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                            Case "TOTALRECORDS"
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                            Case "REGENERATE_FLAG" 'RegenerateFlag
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                            Case "ABORT_COUNT"
                                If Not Utilities.StringsEqual(_hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString, oJobUserParameter.DefaultValue) Then
                                    oJobUserParameter.DefaultValue = _hashOriginalUserSetups.Item(oJobUserParameter.ParameterName).ToString
                                End If
                        End Select

                End Select
            Next

            ' Update the user setup information if any of the default value changes

            If oUserSetups(0).IsDirty Then
                ' The first setup's parameters are saved only when a restore actually changed a
                ' value.
                oUserSetups(0).Parameters.Save()
            End If

        End Sub

        Private Function UploadInputFile() As String

            'Default
            Dim strMessage As String = "File path not defined"
            'Read the file path of the uploaded file
            If Me.ListFilePath.Length > 0 Then
                ' Uploads the list file under the current user and returns the service's message;
                ' with an empty ListFilePath the default message is returned instead.
                strMessage = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.ListFile, ListFilePath, CALNENIX.[Global].App.Context.UserId, True, "")
                Return strMessage
            Else

                'No file path specified in object
                Return strMessage
            End If


        End Function

        Public Overrides Function LyrisListUpload(ByVal _RunMode As String, ByVal _RegenerateFlag As String, ByVal _LyrisTemplate As String) As String
            Dim oReportJobs As CALNENIX.API.ReportingInfo.IReportingJobParameters = Nothing
            Dim oReportJob As CALNENIX.API.ReportingInfo.IReportingUserSetup = Nothing
            Dim strJobId As String = ""

            ' Any casing of "true" becomes Y, and every other value becomes N, before the value is
            ' stored in REGENERATE_FLAG.
            If _RegenerateFlag.ToLower = "true" Then
                _RegenerateFlag = "Y"
            Else
                _RegenerateFlag = "N"
            End If


            ' An active MKT810 run blocks the submit whatever the application's concurrency
            ' setting, and the caller gets a message instead of an empty id.
            If JobAlreadyRunning("MKT810") Then
                Return "Concurrent runs for this report not allowed. Report is either already running or scheduled to run."
            End If

            'Create the batch job. The application parameter has been hardcoded because we will not always have just one user setup
            'Loading Parameter of the batch job with default user setup information 
            oUserSetups = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingUserSetupList"), CALNENIX.API.ReportingInfo.IReportingUserSetupList)
            With oUserSetups
                .Filter.Add("APPLICATION", "MKT810")
                .Filter.Add("DEFAULTFLAG", "Y")
                .Fill()
            End With

            If Not oUserSetups Is Nothing AndAlso oUserSetups.Count > 0 Then
                ' The default setup's parameter defaults are overwritten with this upload's values
                ' and the job is created from them; unlike LoadList, no restore step follows.
                For Each oUserParameter As CALNENIX.API.ReportingInfo.IReportingUserParameter In oUserSetups(0).Parameters
                    Select Case oUserParameter.ParameterName.ToUpper
                        Case "RUN_MODE"
                            oUserParameter.DefaultValue = _RunMode
                        Case "CALNENIX_LIST"
                            oUserParameter.DefaultValue = Me.ListCode
                        Case "REGENERATE_FLAG"
                            oUserParameter.DefaultValue = _RegenerateFlag
                        Case "LYRIS_TEMPLATE"
                            oUserParameter.DefaultValue = _LyrisTemplate
                    End Select
                Next
                strJobId = SubmitBatchJob()

            End If
            ' Job id as text, or an empty string when no default MKT810 setup exists.
            Return strJobId
        End Function

#End Region
#Region "Methods - Business Rules"

        Public Overrides Sub OnFillComplete()
            ' After the base fill, the usage-limit fields are locked or unlocked to match the
            ' stored code, but counters are not reset, so loaded limits stay as saved.
            MyBase.OnFillComplete()

            ' Set related values and proper required flags on existing records after fill
            EnableDisableUsageLimits(Utilities.StringsEqual(UsageLimitCodeString, "LIMITED"), False)

            'Set required property - can only be done at boCollection level
            MyBase.Required("LyrisSegmentName") = Me.LyrisSegmentFlag
            ' The interest area is required only for OPT_IN_INTEREST_AREA, which also locks the
            ' processing code; for other methods the processing code is required only when an
            ' interest area is set.
            Required("OptInInterestAreaCode") = Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA")
            Required("OptInProcessingCode") = Not (Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA") OrElse Me.OptInInterestAreaCodeString.Length <= 0)
            Me.ReadOnly("OptInProcessingCode") = Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA")


            ' Set the appropriate flags as read only for the ones coming from retrieval list
            SetFlagsReadOnly()
            ' Reads the latest submitted job id for this list code, which TRSJobId prefers when it
            ' exceeds SubmittedJobId.
            getSubmittedTRSJobIdFromDatabase()
        End Sub

        Public Overrides Sub Validate()
            ' Custom rules run after the base validation, and each raises or clears its own issue.
            ' A related list pointing back at this list ends validation before detail counts are
            ' recalculated.
            MyBase.Validate()

            ' Validate the exclusion object and exclusion values in the relatedLists
            ValidateExclusionValues()

            ' validating list category
            ValidateListCategory()

            ' Validating list expiration date
            ValidateListExpirationDate()

            ' Validating Usage Limit values
            ValidateUsageLimitValues()

            ' Check if list deleted date is not a required field
            ValidateListDeletedDate()

            'check if list deleted operator is a required field
            ValidateListDeletedOperator()

            ValidateListOwner()

            ' Check if the related list has the same list code as that of the list master, i.e proper relation
            If Not IsValidRelatedList() Then Return

            ' Counts are refreshed only when the related lists passed their check.
            UpdateDetailsCount()

        End Sub

        Private Sub ValidateExclusionValues()

            'To make sure that the DB Business Rule are checked before our Custom Business Rule
            InvalidExclusionRulesIssue.Assert(False, Me, String.Empty)
            strErrMessage = String.Empty

            ' At most one of three cases is raised: a type other than PRODUCT with no campaign,
            ' fund or appeal value; PRODUCT with ExcludedProductId 0; or no type but a value or
            ' product given. With no type and nothing entered, no branch fires.
            If ExclusionOrderObjectCodeString.Length > 0 AndAlso Not (Utilities.StringsEqual(ExclusionOrderObjectCodeString, "PRODUCT")) AndAlso ExcludedCampaignFundAppeal.Length = 0 Then
                strErrMessage = "You have selected " & ExclusionOrderObjectCode.Description & " for exclusion. Please enter value for " & ExclusionOrderObjectCode.Description
                InvalidExclusionRulesIssue.Assert(True, Me, strErrMessage)
            ElseIf ExclusionOrderObjectCodeString.Length > 0 AndAlso Utilities.StringsEqual(ExclusionOrderObjectCodeString, "PRODUCT") AndAlso ExcludedProductId = 0 Then
                strErrMessage = "You have selected a product  for exclusion type. The product you want to exclude is required."
                InvalidExclusionRulesIssue.Assert(True, Me, strErrMessage)
            ElseIf ExclusionOrderObjectCodeString.Length = 0 AndAlso (ExcludedCampaignFundAppeal.Length > 0 OrElse ExcludedProductId > 0) Then
                strErrMessage = "You have selected the exclusion object but not selected whether it is a Campaign,Fund,Appeal or Product "
                InvalidExclusionRulesIssue.Assert(True, Me, strErrMessage)

            End If


        End Sub

        Private Sub UpdateDetailsCount()

            ' RecordsUploaded is kept equal to the number of detail rows.
            If CInt(RecordsUploaded) <> Details.Count Then
                RecordsUploaded = Details.Count
            End If

            ' Prospects are rows with an empty MasterCustomerId, households are rows of type H,
            ' and customers are rows with an empty ProspectId minus the household count. Example:
            ' 10 rows, 3 with no customer id, 7 with no prospect id and 2 of type H give 3
            ' prospects, 5 customers and 2 households.
            ProspectsReferenced = Details.FindAll("MasterCustomerId", String.Empty).Length
            CustomersReferenced = Details.FindAll("ProspectId", String.Empty).Length
            HouseholdsReferenced = Details.FindAll("CustomerTypeCode", "H").Length
            CustomersReferenced = CustomersReferenced - HouseholdsReferenced
        End Sub

        Private Sub SetDefaultPropertyValues()

            ' The list code is the next number from the MKT_LIST_MASTER LIST_CODE sequence,
            ' converted to text.
            ListCode = GenerateNextListCodeNumber()

            ' Creation date is the server date without time, the value ValidateListExpirationDate
            ' compares against.
            MyBase.ListCreationDate = [Global].App.ServerDateTime.Date

            RegenerationFrequencyCode = RegenerationFrequencyCode.List("NONE").ToCodeObject

            ' Set default values for the relevant properties
            ExcludeRemovalFlag = True

            ListOwner = [Global].App.Context.UserId

            ' These string defaults later become the ABORT_COUNT job parameter for MKT500 and the
            ' RECORDTOBELOADED job parameter for MKT510 in CreateJobParameters.
            AbortYErrors = "100"
            LoadXRecords = "1"
        End Sub

        Private Sub ValidateListOwner()
            If ListOwner.Length > 0 Then
                ' A non-empty owner with no matching ListOwnerInfo raises an invalid value issue
                ' labelled Assigned To; an empty owner is not checked.
                InvalidPropertyValueIssue.Assert(ListOwnerInfo Is Nothing, DirectCast(Me, Core.IBusinessObject), "Assigned To")
            End If
        End Sub

        Private Function GenerateNextListCodeNumber() As String
            Return CStr([Global].App.NextNumber("MKT_LIST_MASTER", "LIST_CODE"))
        End Function

        Private Function IsValidRelatedList() As Boolean

            Dim blnInvalidList As Boolean

            If RelatedLists.Count > 0 Then

                Dim i As Integer

                ' Stops at the first related list whose code equals this list's own code; that
                ' self-reference raises the issue and makes the method return False. With no
                ' related lists no assert runs and the result is True.
                For i = 0 To (RelatedLists.Count - 1)
                    If Utilities.StringsEqual(ListCode, RelatedLists(i).RelatedListCode) Then
                        blnInvalidList = True
                        Exit For
                    End If
                Next

                InvalidListCodeIssue.Assert(blnInvalidList, Me)

            End If

            Return Not blnInvalidList

        End Function

        Private Sub ValidateListDeletedDate()
            Dim blnDateNotSet As Boolean
            ' Date.MinValue counts as an unset date, so a list flagged deleted must carry a
            ' deletion date.
            If ListDeletedFlag AndAlso ListDeletedDate = Date.MinValue Then
                blnDateNotSet = True
            Else
                blnDateNotSet = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnDateNotSet, Me, "List Deleted Date")
        End Sub

        Private Sub ValidateListDeletedOperator()
            Dim blnOperatorNotSet As Boolean
            If ListDeletedFlag Then
                ' In Visual Basic, comparing a String to Nothing with = is also true for an empty
                ' string, so both count as an unset operator.
                If ListDeletedOperator = Nothing OrElse String.Equals(ListDeletedOperator, "") Then
                    blnOperatorNotSet = True
                End If
            Else
                blnOperatorNotSet = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnOperatorNotSet, Me, "List Deleted Operator")
        End Sub
        Private Sub ValidateListCategory()

            Dim blnNotClassified As Boolean = False
            ' A category is unclassified when it is set but there is no category info, or when the
            ' info has no LISTCATEGORY entry with that value; an empty category passes this rule.
            If Me.ListCategory.Length > 0 AndAlso Me.ListCategoryInfo Is Nothing Then
                blnNotClassified = True
            ElseIf Me.ListCategory.Length > 0 AndAlso Me.ListCategoryInfo IsNot Nothing Then
                If Me.ListCategoryInfo.FindObject("LISTCATEGORY", Me.ListCategory) Is Nothing Then
                    blnNotClassified = True
                Else
                    blnNotClassified = False
                End If
            Else
                blnNotClassified = False
            End If
            InvalidListCategoryIssue.Assert(blnNotClassified, Me)

            blnNotClassified = False
            ' Second rule: a LIST_IMPORT list needs a category, reported as List Mapping. The
            ' creation method is upper-cased and compared with the enumeration's name.
            If Utilities.StringsEqual(CreationMethodCodeString.ToUpper, CALNENIX.Enumerations.MarketingInfo.CreationMethodCode.LIST_IMPORT.ToString) Then
                If Utilities.StringsEqual(ListCategory, "") Then
                    blnNotClassified = True
                Else
                    blnNotClassified = False
                End If

            End If
            InvalidListPropertyRequiredIssue.Assert(blnNotClassified, Me, "List Mapping")
        End Sub

        Private Sub ValidateListExpirationDate()
            Dim blnExpDateInvalid As Boolean

            ' Invalid only when both dates are set and the creation date is later. Example:
            ' created on the 10th and expiring on the 5th fails, while the same day passes.
            If ListExpirationDate <> Date.MinValue AndAlso ListCreationDate <> Date.MinValue AndAlso ListCreationDate.CompareTo(ListExpirationDate) > 0 Then
                blnExpDateInvalid = True
            Else
                blnExpDateInvalid = False
            End If

            InvalidExpirationDateIssue.Assert(blnExpDateInvalid, Me)
        End Sub

        Private Sub ValidateUsageLimitValues()

            Dim blnInvalidUsageLimit As Boolean

            ' A channel flag with a limit of zero or less fails unless the combined flag is on;
            ' then only CombinedUseNumber must be positive. Example: MailUseFlag on, MailUseNumber
            ' 0 and CombinedUseFlag off raise the issue for MailUseNumber; with CombinedUseFlag on
            ' and CombinedUseNumber 5 nothing is raised.
            If MailUseFlag AndAlso MailUseNumber <= 0 AndAlso Not CombinedUseFlag Then
                blnInvalidUsageLimit = True
            Else
                blnInvalidUsageLimit = False
            End If

            InvalidUsageLimitValueIssue.Assert(blnInvalidUsageLimit, Me, "MailUseNumber")


            If PhoneUseFlag AndAlso PhoneUseNumber <= 0 AndAlso Not CombinedUseFlag Then
                blnInvalidUsageLimit = True
            Else
                blnInvalidUsageLimit = False
            End If

            InvalidUsageLimitValueIssue.Assert(blnInvalidUsageLimit, Me, "PhoneUseNumber")


            If FaxUseFlag AndAlso FaxUseNumber <= 0 AndAlso Not CombinedUseFlag Then
                blnInvalidUsageLimit = True
            Else
                blnInvalidUsageLimit = False
            End If

            InvalidUsageLimitValueIssue.Assert(blnInvalidUsageLimit, Me, "FaxUseNumber")


            If EmailUseFlag AndAlso EmailUseNumber <= 0 AndAlso Not CombinedUseFlag Then
                blnInvalidUsageLimit = True
            Else
                blnInvalidUsageLimit = False
            End If

            InvalidUsageLimitValueIssue.Assert(blnInvalidUsageLimit, Me, "EmailUseNumber")

            If CombinedUseFlag AndAlso CombinedUseNumber <= 0 Then
                blnInvalidUsageLimit = True
            Else
                blnInvalidUsageLimit = False
            End If
            InvalidUsageLimitValueIssue.Assert(blnInvalidUsageLimit, Me, "CombinedUseNumber")
        End Sub

        Private Sub EnableDisableUsageLimits(ByVal Enable As Boolean, ByVal ResetCounters As Boolean)
            ' Every limit field is unlocked first, because the flag and number setters below would
            ' otherwise write into read-only fields; all of them are locked again only when limits
            ' are disabled.
            MyBase.ReadOnly("MailUseFlag") = False
            MyBase.ReadOnly("PhoneUseFlag") = False
            MyBase.ReadOnly("FaxUseFlag") = False
            MyBase.ReadOnly("EmailUseFlag") = False
            MyBase.ReadOnly("CombinedUseFlag") = False
            MyBase.ReadOnly("MailUseNumber") = False
            MyBase.ReadOnly("PhoneUseNumber") = False
            MyBase.ReadOnly("FaxUseNumber") = False
            MyBase.ReadOnly("EmailUseNumber") = False
            MyBase.ReadOnly("CombinedUseNumber") = False

            ' With a reset, enabling switches every flag off, and each flag setter then zeroes its
            ' number. Disabling switches every flag on and sets every number to 99999. Without a
            ' reset, stored values stay and only the lock state changes.
            If ResetCounters Then
                MailUseFlag = Not Enable
                PhoneUseFlag = Not Enable
                FaxUseFlag = Not Enable
                EmailUseFlag = Not Enable
                CombinedUseFlag = Not Enable
                If Not Enable Then
                    MailUseNumber = 99999
                    PhoneUseNumber = 99999
                    FaxUseNumber = 99999
                    EmailUseNumber = 99999
                    CombinedUseNumber = 99999
                End If
            End If
            If Not (Enable) Then
                MyBase.ReadOnly("MailUseFlag") = Not Enable
                MyBase.ReadOnly("PhoneUseFlag") = Not Enable
                MyBase.ReadOnly("FaxUseFlag") = Not Enable
                MyBase.ReadOnly("EmailUseFlag") = Not Enable
                MyBase.ReadOnly("CombinedUseFlag") = Not Enable
                MyBase.ReadOnly("MailUseNumber") = Not Enable
                MyBase.ReadOnly("PhoneUseNumber") = Not Enable
                MyBase.ReadOnly("FaxUseNumber") = Not Enable
                MyBase.ReadOnly("EmailUseNumber") = Not Enable
                MyBase.ReadOnly("CombinedUseNumber") = Not Enable

            End If

        End Sub

        Private Sub SetRelatedPropertyValues()

            ' Need to allow to enter the usage limit for some creation methods
            MyBase.ReadOnly("UsageLimitCode") = False

            ' Methods starting with LIST_ get a LIMITED usage limit that stays editable; every
            ' other method gets UNLIMITED and a locked code. Both go through the UsageLimitCode
            ' setter, so the channel limits follow.
            If CreationMethodCodeString.StartsWith("LIST_") Then
                ' Usage Limit should be limited
                UsageLimitCode = UsageLimitCode.List("LIMITED").ToCodeObject
                'No need to set the usage limit values, since we do not know what limit it should be
            Else
                ' Set usage limit to unlimited and read only
                UsageLimitCode = UsageLimitCode.List("UNLIMITED").ToCodeObject
                MyBase.ReadOnly("UsageLimitCode") = True
            End If

            ' The list source is set to MILEREL for any method but LIST_IMPORT. LIST_IMPORT takes
            ' the only entry when the source list has exactly one, and an empty code otherwise.
            If Not Utilities.StringsEqual(CreationMethodCodeString, "LIST_IMPORT") Then
                ListSourceCode = ListSourceCode.List("MILEREL").ToCodeObject
            ElseIf ListSourceCode.List.Count = 1 Then
                ListSourceCode = ListSourceCode.List(0).ToCodeObject
            Else
                ListSourceCode = New CALNENIX.API.Core.Code
            End If

            ' LIST_SERV clears and locks the category, every other method unlocks it, and only
            ' LIST_IMPORT requires it.
            If Utilities.StringsEqual(CreationMethodCodeString, "LIST_SERV") Then
                ListCategory = String.Empty

                MyBase.ReadOnly("ListCategory") = True
            Else
                MyBase.ReadOnly("ListCategory") = False
            End If
            MyBase.Required("ListCategory") = Utilities.StringsEqual(CreationMethodCodeString, "LIST_IMPORT")
            Required("OptInInterestAreaCode") = Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA")
            Required("OptInProcessingCode") = Not (Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA") OrElse Me.OptInInterestAreaCodeString.Length <= 0)
            ' The processing code is unlocked before its code is set or reset, and relocked
            ' afterwards only for OPT_IN_INTEREST_AREA.
            Me.ReadOnly("OptInProcessingCode") = False
            If Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA") Then
                OptInProcessingCode.Code = "SELECT"
            Else
                OptInProcessingCode.ResetCodeValue()
            End If
            Me.ReadOnly("OptInProcessingCode") = Utilities.StringsEqual(Me.CreationMethodCodeString, "OPT_IN_INTEREST_AREA")

            ' Methods ending in IMPORT get regeneration NONE; the field is unlocked first so the
            ' write is accepted, and SetFlagsReadOnly locks it again below.
            If CreationMethodCodeString.EndsWith("IMPORT") AndAlso RegenerationFrequencyCodeString <> "NONE" Then
                MyBase.ReadOnly("RegenerationFrequencyCode") = False
                RegenerationFrequencyCode = RegenerationFrequencyCode.List("NONE").ToCodeObject
            End If

            SetFlagsReadOnly()

        End Sub

        Private Sub SetFlagsReadOnly()


            ' For LIST_IMPORT, a new list has ExcludeRemovalFlag and MemberOnlyFlag forced off,
            ' each unlocked first if needed so the write is accepted, and then both are locked. A
            ' loaded list keeps its stored values but cannot change them. Other methods unlock
            ' both.
            If Utilities.StringsEqual(CreationMethodCodeString, "LIST_IMPORT") Then

                If Me.IsNewObjectFlag AndAlso ExcludeRemovalFlag Then
                    If MyBase.ReadOnly("ExcludeRemovalFlag") Then MyBase.ReadOnly("ExcludeRemovalFlag") = False
                    ExcludeRemovalFlag = False                        'at existing objects, if the user said no, can't make yes
                End If
                MyBase.ReadOnly("ExcludeRemovalFlag") = True

                If Me.IsNewObjectFlag AndAlso MemberOnlyFlag Then
                    If MyBase.ReadOnly("MemberOnlyFlag") Then MyBase.ReadOnly("MemberOnlyFlag") = False
                    MemberOnlyFlag = False                    'at existing objects, if the user said no, can't make yes
                End If
                MyBase.ReadOnly("MemberOnlyFlag") = True

            Else

                MyBase.ReadOnly("ExcludeRemovalFlag") = False
                MyBase.ReadOnly("MemberOnlyFlag") = False

            End If

            ' Regeneration frequency is locked for every method ending in IMPORT and unlocked for
            ' all others.
            MyBase.ReadOnly("RegenerationFrequencyCode") = CreationMethodCodeString.EndsWith("IMPORT")

        End Sub

        Private Sub SetUsageLimitValues(ByVal Value As Long)

            With Me
                ' Copies one limit into all five numbers. CInt raises OverflowException for values
                ' outside the Integer range, and each number setter marks the usage limit as
                ' modified.
                .MailUseNumber = CInt(Value)
                .PhoneUseNumber = CInt(Value)
                .EmailUseNumber = CInt(Value)
                .FaxUseNumber = CInt(Value)
                .CombinedUseNumber = CInt(Value)
            End With

        End Sub


        'READ ONLY VALUE VALIDATION. USED WHILE SETTING THE VALUE
        Private Function WarnUserForUsageLimitNonEditable(ByVal value As String) As Boolean

            Dim Value1 As Boolean

            ' Two checks run in turn: a predefined or query merge set to UNLIMITED, then a list
            ' import or list merge set to UNLIMITED. Each match locks UsageLimitCode and raises
            ' its own info; otherwise the code is unlocked and the info asserted False. The second
            ' check overwrites both the lock and the result, so the returned value reflects it
            ' alone.
            If (String.Equals(CreationMethodCodeString.ToUpper, CALNENIX.Enumerations.MarketingInfo.CreationMethodCode.PREDEFINED_MERGE.ToString) OrElse
                String.Equals(CreationMethodCodeString.ToUpper, CALNENIX.Enumerations.MarketingInfo.CreationMethodCode.QUERY_MERGE.ToString)) AndAlso
                String.Equals(value.ToUpper, CALNENIX.Enumerations.MarketingInfo.UsageLimitCode.UNLIMITED.ToString) Then
                Value1 = True
                Me.ReadOnly("UsageLimitCode") = True
            Else
                Me.ReadOnly("UsageLimitCode") = False
                Value1 = False
            End If

            EditableForUsageLimitForPreDefMergeValueInfo.Assert(Value1, Me)

            If (String.Equals(CreationMethodCodeString.ToUpper, CALNENIX.Enumerations.MarketingInfo.CreationMethodCode.LIST_IMPORT.ToString) OrElse
                String.Equals(CreationMethodCodeString.ToUpper, CALNENIX.Enumerations.MarketingInfo.CreationMethodCode.MERGE_LISTS.ToString)) AndAlso
                String.Equals(value.ToUpper, CALNENIX.Enumerations.MarketingInfo.UsageLimitCode.UNLIMITED.ToString) Then
                Value1 = True
                Me.ReadOnly("UsageLimitCode") = True
            Else
                Me.ReadOnly("UsageLimitCode") = False
                Value1 = False
            End If

            EditableForUsageLimitForCusListValueInfo.Assert(Value1, Me)

            Return Value1

        End Function

        Private Sub NonEditableWhenDeletedFlagTrueInfo(ByVal PropertyName As String)

            Dim blnInvalid As Boolean

            ' A deleted list locks the named property and raises the info for it; otherwise the
            ' property is unlocked and the info asserted False.
            If Me.ListDeletedFlag Then
                Me.ReadOnly(PropertyName) = True
                blnInvalid = True
            Else
                Me.ReadOnly(PropertyName) = False
                blnInvalid = False
            End If

            NonEditableWhenDeleteFlagTrueValueInfo.Assert(blnInvalid, Me, PropertyName)
        End Sub

        Private Sub GetCategoryNameList()
            Dim CategoryName As String

            Const CACHE_IDENTIFIER As String = "MarketingList:CategoryNameList:{0}"
            ' One cache entry per category value; a hit replaces the name list and returns without
            ' calling the reporting interface.
            Dim strCacheKey As String = String.Format(CACHE_IDENTIFIER, MyBase.DataAnalyzerQueryCategory)

            'Find Category ID if exist

            If [Global].App.CodeCache.Contains(strCacheKey) Then
                Me.oCategoryNameList = [Global].App.CodeCache.Fetch(strCacheKey)
                Return
            Else
                Me.oCategoryNameList = New CALNENIX.API.Core.CodeList
            End If
            dsWebiDocuments = Nothing
            ' The call is skipped for an empty category. A failing call becomes a BOIssue carrying
            ' the exception message instead of propagating, and the empty list is still cached
            ' below.
            If Not Utilities.StringsEqual(MyBase.DataAnalyzerQueryCategory, "") Then
                Try
                    ThirdPartyInterfaces.BusinessObjectsInterface.GetListofwebidocmentsQuery(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, CInt(MyBase.DataAnalyzerQueryCategory), dsWebiDocuments)
                Catch ex As Exception
                    BOIssue.Assert(ex.Message, Me)
                End Try
            End If

            If Not dsWebiDocuments Is Nothing AndAlso
                dsWebiDocuments.Tables.Count > 0 AndAlso
                Not dsWebiDocuments.Tables(0) Is Nothing Then
                For Each dtrDoc As DataRow In dsWebiDocuments.Tables(0).Rows
                    ' Column 0 is the code and column 1 the name; a name is cut at its last
                    ' underscore when that underscore lies past the first character. Example:
                    ' "Donors_Q1" becomes "Donors", while "_Donors" stays as it is.
                    CategoryName = CStr(dtrDoc(1))
                    If Not String.IsNullOrEmpty(CategoryName) AndAlso CategoryName.LastIndexOf("_") > 0 Then
                        CategoryName = CategoryName.Substring(0, CategoryName.LastIndexOf("_"))
                    End If
                    Me.oCategoryNameList.Add(CStr(dtrDoc(0)), CategoryName)
                Next
            End If

            ' Stored even when empty, so a later switch back to the same category reuses that
            ' result instead of calling again.
            [Global].App.CodeCache.Store(strCacheKey, Me.oCategoryNameList)

        End Sub

        Private Sub GetQueryCategoryFieldList()

            Dim dtrWebidoc As DataRow() = Nothing
            Dim dtrWebiColumn As DataRow() = Nothing

            Const CACHE_IDENTIFIER As String = "MarketingList:CategoryFieldList:{0}"
            ' Cached per query name, apart from the name list; a hit returns at once and leaves
            ' ListQuerySql untouched.
            Dim strCacheKey As String = String.Format(CACHE_IDENTIFIER, MyBase.ListQueryName)

            'Find Category ID if exist

            If [Global].App.CodeCache.Contains(strCacheKey) Then
                Me.oCategoryFieldList = DirectCast([Global].App.CodeCache.Fetch(strCacheKey), CALNENIX.API.Core.CodeList)
                Return
            Else

                Me.oCategoryFieldList = New CALNENIX.API.Core.CodeList
            End If

            ' The name list has to be loaded first, because the query's description in it is
            ' passed as the document name to the reporting interface.
            If oCategoryNameList Is Nothing AndAlso Not String.IsNullOrEmpty(Me.DataAnalyzerQueryCategory) Then
                GetCategoryNameList()
            End If


            dsWebiColumns = Nothing
            dsMetaQueryDocument = Nothing
            ' An empty query name skips the call; errors become a BOIssue, as in
            ' GetCategoryNameList.
            If Not Utilities.StringsEqual(MyBase.ListQueryName, "") Then
                Try
                    ThirdPartyInterfaces.BusinessObjectsInterface.GetListofwebidocmentsColumn(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, oCategoryNameList.GetDescription(MyBase.ListQueryName), CInt(MyBase.ListQueryName), dsMetaQueryDocument, dsWebiColumns)
                Catch ex As Exception
                    BOIssue.Assert(ex.Message, Me)
                End Try
            End If

            If MyBase.ListQueryName.Length > 0 AndAlso Not dsMetaQueryDocument Is Nothing AndAlso dsMetaQueryDocument.Tables(0) IsNot Nothing AndAlso dsMetaQueryDocument.Tables(0).Rows.Count > 0 Then
                ' ListQuerySql is set only when exactly one metadata row carries this query id; no
                ' match or several matches leave it unchanged.
                dtrWebidoc = dsMetaQueryDocument.Tables(0).Select("LIST_QUERY_ID='" & MyBase.ListQueryName & "'")
                If dtrWebidoc IsNot Nothing AndAlso dtrWebidoc.Length = 1 Then MyBase.ListQuerySql = CStr(dtrWebidoc(0)("list_query_string"))

            End If

            'Only new values are added to the query category field list.

            If Not Utilities.StringsEqual(MyBase.ListQueryName, "") AndAlso Not dsWebiColumns Is Nothing AndAlso dsWebiColumns.Tables(0).Rows.Count > 0 Then
                ' Column 2 of each matching column row serves as both code and description.
                dtrWebiColumn = dsWebiColumns.Tables(0).Select("list_query_id='" & MyBase.ListQueryName & "'")


                For Each drColumn As DataRow In dtrWebiColumn
                    Me.oCategoryFieldList.Add(CStr(drColumn(2)), CStr(drColumn(2)))
                Next
            End If
            [Global].App.CodeCache.Store(strCacheKey, Me.oCategoryFieldList)

        End Sub

        Private Sub getSubmittedTRSJobIdFromDatabase()

            Dim sql As New System.Text.StringBuilder
            ' Finds the highest job id among MKT500, MKT510, MKT520 and MKT600 jobs whose LISTCODE
            ' parameter equals this list code; ISNULL turns no match into 0.
            sql.AppendLine(" SELECT isnull(MAX(TRS_JOB.TRS_JOB_ID), 0) AS TRS_JOB_ID ")
            sql.AppendLine(" FROM TRS_JOB ")
            sql.AppendLine(" INNER JOIN TRS_JOB_PARAMETER ON TRS_JOB.TRS_JOB_ID = TRS_JOB_PARAMETER.TRS_JOB_ID AND TRS_JOB_PARAMETER.PARAMETER_NAME = 'LISTCODE' ")
            sql.AppendLine(" WHERE TRS_JOB.APPLICATION IN ('MKT500', 'MKT510', 'MKT520', 'MKT600') ")
            sql.AppendLine(" AND TRS_JOB_PARAMETER.PARAMETER_VALUE = ")
            sql.Append(Functions.QuoteString(Me.ListCode.ToString))

            Dim ds As DataSet
            Dim dataResult As CALNENIX.Interfaces.IResultSet = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("TRS_JOB", sql.ToString, Nothing))
            ds = dataResult.Unpack

            If Not ds Is Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count = 1 Then
                ' Written only when exactly one row with one table comes back, which the aggregate
                ' query yields; otherwise the field keeps its previous value.
                _submittedTRSJobIdFromDatabase = CLng(ds.Tables(0).Rows(0).Item("TRS_JOB_ID"))
            End If


        End Sub


        Private Sub CreateJobParameters(ByVal pIsProdMode As Boolean, ByVal pRegenerateList As Boolean, ByVal Application As String)

            ' For each parameter the application uses, the current default is saved in the
            ' hashtable before being overwritten. Names are matched upper-cased but stored under
            ' their own spelling, and Hashtable.Add throws ArgumentException if a name appears
            ' twice.
            For Each oJobUserParameter As CALNENIX.API.ReportingInfo.IReportingUserParameter In oUserSetups(0).Parameters
                Select Case Application
                    Case "MKT520" 'MARKETING_SF_REFRESH
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                oJobUserParameter.DefaultValue = Me.ListCode
                            Case "RUNMODE" 'DESIGN_MODE
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                ' Production runs send PROD; all others send EDIT.
                                If pIsProdMode Then
                                    oJobUserParameter.DefaultValue = "PROD"
                                Else
                                    oJobUserParameter.DefaultValue = "EDIT"
                                End If
                            Case "REGENERATE_FLAG"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                If pRegenerateList Then
                                    oJobUserParameter.DefaultValue = "Y"
                                Else
                                    oJobUserParameter.DefaultValue = "N"
                                End If
                        End Select

                    Case "MKT510" 'MARKETING_SF_LOAD_LEADS
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                oJobUserParameter.DefaultValue = Me.ListCode
                            Case "RECORDTOBELOADED" '"RECORDTOBELOADED"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                ' LoadXRecords, "1" by default for a new list, becomes the record
                                ' count for MKT510, and QueryNoOFRecords fills the total below.
                                oJobUserParameter.DefaultValue = Me.LoadXRecords
                            Case "TOTALRECORDS" 'TOTACRECORDS
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                oJobUserParameter.DefaultValue = CStr(Me.QueryNoOFRecords)
                            Case "REGENERATE_FLAG"  'REGENERATE_FLAG
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                If pRegenerateList Then
                                    oJobUserParameter.DefaultValue = "Y"
                                Else
                                    oJobUserParameter.DefaultValue = "N"
                                End If
                        End Select

                    Case "MKT500" 'MARKETING_SF_GET_QUERY
                        Select Case oJobUserParameter.ParameterName.ToUpper
                            Case "LISTCODE"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                oJobUserParameter.DefaultValue = Me.ListCode
                            Case "TOTALRECORDS"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                oJobUserParameter.DefaultValue = CStr(Me.QueryNoOFRecords)
                            Case "REGENERATE_FLAG" 'RegenerateFlag
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                If pRegenerateList Then
                                    oJobUserParameter.DefaultValue = "Y"
                                Else
                                    oJobUserParameter.DefaultValue = "N"
                                End If
                            Case "ABORT_COUNT"
                                _hashOriginalUserSetups.Add(oJobUserParameter.ParameterName, oJobUserParameter.DefaultValue)
                                ' AbortYErrors, "100" by default for a new list, becomes the abort
                                ' count.
                                oJobUserParameter.DefaultValue = Me.AbortYErrors
                        End Select

                End Select
            Next

        End Sub

        Private Function SubmitBatchJob() As String

            Dim oReportJob As CALNENIX.API.ReportingInfo.IReportingJob = Nothing

            Dim oReportJobs As CALNENIX.API.ReportingInfo.IReportingJobs = Nothing

            oReportJobs = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingJobs"), CALNENIX.API.ReportingInfo.IReportingJobs)
            ' The job copies application, setup code, description, priority and queue from the
            ' first setup. It starts in status NEW at the current server time and receives that
            ' setup, whose parameter defaults were overwritten just before.
            oReportJob = oReportJobs.CreateJob(oUserSetups(0).Application, oUserSetups(0).SetupCode, "NEW", oUserSetups(0).Description, oUserSetups(0).JobPriority, oUserSetups(0).JobQueue.Code, "", CStr([Global].App.ServerDateTime), 0L, oUserSetups(0))
            oReportJobs.Save()

            ' Returns the new job id as text, or an empty string when no job object came back.
            If Not oReportJob Is Nothing Then
                Return oReportJob.ReportingJobId.ToString
            End If
            Return ""

        End Function


        Private Function JobAlreadyRunning(ByVal _Application As String) As Boolean
            Dim blnJobRunning As Boolean
            Dim oReportJobs As CALNENIX.API.ReportingInfo.IReportingJobs = Nothing

            Try

                blnJobRunning = False

                oReportJobs = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingJobs"), CALNENIX.API.ReportingInfo.IReportingJobs)

                With oReportJobs
                    .Filter.Add("APPLICATION", _Application)
                    ' Only jobs of the given application in SUBMITTED, RUNNING, STARTED or NEW
                    ' status are considered.
                    .Filter.Add("StatusCode", Enumerations.QueryOperatorEnum.IN, "'SUBMITTED','RUNNING','STARTED','NEW'")
                    .Fill()
                    .Sort("DesiredStartTime", System.ComponentModel.ListSortDirection.Ascending)
                End With

                If Not oReportJobs Is Nothing Then
                    If oReportJobs.Count > 0 Then
                        For i As Integer = 0 To oReportJobs.Count - 1
                            ' A job counts as running when its desired start lies within 1440
                            ' minutes, 24 hours, on either side of the server time. Example: a job
                            ' due 3 hours ago gives -180 and 180 minutes and counts; one due 2
                            ' days ago gives 2880 minutes one way and does not.
                            If DateDiff(DateInterval.Minute, CDate([Global].App.ServerDateTime), oReportJobs(i).DesiredStartTime) < 1440 And _
                               (DateDiff(DateInterval.Minute, oReportJobs(i).DesiredStartTime, CDate([Global].App.ServerDateTime)) < 1440) Then
                                blnJobRunning = True
                                Exit For
                            End If
                        Next

                    End If

                End If

                Return blnJobRunning
            Finally

                ' Runs on every exit from the Try, including after an exception.
                oReportJobs.Dispose()
                oReportJobs = Nothing
            End Try
        End Function

        Private Function IsConcurrentRunningAllowed() As Boolean

            Dim oReportApplications As CALNENIX.API.ReportingInfo.IReportingApplications = Nothing

            Try

                oReportApplications = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingApplications"), CALNENIX.API.ReportingInfo.IReportingApplications)

                With oReportApplications
                    ' The flag is read from the MKT520 application entry whatever application
                    ' LoadList is submitting; when no entry is found, the result is False.
                    .Filter.Add("APPLICATION", "MKT520")
                    .Fill()
                End With

                If Not oReportApplications Is Nothing AndAlso oReportApplications.Count > 0 Then
                    Return oReportApplications(0).AllowConcurrentRunsFlag
                End If

                Return False
            Finally

                oReportApplications.Dispose()
                oReportApplications = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Overriden method which will invoke stored procedure to purge the list.
        ''' </summary>
        ''' <param name="PurgeListCode">Parameters passed from UI</param>
        ''' <returns>boolean value</returns>
        Public Overrides Function PurgeList(ByVal PurgeListCode As String) As Boolean
            ' Only a list with detail rows and a list code is purged; the delete request removes
            ' this list's MKT_LIST_DETAIL rows for its organization and unit.
            If Details.Count > 0 AndAlso Not String.IsNullOrEmpty(ListCode) Then
                Dim Request As CALNENIX.SqlObjects.IDeleteRequest = New CALNENIX.SqlObjects.DeleteRequest("MKT_LIST_DETAIL")
                Dim oResults As CALNENIX.SqlObjects.IQueryResult = Nothing
                Request.Parameters.Add("MKT_LIST_DETAIL", "ORG_ID", "ORG_ID", OrganizationId)
                Request.Parameters.Add("MKT_LIST_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
                Request.Parameters.Add("MKT_LIST_DETAIL", "LIST_CODE", "LIST_CODE", ListCode)

                Try
                    oResults = [Global].App.Execute(Request)
                    If oResults.Success = True Then
                        ' The three deletion fields are read-only on update, so the lock is lifted
                        ' just long enough to stamp the flag, today's server date and the current
                        ' user, and then the whole container is saved.
                        Me.Schema("ListDeletedFlag").IsReadOnly.OnUpdate = False
                        Me.Schema("ListDeletedDate").IsReadOnly.OnUpdate = False
                        Me.Schema("ListDeletedOperator").IsReadOnly.OnUpdate = False
                        ListDeletedFlag = True
                        ListDeletedDate = [Global].App.ServerDateTime.Date
                        ListDeletedOperator = [Global].App.Context.UserId
                        DirectCast(Container, CALNENIX.API.MarketingInfo.IMarketingListMasters).Save()

                        ' True is returned only after a successful delete and save; every other
                        ' path reaches the end without a Return and so yields False.
                        Return True
                    End If

                Catch Ex As Exception

                    ' Any failure, including one from the save, is rethrown as a plain Exception
                    ' carrying the original message.
                    Throw New Exception(Ex.Message & "List could not be purged.")

                Finally
                    ' The update locks are restored whether or not the purge succeeded.
                    Me.Schema("ListDeletedFlag").IsReadOnly.OnUpdate = True
                    Me.Schema("ListDeletedDate").IsReadOnly.OnUpdate = True
                    Me.Schema("ListDeletedOperator").IsReadOnly.OnUpdate = True
                    Request = Nothing
                    oResults = Nothing
                End Try
            End If

        End Function
#End Region
    End Class
End Namespace

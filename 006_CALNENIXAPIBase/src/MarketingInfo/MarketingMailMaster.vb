' Manages one marketing mail run: which output channels (email, fax, merge, label, phone) are used
' and in what priority order, the sender's address, list and market lookups, and submitting the
' batch job that processes the list. Property setters keep dependent fields consistent. Changing
' the destination, telemarketing flag or a channel order resets or renumbers the other orders and
' fills or clears the sender's email. BuildRow sets defaults for a new row, OnFillComplete
' rebuilds read-only and required flags after loading, and Validate runs the server-side checks.
' LoadList works through the concurrency check, setup lookup, parameter fill and job creation in
' that order.
Option Explicit On

Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace MarketingInfo

    <Serializable()> _
    Public Class MarketingMailMaster
        Inherits Generated.MarketingInfo.MarketingMailMaster

        Private PreventRecursion As Boolean

#Region "Properties"

        ''' <summary>
        ''' Filled by LoadList and then read by CreateJobParameters through Item(0), so LoadList
        ''' must fill it before CreateJobParameters runs.
        ''' </summary>
        Private oUserSetups As CALNENIX.API.ReportingInfo.IReportingUserSetupList = Nothing
        Private oReportJobParameter As CALNENIX.API.ReportingInfo.IReportingJobParameter = Nothing
#End Region
#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Overridden Properties"

        Public Overrides Property ListDestination As Core.ICode
            Get
                Return MyBase.ListDestination
            End Get
            Set(ByVal value As Core.ICode)
                ' Any new destination resets the run to today's date, the current user and
                ' telemarketing off. It zeroes fax, merge and label before setting the email
                ' order, so the collision check in the EmailControlOrder setter never rejects the
                ' value 1.
                MyBase.ListDestination = value
                AssignedTo = CALNENIX.[Global].App.Context.UserId
                MailDate = CALNENIX.[Global].App.ServerDateTime.Date
                ProcessDate = CALNENIX.[Global].App.ServerDateTime.Date
                TelemarketFlag = False
                FaxControlOrder = 0
                MergeControlOrder = 0
                LabelControlOrder = 0
                ' Destination "L" always starts with email as the first channel. Any other
                ' destination has no email order, and its Lyris template is cleared.
                If ListDestinationString = "L" Then
                    EmailControlOrder = 1
                Else
                    EmailControlOrder = 0
                    LyrisTemplate = New Code
                End If
                SetLyrisRelatedFields()
            End Set
        End Property

        'Set the sender's email by the precedence order as soon as a user inputs the Email Control Order field.
        Public Overrides Property EmailControlOrder() As Integer
            Get
                Return MyBase.EmailControlOrder
            End Get
            Set(ByVal value As Integer)
                ' Zero turns email off. The sender address is only cleared when fax, the other
                ' channel that uses it, is also off.
                If value = 0 Then
                    If Me.FaxControlOrder <= 0 Then
                        SendersEmailAddress = ""
                    End If
                Else
                    ' A non-zero order already taken by fax, merge or label is not accepted; email
                    ' is stored as 0 instead. For example, with Fax=1, setting Email=1 leaves
                    ' Email at 0.
                    If value = Me.FaxControlOrder OrElse value = Me.MergeControlOrder OrElse value = Me.LabelControlOrder Then
                        MyBase.EmailControlOrder = 0
                        Exit Property
                    Else
                        ' The sender is taken from the security user's email when that is present,
                        ' otherwise from the persona email for this org and org unit. If both are
                        ' empty, the current address is left as it is.
                        If Not Me.SecurityUserInfo Is Nothing AndAlso Not String.IsNullOrEmpty(Me.SecurityUserInfo.EmailAddress) Then
                            SendersEmailAddress = Me.SecurityUserInfo.EmailAddress
                        ElseIf Not String.IsNullOrEmpty(CALNENIX.[Global].Personas.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).EmailAddress) Then
                            SendersEmailAddress = CALNENIX.[Global].Personas.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).EmailAddress
                        End If
                    End If
                End If
                MyBase.EmailControlOrder = value
            End Set
        End Property
        Public Overrides Property FaxControlOrder() As Integer
            Get
                Return MyBase.FaxControlOrder
            End Get
            Set(ByVal value As Integer)
                ' Same rules as EmailControlOrder: zero clears the sender only when email is also
                ' off, and a colliding order is stored as 0.
                If value = 0 Then
                    If Me.EmailControlOrder <= 0 Then
                        SendersEmailAddress = ""
                    End If
                Else
                    If value = Me.EmailControlOrder OrElse value = Me.MergeControlOrder OrElse value = Me.LabelControlOrder Then
                        MyBase.FaxControlOrder = 0
                        Exit Property
                    Else
                        ' Unlike email, there is no fallback to the persona address here, and the
                        ' user's address is copied even when it is empty.
                        If Not Me.SecurityUserInfo Is Nothing Then SendersEmailAddress = Me.SecurityUserInfo.EmailAddress
                    End If
                End If
                MyBase.FaxControlOrder = value
            End Set
        End Property
        Public Overrides Property MergeControlOrder() As Integer
            Get
                Return MyBase.MergeControlOrder
            End Get
            Set(ByVal value As Integer)
                ' Merge has no sender or format side effects; only the collision rule applies.
                If value <> 0 Then
                    If value = Me.FaxControlOrder OrElse value = Me.EmailControlOrder OrElse value = Me.LabelControlOrder Then
                        MyBase.MergeControlOrder = 0
                        Exit Property
                    End If
                End If
                MyBase.MergeControlOrder = value
            End Set
        End Property
        Public Overrides Property LabelControlOrder() As Integer
            Get
                Return MyBase.LabelControlOrder
            End Get
            Set(ByVal value As Integer)
                If value = 0 Then
                    ' Turning labels off resets the label format to the entry stored under the
                    ' empty key in its code list.
                    LabelFormatCode = LabelFormatCode.List.Item(String.Empty).ToCodeObject
                Else
                    If value = Me.FaxControlOrder OrElse value = Me.MergeControlOrder OrElse value = Me.EmailControlOrder Then
                        MyBase.LabelControlOrder = 0
                        Exit Property
                    End If
                End If
                MyBase.LabelControlOrder = value
            End Set
        End Property

        Public Overrides Property ListCode() As String
            Get
                Return MyBase.ListCode
            End Get
            Set(ByVal value As String)
                ' Once the list resolves to ListInfo, the department and the do-not-call exclusion
                ' are copied from it. The change is raised for MarketingCampaign because that
                ' read-only property is derived from ListInfo.
                MyBase.ListCode = value
                If Not ListInfo Is Nothing Then
                    PreventRecursion = True
                    MyBase.Department = Department.List.Item(ListInfo.DepartmentCodeString).ToCodeObject
                    ExcludeDoNotCallFlag = ListInfo.PromotionalCommunicationListFlag
                    PreventRecursion = False
                End If
                NotifyPropertyChanged("MarketingCampaign")

            End Set
        End Property

        Public Overrides Property TelemarketFlag() As Boolean
            Get
                Return MyBase.TelemarketFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.TelemarketFlag = value
                ' Telemarketing is exclusive: both activity options are switched off and every
                ' other channel order is zeroed, leaving phone as priority 1. Turning the flag off
                ' only zeroes the phone order.
                If value = True Then
                    If Me.CreateActivityFlag Then
                        Me.CreateActivityFlag = False
                    End If
                    If Me.CreateAppealActivity Then
                        Me.CreateAppealActivity = False
                    End If
                    EmailControlOrder = 0
                    FaxControlOrder = 0
                    MergeControlOrder = 0
                    LabelControlOrder = 0
                    PhoneControlOrder = 1
                Else
                    PhoneControlOrder = 0
                End If
                ' The activity checkboxes are locked while telemarketing is on and unlocked when
                ' it is off.
                SetActivityReadOnlyFlags()

            End Set
        End Property

        Public Overrides Property CreateAppealActivity() As Boolean
            Get
                Return MyBase.CreateAppealActivity
            End Get
            Set(ByVal value As Boolean)
                MyBase.CreateAppealActivity = value
                ' Turning appeal activity off clears any fund, campaign, appeal and activity code
                ' already chosen and unlocks CreateActivityFlag. Turning it on forces
                ' CreateActivityFlag off and locks it, so the two activity options are never on
                ' together.
                If (Not value) Then
                    If FundString.Length > 0 Then Me.Fund = New Code
                    If CampaignString.Length > 0 Then Me.Campaign = New Code
                    If AppealString.Length > 0 Then Me.Appeal = New Code
                    If AppealActivityCodeString.Length > 0 Then Me.AppealActivityCode = New Code
                    Me.[ReadOnly]("CreateActivityFlag") = False
                Else
                    Me.CreateActivityFlag = False
                    Me.[ReadOnly]("CreateActivityFlag") = True
                End If
                ' Makes the fund fields editable, and appeal and activity code required, only
                ' while appeal activity is on.
                SetFundProperties()

            End Set
        End Property

        Public Overrides Property EmailPriorityFlag() As Boolean
            Get
                ' The flag is not stored; it is true exactly when email has a positive order.
                Return (EmailControlOrder > 0)
            End Get
            Set(ByVal value As Boolean)

                ' Clearing the flag zeroes the order and then closes the gap. For example,
                ' Email=2, Merge=1 and Label=3 become Merge=1 and Label=2 when email is switched
                ' off.
                If Not value Then
                    EmailControlOrder = 0
                    subResetPriority()
                Else
                    ' Setting the flag on a channel that already has an order keeps that order;
                    ' otherwise the channel goes after the highest current order.
                    If EmailControlOrder = 0 Then EmailControlOrder = GetNextPriority()
                End If
            End Set
        End Property
        Public Overrides Property FaxPriorityFlag() As Boolean
            Get
                Return (FaxControlOrder > 0)
            End Get
            Set(ByVal value As Boolean)
                If Not value Then
                    FaxControlOrder = 0
                    subResetPriority()
                Else
                    If FaxControlOrder = 0 Then FaxControlOrder = GetNextPriority()
                End If
            End Set
        End Property
        Public Overrides Property MergePriorityFlag() As Boolean
            Get
                Return (MergeControlOrder > 0)
            End Get
            Set(ByVal value As Boolean)
                If Not value Then
                    MergeControlOrder = 0
                    subResetPriority()
                Else
                    If MergeControlOrder = 0 Then MergeControlOrder = GetNextPriority()
                End If
            End Set
        End Property
        Public Overrides Property LabelPriorityFlag() As Boolean
            Get
                Return (LabelControlOrder > 0)
            End Get
            Set(ByVal value As Boolean)
                If Not value Then
                    LabelControlOrder = 0
                    subResetPriority()
                Else
                    If LabelControlOrder = 0 Then LabelControlOrder = GetNextPriority()
                End If
            End Set
        End Property


        Public Overrides Property EmailMessageCode As String
            Get
                Return MyBase.EmailMessageCode
            End Get
            Set(ByVal value As String)
                ' The message code is frozen once any record has been processed; in that case the
                ' new value is silently ignored. SetTemplateFlags also marks it read-only.
                If RecordsProcessed <= 0 Then
                    MyBase.EmailMessageCode = value
                    ' Copies the chosen message's body into EmailMessageTemplate.
                    SetEmailBody()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property MarketingCampaign() As String
            Get
                ' No list loaded means no campaign, and an empty string is returned instead of
                ' Nothing.
                If ListInfo Is Nothing Then
                    Return String.Empty
                Else
                    Return ListInfo.CampaignCodeString
                End If
            End Get
        End Property

#End Region

#Region "Overriden methods"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' New rows start with appeal activity off, so the fund fields are locked and not
            ' required.
            SetFundProperties()
            If Not KeyCode Is Nothing Then Description = "Key Code " & KeyCode
            ' Setting destination "T" runs the ListDestination setter, which resets dates, the
            ' user and all channel orders before the default channel is chosen below.
            ListDestination = ListDestination.List.Item("T").ToCodeObject
            ' Email becomes the first channel when either the user or the persona has a sender
            ' address, so the sender rule in Validate can be met; otherwise merge is first.
            If Not Me.SecurityUserInfo Is Nothing AndAlso Not String.IsNullOrEmpty(Me.SecurityUserInfo.EmailAddress) Then
                EmailControlOrder = 1
            ElseIf String.IsNullOrEmpty(CALNENIX.[Global].Personas.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).EmailAddress) = False Then
                EmailControlOrder = 1
            Else
                MergeControlOrder = 1
            End If

        End Sub

        Public Overrides Sub OnFillComplete()

            MyBase.OnFillComplete()

            ' Read-only and required flags are recomputed from the loaded values, because loading
            ' a row does not go through the property setters that normally set them.
            SetFundProperties()
            SetLyrisRelatedFields()
            SetActivityReadOnlyFlags()
            SetTemplateFlags()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()


            'Server side Validations
            ValidateMarketCode()
            ' Each check reports through its own issue, so one Validate call can report several
            ' problems.
            ValidateListCode()
            ValidateIfSendersEmailRequired()
            ValidateLabelFormatCode()
            ValidatePriorityModes()
            ValidateEmailMessageCode()
            ValidateAttachmentFilePath()

        End Sub
        ''' <summary>
        ''' Method to upload the template document to CSFE
        ''' </summary>
        ''' <returns>true or false</returns>
        ''' <remarks></remarks>

        Public Overrides Function UploadBlastEmailStandardLetterTemplate() As Boolean
            ' Set only to whether the source file exists. The function's own result stays False
            ' unless the upload message reports success.
            Dim bResult As Boolean
            Dim message As String = String.Empty
            Dim errorMessage As String = String.Empty
            Dim resultByte() As Byte = Nothing
            Dim srcPath As String = String.Empty
            'Check if the documents are there in Common Folder, then only upload
            Dim query As CALNENIX.SqlObjects.QueryRequestCollection = New CALNENIX.SqlObjects.QueryRequestCollection
            Try
                'Checks whether if the code is attached or not
                If String.IsNullOrEmpty(Me.StandardLetterId) OrElse Me.StandardLetter Is Nothing Then
                    Exit Function
                End If
                'Electronic Gifts should take one time attachment
                If Not Me.RecordsProcessed > 0 Then
                    'Override load - to read the file from CommonFolders
                    'If response has file, then proceed with upload to CSFE
                    'File is attached for the first time
                    bResult = CALNENIX.ThirdPartyInterfaces.FileOperation.ResourceFileExist(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.EmailStandardLetter, Me.StandardLetter.FileName, srcPath, Me.OrganizationId & "-" & Me.OrganizationUnitId)
                    If bResult Then
                        resultByte = CALNENIX.ThirdPartyInterfaces.FileOperation.DownLoadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.EmailStandardLetter, Me.StandardLetter.FileName, Me.OrganizationId & "-" & Me.OrganizationUnitId)
                    End If

                    'No error on reading the file from CommonFolders
                    If resultByte IsNot Nothing Then
                        ' The bytes are re-uploaded to the EmailStandardLetterTemplates store
                        ' under this run's KeyCode.
                        message = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFileAsBytes(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.EmailStandardLetterTemplates, resultByte, Me.StandardLetter.FileName, Me.KeyCode, True)
                        ' Success is recognised only by this phrase in the returned text. Any
                        ' other reply is raised as an upload error that carries the returned
                        ' message.
                        If Not message.Contains("has successfully been uploaded") Then
                            'Throw business object exception
                            CALNENIX.API.Base.ApplicationInfo.ErrorUploadingDocumentIssue.Assert(Me, True, message)
                        Else
                            UploadBlastEmailStandardLetterTemplate = True
                        End If
                    End If

                End If
            Catch ex As Exception
                'Throw business object exception
                CALNENIX.API.Base.ApplicationInfo.ErrorUploadingDocumentIssue.Assert(Me, True, "Error uploading the Standard Letter Template")
            End Try

        End Function
#End Region

#Region "Methods"

        Private Sub SetFundProperties()
            ' Fund, campaign, appeal and activity code are editable only while
            ' CreateAppealActivity is on; only appeal and activity code become required.
            MyBase.[ReadOnly]("Appeal") = Not CreateAppealActivity
            MyBase.[ReadOnly]("AppealActivityCode") = Not CreateAppealActivity
            MyBase.[ReadOnly]("Campaign") = Not CreateAppealActivity
            MyBase.[ReadOnly]("Fund") = Not CreateAppealActivity
            MyBase.Required("Appeal") = CreateAppealActivity
            MyBase.Required("AppealActivityCode") = CreateAppealActivity
        End Sub

        ''' <summary>
        ''' SetLyrisRelatedReadOnlyFlags
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetLyrisRelatedFields()
            ' The Lyris template is required and editable only for destination "L".
            Me.Required("LyrisTemplate") = (ListDestinationString = "L")
            MyBase.[ReadOnly]("LyrisTemplate") = Not (ListDestinationString = "L")
        End Sub

        ''' <summary>
        ''' SetActivityReadOnlyFlags
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetActivityReadOnlyFlags()
            MyBase.[ReadOnly]("CreateActivityFlag") = TelemarketFlag
            MyBase.[ReadOnly]("CreateAppealActivity") = TelemarketFlag
        End Sub


        Private Sub SetTemplateFlags()
            ' Once any record is processed, the email message and standard letter can no longer be
            ' changed, which matches the guard in EmailMessageCode.
            MyBase.[ReadOnly]("EmailMessageCode") = (RecordsProcessed > 0)
            MyBase.[ReadOnly]("StandardLetterId") = (RecordsProcessed > 0)
        End Sub

        Private Sub ValidatePriorityModes()
            Dim IsValid As Boolean
            ' The flag passed to Assert is True only when all five orders, phone included, are
            ' zero or less.
            If EmailControlOrder <= 0 AndAlso _
                FaxControlOrder <= 0 AndAlso _
                MergeControlOrder <= 0 AndAlso _
                LabelControlOrder <= 0 AndAlso _
                PhoneControlOrder <= 0 Then
                IsValid = True
            Else
                IsValid = False
            End If

            InvalidListPropertyRequiredIssue.Assert(IsValid, Me, "Atleast one priority mode greater than zero")
        End Sub
        Private Sub ValidateLabelFormatCode()

            Dim IsValid As Boolean
            ' The flag becomes True only when labels have a positive order and no label format has
            ' been chosen.
            If Me.LabelControlOrder > 0 Then
                If LabelFormatCode Is Nothing OrElse String.Equals(LabelFormatCodeString, "") Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            Else
                IsValid = False
            End If
            InvalidListPropertyRequiredIssue.Assert(IsValid, Me, "Label format code")
        End Sub

        Private Sub ValidateEmailMessageCode()

            Dim IsValid As Boolean
            ' True only when a code was entered but no matching EmailMessageInfo was found; an
            ' empty code is never flagged.
            If EmailMessageCode.Length > 0 AndAlso Me.EmailMessageInfo Is Nothing Then
                IsValid = True
            Else
                IsValid = False
            End If
            InvalidPropertyValueIssue.Assert(IsValid, Me, "Email Message Code")
        End Sub

        Private Sub ValidateAttachmentFilePath()

            Dim IsValid As Boolean
            ' True only when a path was entered but AttachmentFileInfo is Nothing.
            If AttachmentFilePath.Length > 0 AndAlso Me.AttachmentFileInfo Is Nothing Then
                IsValid = True
            Else
                IsValid = False
            End If
            InvalidPropertyValueIssue.Assert(IsValid, Me, "Attachment File Path")
        End Sub

        Private Sub ValidateIfSendersEmailRequired()
            Dim IsValid As Boolean

            ' A sender address is needed for Lyris delivery or whenever email or fax is in use.
            ' The flag is True when it is needed but empty.
            If ListDestinationString = "L" OrElse _
                Me.EmailControlOrder > 0 OrElse Me.FaxControlOrder > 0 Then
                If SendersEmailAddress Is Nothing OrElse String.IsNullOrEmpty(SendersEmailAddress) Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            Else
                IsValid = False
            End If
            InvalidListPropertyRequiredIssue.Assert(IsValid, Me, "Sender's email")
        End Sub

        Private Sub ValidateListCode()
            Dim ListDeleted As Boolean
            Dim RecordsUploaded As Boolean
            Dim ListCodeInvalid As Boolean
            ' An empty ListCode leaves all three flags False. A code with no ListInfo sets only
            ' ListCodeInvalid. A found list is flagged if it is deleted or has no uploaded records
            ' (RecordsUploaded of 0 or less).
            If Me.ListCode.Length > 0 Then
                If Me.ListInfo Is Nothing Then
                    ListCodeInvalid = True
                Else
                    ListDeleted = Me.ListInfo.ListDeletedFlag
                    RecordsUploaded = Me.ListInfo.RecordsUploaded <= 0
                End If
            End If
            InvalidListPropertyIssue.Assert(ListCodeInvalid, Me, String.Empty)
            InvalidListPropertyIssue.Assert(ListDeleted, Me, "ListDeletedFlag")
            InvalidListPropertyIssue.Assert(RecordsUploaded, Me, "RecordsUploaded")


        End Sub

        Private Sub ValidateMarketCode()
            ' Market checks run only when a market code was entered.
            If Me.MarketCode.Length > 0 Then
                Dim marketInvalid As Boolean
                ' A code with no loaded market list, or an empty one, is invalid.
                If Me.MarketCodeInfo Is Nothing OrElse Me.MarketCodeInfo.Count <= 0 Then
                    marketInvalid = True
                Else
                    ' now find this market in the list
                    Dim market As CALNENIX.API.MarketingInfo.IMarketingMarketMaster = _
                        CType(Me.MarketCodeInfo.FindObject("MARKETCODE", Me.MarketCode), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
                    If market Is Nothing Then
                        ' market no longer exists, so it is invalid
                        marketInvalid = True
                    Else
                        ' The market must be active and valid today. ValidFrom can be today or
                        ' earlier. ValidTo must be either DateTime.MinValue, meaning open-ended,
                        ' or strictly after today, so a market with ValidTo equal to today fails.
                        If Not (market.ActiveFlag AndAlso market.ValidFrom <= CALNENIX.[Global].App.ServerDateTime.Date AndAlso (market.ValidTo = DateTime.MinValue OrElse market.ValidTo > CALNENIX.[Global].App.ServerDateTime.Date)) Then
                            ' market should be active and marketing definition should be in the valid date range
                            marketInvalid = True
                        Else
                            marketInvalid = False
                        End If
                        InvalidPropertyValueIssue.Assert(marketInvalid, Me, "market code")
                        ' The flag is cleared after the first Assert, so the Assert at the end
                        ' reflects only the subsystem comparison.
                        marketInvalid = False
                        ' The subsystem is compared only when this run has a subsystem and details
                        ' and the market has details. It must equal the subsystem of the market's
                        ' first detail.
                        If Not Me.Subsystem Is Nothing AndAlso Me.SubsystemString.Length > 0 AndAlso Me.Details.Count > 0 AndAlso market.Details.Count > 0 AndAlso Not marketInvalid Then
                            'Check for subsystem
                            If SubsystemString = market.Details(0).SubsystemString Then
                                marketInvalid = False
                            Else
                                marketInvalid = True
                            End If
                        End If
                    End If
                End If
                InvalidPropertyValueIssue.Assert(marketInvalid, Me, "market code")
            End If

        End Sub

        ''' <summary>
        ''' Returns one more than the highest of the four mailing orders, ignoring phone. For
        ''' example, Email=1 and Label=3 give 4, and all zero gives 1.
        ''' </summary>
        Private Function GetNextPriority() As Integer
            Dim MinOrder As Integer
            If EmailControlOrder > MinOrder Then MinOrder = EmailControlOrder
            If FaxControlOrder > MinOrder Then MinOrder = FaxControlOrder
            If MergeControlOrder > MinOrder Then MinOrder = MergeControlOrder
            If LabelControlOrder > MinOrder Then MinOrder = LabelControlOrder

            GetNextPriority = MinOrder + 1
        End Function

        ''' <summary>
        ''' Renumbers the positive mailing orders to 1, 2, 3 and so on, keeping their relative order
        ''' and skipping zeros. For example, Email=3, Fax=0, Merge=1 and Label=5 become Merge=1,
        ''' Email=2 and Label=3.
        ''' </summary>
        Private Sub subResetPriority()
            Dim dictOrder As New Dictionary(Of String, Integer)(4)
            Dim dictOrderByOrder As Object
            Dim kvPair As KeyValuePair(Of String, Integer)
            Dim intNewOrder As Integer

            intNewOrder = 1

            dictOrder.Add("EmailControlOrder", EmailControlOrder)
            dictOrder.Add("FaxControlOrder", FaxControlOrder)
            dictOrder.Add("MergeControlOrder", MergeControlOrder)
            dictOrder.Add("LabelControlOrder", LabelControlOrder)
            dictOrderByOrder = From pair In dictOrder Order By pair.Value Ascending Select pair

            For Each kvPair In dictOrderByOrder
                If kvPair.Value > 0 Then
                    If GetPropertyValue(kvPair.Key) <> intNewOrder Then
                        ' Values are written through SetPropertyValue with
                        ' ValuePropogationFlags.None rather than through the overridden setters,
                        ' so the collision and sender rules are not reapplied during renumbering.
                        SetPropertyValue(Me.Schema.Item(kvPair.Key.ToString), intNewOrder, ValuePropogationFlags.None)
                    End If
                    intNewOrder = intNewOrder + 1
                End If
            Next
        End Sub

        ''' <summary>
        ''' An empty code leaves EmailMessageTemplate unchanged.
        ''' </summary>
        Private Sub SetEmailBody()
            If Not String.IsNullOrEmpty(EmailMessageCode) Then
                Dim oEmailMessages As CALNENIX.API.MarketingInfo.IMarketingEmailMessages = Nothing
                oEmailMessages = CType(Me.GetCollection(NamespaceEnum.MarketingInfo, "MarketingEmailMessages"), CALNENIX.API.MarketingInfo.IMarketingEmailMessages)
                oEmailMessages.Filter.Add("EmailMessageCode", Me.EmailMessageCode)
                oEmailMessages.Fill()
                If Not oEmailMessages Is Nothing AndAlso oEmailMessages.Count > 0 Then
                    ' Only the first matching message's body is used. If no message matches, the
                    ' existing template is kept.
                    EmailMessageTemplate = oEmailMessages.Item(0).EmailBody
                End If
            End If
        End Sub

        ' Load list and submit batch job
        Public Overrides Function LoadList(ByVal IsProdMode As Boolean, ByVal IsRegenerateList As Boolean, ByVal Application As String, ByVal TRSSendMode As String) As String
            Dim oReportingJobParameters As CALNENIX.API.ReportingInfo.IReportingJobParameters = Nothing
            Dim oReportUserSetup As CALNENIX.API.ReportingInfo.IReportingUserSetup = Nothing
            Dim JobId As String = ""

            ''' First check if multiple jobs are allowed to run concurrently, if not check if already job is active
            ''' Fix - for the issue at customer, when multiple jobs are run concurrently 

            If IsConcurrentRunningAllowed() = False Then
                If JobAlreadyRunning() Then Return JobId
            End If

            ' Generate the setup for job from  TR's default setup
            ' populate the parameters needed to run the batch job
            oUserSetups = CType(Me.GetCollection(NamespaceEnum.ReportingInfo, "ReportingUserSetupList"), CALNENIX.API.ReportingInfo.IReportingUserSetupList)
            With oUserSetups
                .Filter.Add("APPLICATION", Application)
                .Filter.Add("DEFAULTFLAG", "Y")
                .Fill()
            End With
            If oUserSetups Is Nothing OrElse oUserSetups.Count <= 0 Then
                Return JobId
            Else
                ' Parameters are written onto the first setup's parameter objects before that same
                ' setup is submitted, so the new job takes these values.
                CreateJobParameters(IsProdMode, IsRegenerateList, Application, TRSSendMode)
                JobId = SubmitBatchJob(oUserSetups.Item(0))
            End If

            Return JobId

        End Function

        Private Sub CreateJobParameters(ByVal pIsProdMode As Boolean, ByVal pRegenerateList As Boolean, ByVal Application As String, ByVal TRSSendMode As String)

            Dim oUserParameters As CALNENIX.API.ReportingInfo.IReportingUserParameter

            For Each oUserParameters In oUserSetups.Item(0).Parameters
                ' Only application MKT800 has its KEYCODE, TELEMARKET (Y or N) and SEND_MODE
                ' parameters filled; for any other application the setup defaults are left as they
                ' are.
                Select Case Application
                    Case "MKT800"
                        Select Case oUserParameters.ParameterName.ToUpper()
                            Case "KEYCODE"
                                oUserParameters.DefaultValue = Me.KeyCode
                            Case "TELEMARKET"
                                If Me.TelemarketFlag Then
                                    oUserParameters.DefaultValue = "Y"
                                Else
                                    oUserParameters.DefaultValue = "N"
                                End If
                            Case "SEND_MODE"
                                oUserParameters.DefaultValue = TRSSendMode
                        End Select
                End Select
            Next

        End Sub

        Private Function SubmitBatchJob(ByVal oUserSetup As CALNENIX.API.ReportingInfo.IReportingUserSetup) As String
            Dim oExecuteJob As CALNENIX.API.ReportingInfo.IReportingJob = Nothing
            With oUserSetup
                'New Instance of job
                oExecuteJob = .Jobs.CreateJob(.Application, .SetupCode, "NEW", .Description, .JobPriority, .JobQueue.Code, "", CALNENIX.[Global].App.ServerDateTime, 0, Nothing)
                ' The jobs collection is saved before the id is read. An empty string is returned
                ' if no job object came back.
                .Jobs.Save()
                If Not oExecuteJob Is Nothing Then
                    Return oExecuteJob.ReportingJobId.ToString()
                Else
                    Return ""
                End If
            End With
        End Function

        Private Function JobAlreadyRunning() As Boolean
            Dim oJobs As CALNENIX.API.ReportingInfo.IReportingJobs = Nothing
            Dim i As Integer
            Try
                JobAlreadyRunning = False
                oJobs = CType(Me.GetCollection(NamespaceEnum.ReportingInfo, "ReportingJobs"), CALNENIX.API.ReportingInfo.IReportingJobs)
                With oJobs
                    .Filter.Add("APPLICATION", "MKT520")
                    ' Only MKT520 jobs whose status is not one of the listed finished or failed
                    ' states count as running.
                    .Filter.Add("StatusCode", QueryOperatorEnum.NotIn, "('FAILED','COMPLETED','PURGE_REQUEST','PRINT FAILED','PRINT COMPLETE')")
                    .Fill()
                    .Sort("DesiredStartTime", System.ComponentModel.ListSortDirection.Ascending)
                End With
                If Not oJobs Is Nothing AndAlso oJobs.Count > 0 Then
                    For i = 0 To oJobs.Count - 1
                        ' Both differences must be under 1440 minutes, so a job counts when its
                        ' desired start is within one day either side of server time. For example,
                        ' a job set 10 hours ago gives -600 and 600 and counts; one set 30 hours
                        ' ago gives 1800 and does not.
                        If DateAndTime.DateDiff(DateInterval.Minute, CDate(CALNENIX.[Global].App.ServerDateTime), oJobs(i).DesiredStartTime) < 1440 And _
                           DateAndTime.DateDiff(DateInterval.Minute, oJobs(i).DesiredStartTime, CDate(CALNENIX.[Global].App.ServerDateTime)) < 1440 Then
                            Return True
                        End If
                    Next
                End If
            Finally
                ' The collection is disposed whether or not a running job was found.
                oJobs.Dispose()
                oJobs = Nothing
            End Try
        End Function

        Private Function IsConcurrentRunningAllowed() As Boolean
            Dim oApplications As CALNENIX.API.ReportingInfo.IReportingApplications = Nothing

            Try
                oApplications = CType(Me.GetCollection(NamespaceEnum.ReportingInfo, "ReportingApplications"), CALNENIX.API.ReportingInfo.IReportingApplications)

                With oApplications
                    .Filter.Add("APPLICATION", "MKT520")
                    .Fill()
                End With
                ' When MKT520 has no application row, concurrent runs are treated as not allowed,
                ' so LoadList goes on to check for running jobs.
                If Not oApplications Is Nothing AndAlso oApplications.Count > 0 Then
                    Return oApplications(0).AllowConcurrentRunsFlag
                Else
                    Return False
                End If
            Finally
                oApplications.Dispose()
                oApplications = Nothing
            End Try
        End Function
#End Region

    End Class
End Namespace

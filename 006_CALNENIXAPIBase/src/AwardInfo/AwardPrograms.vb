' Extends a generated award-program collection with three jobs: copying one award program into
' another, collecting validation issues, and carrying per-program customer data through
' serialization. CopyAward sets header fields on the target and clears its child collections. It
' then clones each requested section through CloneData, CopyFiles or inline column loops, all of
' which defer to IsColumnToExclude to skip keys, audit columns and underscore-prefixed columns.
' GetObjectData writes a count plus index-suffixed entries, and the serialization constructor
' reads the same keys back in the same index order, so the key names in both places must stay in
' step.
Imports System.Collections.Specialized
Imports System.Data
Imports System.Linq
Imports System.Runtime.Serialization
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.Functions

Namespace AwardInfo

    <Serializable()> _
    Public Class AwardPrograms
        Inherits CALNENIX.API.Generated.AwardInfo.AwardPrograms

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Reads the extra per-item values after MyBase.New has restored the items, so Me.Item(i)
        ''' must already exist for every index below the stored count. Each index i uses keys such
        ''' as "THE_NCMCID" &amp; i, matching what GetObjectData wrote.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Dim Count As Integer = CType(info.GetValue("THE_AWP_CT", GetType(Integer)), Integer)

            If (Count > 0) Then
                For i As Integer = 0 To Count - 1 Step 1

                    Dim iAwardProgram As AwardProgram = CType(Me.Item(i), AwardProgram)
                    iAwardProgram.NewCustomerMasterCustomerId = CType(info.GetValue("THE_NCMCID" & CType(i, String), GetType(String)), String)
                    ' The sub-customer id is stored and read as Integer, the same type
                    ' GetObjectData uses for it.
                    iAwardProgram.NewCustomerSubCustomerId = CType(info.GetValue("THE_NCSCID" & CType(i, String), GetType(Integer)), Integer)
                    iAwardProgram.SetCustomerCollection(CType(info.GetValue("THE_AWP" & CType(i, String), GetType(Customers)), Customers))

                Next
            End If

        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Audit and concurrency columns are never copied between rows, so each cloned row keeps
        ''' the values its own AddNew gave it.
        ''' </summary>
        Private _SystemColumns As String() =
            {
                "MODOPER",
                "MODDATE",
                "ADDOPER",
                "ADDDATE",
                "CONCURRENCY_ID"
            }

        ''' <summary>
        ''' Backing field for the ValidationIssues property, which reassigns it on every read.
        ''' </summary>
        Private _ValidationIssues As IIssuesCollection
#End Region

#Region "Methods"

        ''' <summary>
        ''' Convenience overload: the target receives the source's own AwardProgramId.
        ''' </summary>
        Public Overrides Sub CopyAward(SourceProgram As IAwardProgram, TargetProgram As IAwardProgram, args As NameValueCollection)
            CopyAward(SourceProgram, TargetProgram, args, SourceProgram.AwardProgramId)
        End Sub

        ''' <summary>
        ''' With args Nothing, only identity and header fields are set, ActiveFlag is forced to
        ''' True, and child collections are left untouched. With args supplied, every flag read from
        ''' args must convert to Boolean (for example "True" or "False"), because each one is cast
        ''' with CType.
        ''' </summary>
        Public Overrides Sub CopyAward(SourceProgram As IAwardProgram, TargetProgram As IAwardProgram, args As NameValueCollection, TargetProgramId As Long)

            If (args Is Nothing) Then
                TargetProgram.OrganizationId = SourceProgram.OrganizationId
                TargetProgram.OrganizationUnitId = SourceProgram.OrganizationUnitId
                TargetProgram.ActiveFlag = True
                TargetProgram.AwardProgramId = TargetProgramId
                TargetProgram.WebEnabledFlag = SourceProgram.WebEnabledFlag
                TargetProgram.AwardWinnerTypeCode = SourceProgram.AwardWinnerTypeCode

            Else

                'Target Award Program ID
                TargetProgram.AwardProgramId = TargetProgramId

                '--------------------------------------------------------------------------
                'Make sure that we do not display anything from clones target component
                '--------------------------------------------------------------------------
                TargetProgram.Conditions.RemoveAll()
                TargetProgram.Questions.RemoveAll()
                TargetProgram.Documents.RemoveAll()
                TargetProgram.Sponsors.RemoveAll()
                TargetProgram.Recognitions.RemoveAll()
                TargetProgram.ReviewProcessList.RemoveAll()
                TargetProgram.Links.RemoveAll()
                TargetProgram.Files.RemoveAll()


                ' The target's child collections were already emptied above whatever the flags
                ' say, so an unchecked section leaves the target with no rows for it.
                If (CType(args("CopySetupDetails"), Boolean) = True) Then
                    TargetProgram.OversightCommitteeId = SourceProgram.OversightCommitteeId
                    TargetProgram.OversightCommitteeSubId = SourceProgram.OversightCommitteeSubId
                    TargetProgram.StaffContactId = SourceProgram.StaffContactId
                    TargetProgram.NominationRequiredFlag = SourceProgram.NominationRequiredFlag
                    TargetProgram.CanSelfNominateFlag = SourceProgram.CanSelfNominateFlag
                    TargetProgram.SponsoredAwardFlag = SourceProgram.SponsoredAwardFlag
                    TargetProgram.MaximumNominees = SourceProgram.MaximumNominees
                    TargetProgram.NomineeMustBeMemberFlag = SourceProgram.NomineeMustBeMemberFlag
                    TargetProgram.NomineeValidationStoredProcedure = SourceProgram.NomineeValidationStoredProcedure
                    TargetProgram.PaymentRequiredFlag = SourceProgram.PaymentRequiredFlag
                    TargetProgram.ProductId = SourceProgram.ProductId
                    TargetProgram.UsePointOfContactFlag = SourceProgram.UsePointOfContactFlag
                    TargetProgram.NomineeCanBePreviousWinnerFlag = SourceProgram.NomineeCanBePreviousWinnerFlag
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Define Criteria section of the Award then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyConditions"), Boolean) = True) Then
                    ' The key columns are excluded so the new condition rows keep the identifiers
                    ' assigned by AddNew rather than the source's.
                    Me.CloneData(SourceProgram.Conditions, TargetProgram.Conditions, {"AWARD_ID", "AWARD_CONDITION_ID"})
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Define Nomination Form questions for the Award then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyQuestions"), Boolean) = True) Then
                    Me.CloneData(SourceProgram.Questions, TargetProgram.Questions, {"AWARD_ID", "AWARD_QUESTION_ID"})
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Define Documents for the Award then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyDocuments"), Boolean) = True) Then
                    Me.CloneData(SourceProgram.Documents, TargetProgram.Documents, {"AWARD_ID", "AWARD_DOCUMENT_ID"})
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Recognitions, then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyRecognitions"), Boolean) = True) Then
                    Me.CloneData(SourceProgram.Recognitions, TargetProgram.Recognitions, {"AWARD_ID", "AWARD_RECOGNITION_ID"})
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the sponsors, then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopySponsors"), Boolean) = True) Then
                    Me.CloneData(SourceProgram.Sponsors, TargetProgram.Sponsors, {"AWARD_ID", "AWARD_SPONSOR_ID"})
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the reviewers then get the current reviewers of the award
                '-------------------------------------------------------------------------------------------------------------

                Dim SelectedReviewers As String() = Nothing

                ' The reviewer list is fetched only when reviewers are to be copied and the source
                ' has any. The database function receives the source AwardId and the target's
                ' nomination begin date, which is passed through InvariantDateFormat and quoted.
                ' The comma-separated result is later matched against each reviewer's
                ' AwardReviewerId as text.
                If CType(args("CopyReviewers"), Boolean) = True AndAlso SourceProgram.Reviewers.Count > 0 Then
                    Dim reviewersList As String = AwardCommon.ExecuteSQLAndReturnSingleValue(Of String)(String.Format("select dbo.udf_GetCurrentReviewersForAward({0},{1})", SourceProgram.AwardId, QuoteString(InvariantDateFormat(TargetProgram.NominationBeginDate))))
                    SelectedReviewers = Split(reviewersList, ",")
                End If

                ' File rows also carry resource records, so they go through CopyFiles rather than
                ' CloneData.
                If (CType(args("CopyFiles"), Boolean) = True) AndAlso SourceProgram.Files.Count > 0 Then
                    CopyFiles(SourceProgram, TargetProgram)
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Links, then copy over
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyLinks"), Boolean) = True) AndAlso SourceProgram.Links.Count > 0 Then
                    ' The link key column here is AWD_PROGRAM_LINK_ID, so it is listed explicitly
                    ' alongside AWARD_ID.
                    Me.CloneData(SourceProgram.Links, TargetProgram.Links, {"AWARD_ID", "AWD_PROGRAM_LINK_ID"})

                End If

                '-------------------------------------------------------------------------------------------------------------
                '  If the user has selected to copy the Review Process then copy over (this will also allow copying
                '  over of Reviewers and Questions within the Progress section (if they so choose)
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyReviewProcess"), Boolean) = True) Then
                    ' BEGIN_DATE and END_DATE are excluded because they are shifted below before
                    ' the column copy; copying them from the source row would overwrite the
                    ' shifted values.
                    Dim ReviewProcessFieldsToExclude As String() = {"AWARD_ID", "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID", "BEGIN_DATE", "END_DATE"}
                    Dim ReviewerFieldsToExclude As String() = {"AWARD_ID", "AWARD_REVIEWER_ID", "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID", "REVIEWER_STATUS_CODE"}
                    Dim NewReviewProcess As IAwardProgramAwardReviewProcess
                    For Each RP As IAwardProgramAwardReviewProcess In SourceProgram.ReviewProcessList
                        NewReviewProcess = TargetProgram.ReviewProcessList.AddNew
                        ' Keeps each stage's offset from nomination start. If a stage begins 14
                        ' whole days after the source's nomination begin date, the new stage
                        ' begins 14 days after the target's nomination begin date. The TimeSpan's
                        ' Days value drops any partial day.
                        NewReviewProcess.BeginDate = TargetProgram.NominationBeginDate.AddDays((RP.BeginDate - SourceProgram.NominationBeginDate).Days)
                        ' A Date compared with Nothing is compared with its default value, so the
                        ' end date is shifted only when the source stage has one; otherwise the
                        ' new stage keeps whatever AddNew gave it. The offset here is DateDiff's
                        ' count of day boundaries.
                        If (RP.EndDate <> Nothing) Then
                            NewReviewProcess.EndDate = TargetProgram.NominationBeginDate.AddDays(DateDiff(DateInterval.Day, SourceProgram.NominationBeginDate, RP.EndDate))
                        End If

                        ' Copies all remaining columns by name, so the source and new rows must
                        ' share the same column names.
                        For Each dc As DataColumn In NewReviewProcess.SourceRow.Table.Columns
                            If (IsColumnToExclude(dc.ColumnName.ToUpper, ReviewProcessFieldsToExclude) = False) Then
                                NewReviewProcess.SourceRow(dc.ColumnName) = RP.SourceRow(dc.ColumnName)
                            End If
                        Next

                        If (CType(args("CopyReviewers"), Boolean) = True) Then
                            ' Committee-type stages copy every reviewer. Other stages copy only
                            ' reviewers whose id appears in SelectedReviewers, and none at all
                            ' when that list is Nothing or empty.
                            Dim IsCommittee As Boolean = RP.ReviewerTypeCodeString.ToUpper = "COMMITTEE"
                            For Each iAwardProgramReviewer As IAwardProgramReviewer In RP.Reviewers
                                If Not IsCommittee AndAlso (SelectedReviewers Is Nothing OrElse SelectedReviewers.Count <= 0 OrElse Not SelectedReviewers.Contains(iAwardProgramReviewer.AwardReviewerId.ToString)) Then Continue For

                                Dim NewAwardReviewer As IAwardProgramReviewer = NewReviewProcess.Reviewers.AddNew
                                ' The status is set to INVITED when empty, and
                                ' REVIEWER_STATUS_CODE is in the exclusion list, so the source
                                ' reviewer's status never replaces it.
                                If (String.IsNullOrEmpty(NewAwardReviewer.ReviewerStatusCodeString)) Then
                                    NewAwardReviewer.ReviewerStatusCode.Code = "INVITED"
                                End If
                                For Each Column As DataColumn In NewAwardReviewer.SourceRow.Table.Columns
                                    If (IsColumnToExclude(Column.ColumnName.ToUpper, ReviewerFieldsToExclude) = False) Then
                                        NewAwardReviewer.SourceRow(Column.ColumnName) = iAwardProgramReviewer.SourceRow(Column.ColumnName)
                                    End If
                                Next
                            Next
                        End If

                        'Copy reviewer questions if requested
                        If (CType(args("CopyReviewerQuestions"), Boolean) = True) Then
                            ' Scoring questions are cloned under the new stage, and the stage key
                            ' is excluded so they stay attached to NewReviewProcess rather than to
                            ' the source stage.
                            Me.CloneData(RP.ReviewerQuestions, NewReviewProcess.ReviewerQuestions, {"AWARD_ID", "AWD_PROGRAM_AWARD_SCORING_QUESTION_ID", "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID"})
                        End If

                    Next
                End If

                '-------------------------------------------------------------------------------------------------------------
                'If the user has selected to copy the Web Information section of the Award
                '-------------------------------------------------------------------------------------------------------------
                If (CType(args("CopyWebInfo"), Boolean) = True) Then
                    ' These text fields are assigned directly rather than by row copy, so only
                    ' these five move across.
                    TargetProgram.AwardDescription = SourceProgram.AwardDescription
                    TargetProgram.NominatorDraftInstructions = SourceProgram.NominatorDraftInstructions
                    TargetProgram.NominatorInstructions = SourceProgram.NominatorInstructions
                    TargetProgram.ReviewerInstructions = SourceProgram.ReviewerInstructions
                    TargetProgram.ConditionHeader = SourceProgram.ConditionHeader
                End If

            End If

        End Sub

        ''' <summary>
        ''' For each source item, adds one new target item and copies every column of the new row's
        ''' table by name from the source row, skipping excluded columns. An empty source adds
        ''' nothing. Column names are upper-cased before the exclusion check, so exclusion lists
        ''' must be written in upper case.
        ''' </summary>
        Private Sub CloneData(SourceCollection As IBusinessObjectCollection, TargetCollection As IBusinessObjectCollection, FieldsToExclude As String())
            For Each SI As IBusinessObject In SourceCollection
                Dim TI As IBusinessObject = CType(TargetCollection.AddNew(), IBusinessObject)
                For Each dc As DataColumn In TI.SourceRow.Table.Columns
                    'Skip system and other fields that we should not clone
                    If (IsColumnToExclude(dc.ColumnName.ToUpper, FieldsToExclude) = False) Then
                        TI.SourceRow(dc.ColumnName) = SI.SourceRow(dc.ColumnName)
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Each file needs two copies: its resource record, and then the file row itself.
        ''' RESOURCE_ID is excluded from both, so the new file and its new resource are not tied to
        ''' the source's resource record.
        ''' </summary>
        Private Sub CopyFiles(SourceProgram As IAwardProgram, TargetProgram As IAwardProgram)

            Dim FieldsToExclude As String() = {"AWARD_ID", "AWD_PROGRAM_FILE_ID", "RESOURCE_ID"}
            Dim ResourceExcludeFields As String() = {"RESOURCE_ID", "UPLOAD_ROOT", "SUBFOLDER"}
            For Each I As IAwardProgramFile In SourceProgram.Files
                Dim NewAwardFile As IAwardProgramFile = TargetProgram.Files.AddNew
                ' CopyFrom receives the source resource before the column loop below runs.
                NewAwardFile.ResourceInfo.CopyFrom = I.ResourceInfo

                For Each dc As DataColumn In NewAwardFile.ResourceInfo.SourceRow.Table.Columns
                    ' UPLOAD_ROOT and SUBFOLDER are skipped as well, so the new resource keeps its
                    ' own storage location values.
                    If Not IsColumnToExclude(dc.ColumnName.ToUpper, ResourceExcludeFields) Then
                        NewAwardFile.ResourceInfo.SourceRow(dc.ColumnName) = I.ResourceInfo.SourceRow(dc.ColumnName)
                    End If

                Next

                For Each dc As DataColumn In NewAwardFile.SourceRow.Table.Columns
                    If Not IsColumnToExclude(dc.ColumnName.ToUpper, FieldsToExclude) Then
                        NewAwardFile.SourceRow(dc.ColumnName) = I.SourceRow(dc.ColumnName)
                    End If

                Next
            Next

        End Sub

        ''' <summary>
        ''' Returns True for any column that starts with an underscore, appears in _SystemColumns,
        ''' or appears in the caller's list; a Nothing list checks only the first two. For example,
        ''' "AWARD_ID" is skipped when passed in FieldsToExclude, "MODDATE" is always skipped, and
        ''' any other name is copied.
        ''' </summary>
        Private Function IsColumnToExclude(ColumnName As String, FieldsToExclude As String()) As Boolean
            If ColumnName.StartsWith("_") OrElse StringInArr(ColumnName, _SystemColumns) OrElse
               (FieldsToExclude IsNot Nothing AndAlso StringInArr(ColumnName, FieldsToExclude)) Then
                Return True
            End If
            Return False
        End Function

#End Region

        Public Overrides ReadOnly Property ValidationIssues As IIssuesCollection
            Get
                If _ValidationIssues Is Nothing Then _ValidationIssues = New IssuesCollection
                ' The result starts from the base class's issues, then adds issues from each
                ' program's customer collection.
                _ValidationIssues = MyBase.ValidationIssues
                For Each ap As IAwardProgram In Me.Items
                    If ap.CustomersCollection IsNot Nothing AndAlso ap.CustomersCollection.Count > 0 Then
                        If ap.CustomersCollection.ValidationIssues.Count > 0 Then
                            For Each i As IIssue In ap.CustomersCollection.ValidationIssues
                                ' Information-level customer issues are left out; every other
                                ' severity is added to the returned collection.
                                If i.Severity <> IssueSeverityEnum.Information Then
                                    _ValidationIssues.Add(i)
                                End If
                            Next
                        End If
                    End If
                Next
                Return _ValidationIssues
            End Get
        End Property

        ''' <summary>
        ''' Writes the item count, then three index-suffixed entries per item, in the order and with
        ''' the types the serialization constructor reads back. With two programs, the keys are
        ''' THE_AWP0, THE_NCMCID0, THE_NCSCID0, THE_AWP1, THE_NCMCID1 and THE_NCSCID1.
        ''' </summary>
        Public Overrides Sub GetObjectData(info As SerializationInfo, context As StreamingContext)
            MyBase.GetObjectData(info, context)

            info.AddValue("THE_AWP_CT", Me.Count, GetType(Integer))

            If (Me.Count > 0) Then
                For i As Integer = 0 To Me.Count - 1
                    ' Each program's customer collection is stored with the declared type
                    ' Customers, the same type the constructor passes to SetCustomerCollection.
                    info.AddValue("THE_AWP" & CType(i, String), Me.Item(i).CustomersCollection, GetType(Customers))
                    info.AddValue("THE_NCMCID" & CType(i, String), Me.Item(i).NewCustomerMasterCustomerId, GetType(String))
                    info.AddValue("THE_NCSCID" & CType(i, String), Me.Item(i).NewCustomerSubCustomerId, GetType(Integer))
                Next
            End If
        End Sub


    End Class
End Namespace

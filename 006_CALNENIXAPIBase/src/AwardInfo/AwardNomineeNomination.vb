' Extends the generated nomination record with the nominator-side rules: names, completeness
' checks, fee-driven status changes and status transitions. Nominator names are looked up lazily
' and cached until MasterCustomerId or SubCustomerId changes. Requests to set NominationStatusCode
' are routed to private Set*Status helpers, which pick the actual code from the payment state and
' the required questions and attachments. While a helper writes the code,
' _blnIsChangeNominatorStatusManually is set, and the setter then stores values as given. Setting
' a fee order number moves a payment-pending status to its paid equivalent. Validate checks the
' nominator and duplicates, then puts new records into a draft status.
Imports System.Collections.Specialized
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Common

Namespace AwardInfo
    <Serializable()> Public Class AwardNomineeNomination
        Inherits Global.CALNENIX.API.Generated.AwardInfo.AwardNomineeNomination

        ''' <summary>
        ''' Cached nominator names. Nothing means not yet looked up; an empty string means a lookup
        ''' found nothing, and it is still treated as cached.
        ''' </summary>
        Private _LastFirstName As String
        Private _LabelName As String
        ''' <summary>
        ''' True only while SetCompletedNominationStatus evaluates the two Required*Flag getters. At
        ''' other times those getters return their result without raising the issues.
        ''' </summary>
        Private _raiseRequiredValidationMessage As Boolean
        ''' <summary>
        ''' While True, the NominationStatusCode setter stores values directly instead of
        ''' dispatching them to a status helper. Each helper sets it and clears it around its own
        ''' write.
        ''' </summary>
        Private _blnIsChangeNominatorStatusManually As Boolean

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(Value As String)
                ' The cached names belong to the old customer, so they are cleared only on a real
                ' change and fetched again on the next read.
                If MyBase.MasterCustomerId <> Value Then
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.MasterCustomerId = Value
            End Set
        End Property
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(Value As Integer)
                If MyBase.SubCustomerId <> Value Then
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.SubCustomerId = Value
            End Set
        End Property
        Public Overrides ReadOnly Property DocumentsAttached() As Integer
            Get
                Return Documents.Count
            End Get
        End Property
        Public Overrides ReadOnly Property NominatorLastFirstName() As String
            Get
                ' The first read fills both cached names at once through GetCustomerNames.
                If _LastFirstName Is Nothing Then
                    GetCustomerNames()
                End If
                Return _LastFirstName
            End Get
        End Property
        Public Overrides ReadOnly Property NominatorLabelName() As String
            Get
                If _LabelName Is Nothing Then
                    GetCustomerNames()
                End If
                Return _LabelName
            End Get
        End Property
        Public Overrides ReadOnly Property ResponseDetail() As String
            Get
                If Questions.Count > 0 Then
                    Return "Response Details"
                Else
                    Return "Enter Response"
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property RequiredAttachmentsUploadedFlag() As Boolean
            Get
                ' With no program, or a program that lists no documents, nothing is required and
                ' the check passes without asserting an issue.
                If AwardProgram Is Nothing OrElse AwardProgram.Documents Is Nothing OrElse AwardProgram.Documents.Count = 0 Then
                    Return True
                End If

                Dim totalAttachment As Integer
                Dim programDocuments As New Hashtable()
                Dim DocumentTypeCodeString As String
                For Each document As IAwardProgramDocument In AwardProgram.Documents
                    If document.RequiredFlag Then
                        ' Required rows are grouped by type code plus description, joined with
                        ' "|", so the description is still available for the message. Quantities
                        ' within a group are summed: two required rows of one type with quantities
                        ' 1 and 2 require 3 attachments of that type.
                        DocumentTypeCodeString = String.Format("{0}|{1}", document.DocumentTypeCodeString, document.DocumentTypeCode.Description)
                        If programDocuments.Contains(DocumentTypeCodeString) Then
                            programDocuments(DocumentTypeCodeString) += document.Quantity
                        Else
                            programDocuments(DocumentTypeCodeString) = document.Quantity
                        End If
                    End If
                Next

                Dim Types() As String
                Dim str As New System.Text.StringBuilder()
                For Each type As String In programDocuments.Keys
                    Types = type.Split("|")
                    ' Counts the nominee's attached documents whose DocumentTypeCode matches the
                    ' type code taken from the first part of the key.
                    totalAttachment = Documents.FindAll("DocumentTypeCode", Types(0)).Length
                    ' For example, 3 required and 2 attached adds "Minimum 3 attachments are
                    ' required..." to the message. Exactly 1 required uses the singular wording.
                    If (totalAttachment < programDocuments(type)) Then
                        If programDocuments(type) = 1 Then
                            str.AppendFormat("Minimum {0} attachment is required for type '{1}'.{2}", programDocuments(type), Types(1), System.Environment.NewLine)
                        Else
                            str.AppendFormat("Minimum {0} attachments are required for type '{1}'.{2}", programDocuments(type), Types(1), System.Environment.NewLine)
                        End If
                    End If
                Next

                'assert issue if documents not uploaded and validation message button is click by the user
                InvalidDocumentAttachedIssue.Assert(str.Length > 0 AndAlso _raiseRequiredValidationMessage, Me, str.ToString())
                ' Returns True only when no type produced a shortfall message.
                Return str.Length <= 0
            End Get
        End Property
        Public Overrides ReadOnly Property RequiredResponsesProvidedFlag() As Boolean
            Get
                ' A program with no questions has nothing required, so the check passes.
                If AwardProgram Is Nothing OrElse AwardProgram.Questions Is Nothing OrElse AwardProgram.Questions.Count = 0 Then
                    Return True
                End If
                Dim allResponseProvided As Boolean = True
                For Each progQuestion As IAwardProgramQuestion In AwardProgram.Questions
                    If progQuestion.ResponseRequiredFlag Then
                        ' Nominee answers are matched to a program question by
                        ' AwardNominationQuestionId equal to the program's AwardQuestionId. No
                        ' matching row counts as unanswered.
                        Dim nomineeQuestions() As IBusinessObject = Questions.FindAll("AwardNominationQuestionId", progQuestion.AwardQuestionId)
                        If nomineeQuestions.Length = 0 Then
                            allResponseProvided = False
                            Exit For
                        Else
                            ' A row counts as answered if it has any of these: non-blank response
                            ' text, a response subcode, or a ResponseDate other than
                            ' Date.MinValue. One answered row among the matches satisfies the
                            ' question.
                            allResponseProvided = False
                            Dim question As IAwardNomineeQuestion
                            For Each obj As IBusinessObject In nomineeQuestions
                                question = obj
                                If String.IsNullOrWhiteSpace(question.Response) AndAlso String.IsNullOrEmpty(question.ResponseSubcode) AndAlso question.ResponseDate = Date.MinValue Then
                                    Continue For
                                Else
                                    allResponseProvided = True
                                    Exit For
                                End If
                            Next
                            ' The loop stops at the first required question with no answer,
                            ' leaving the result False.
                            If Not allResponseProvided Then
                                Exit For
                            End If
                        End If
                    End If
                Next

                'assert issue if required responses not provided and validation message button is click by the user
                RequiredNominatorQuestionIssue.Assert(Not allResponseProvided AndAlso _raiseRequiredValidationMessage, Me)
                Return allResponseProvided
            End Get
        End Property
        Public Overrides ReadOnly Property UploadFilePrefix() As String
            Get
                ' Builds the prefix as award code, "_", nominator last-first name, "_", then
                ' strips special characters. It is empty when either the nominator or the program
                ' is missing.
                If Me.NominatedBy IsNot Nothing AndAlso AwardProgram IsNot Nothing Then
                    Return AwardCommon.RemoveSpecialCharacters(AwardProgram.AwardCode & "_" & NominatedBy.LastFirstName & "_")
                Else : Return String.Empty
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property OrderNumberOrderLineNumberString() As String
            Get
                If String.IsNullOrEmpty(NominationFeeOrderNumber) Then
                    Return ""
                Else
                    Return String.Concat(NominationFeeOrderNumber.ToString(), "-", NominationFeeOrderLineNumber.ToString().PadLeft(3, "0"c))
                End If
            End Get
        End Property

        Public Overrides Property NominationFeeOrderNumber() As String
            Get
                Return MyBase.NominationFeeOrderNumber
            End Get
            Set(value As String)
                ' The value is stored only when the program requires payment and the value
                ' differs; otherwise it is discarded. The change notification is raised in either
                ' case. AwardProgram must be set before this setter is used.
                If AwardProgram.PaymentRequiredFlag AndAlso MyBase.NominationFeeOrderNumber <> value Then
                    MyBase.NominationFeeOrderNumber = value
                    SetPaidNominationStatus()
                End If
                Me.NotifyPropertyChanged("NominationFeeOrderNumber")
            End Set
        End Property

        Public Overrides Property NominationFeeOrderLineNumber() As Integer
            Get
                Return MyBase.NominationFeeOrderLineNumber
            End Get
            Set(value As Integer)
                ' Mirrors the order-number setter: it stores the value only for paid programs, and
                ' a stored change may promote a pending status.
                If AwardProgram.PaymentRequiredFlag AndAlso MyBase.NominationFeeOrderLineNumber <> value Then
                    MyBase.NominationFeeOrderLineNumber = value
                    SetPaidNominationStatus()
                End If
                Me.NotifyPropertyChanged("NominationFeeOrderLineNumber")
            End Set
        End Property

        Public Overrides Property NominationStatusCode() As ICode
            Get
                Return MyBase.NominationStatusCode
            End Get
            Set(value As ICode)
                ' Outside a helper's window, the incoming ICode object itself is never stored. Its
                ' Code is only used to pick a helper, which writes onto the existing
                ' NominationStatusCode. A code equal to the current one, or one not listed below,
                ' changes nothing. The value must not be Nothing here.
                If (_blnIsChangeNominatorStatusManually = True) Then
                    MyBase.NominationStatusCode = value
                ElseIf Not String.Equals(value.Code, MyBase.NominationStatusCodeString) Then
                    Select Case value.Code
                        ' Both draft codes lead to the same helper, which decides the pending
                        ' variant itself. A request for "DRAFT" on a paid program with no order
                        ' number therefore ends as "DRAFT_PAYMENT_PENDING".
                        Case "DRAFT", "DRAFT_PAYMENT_PENDING"
                            SetDraftNominationStatus()
                        Case "SUBMITTED", "COMPLETED_PYMT_PENDING"
                            SetCompletedNominationStatus()
                        Case "CANCELLED"
                            SetCancelledNominationStatus()
                        Case "DECLINED"
                            SetDeclinedNominationStatus()
                        Case "IN_REVIEW"
                            SetInReviewNominationStatus()
                    End Select
                End If
            End Set
        End Property

        Public Overrides Sub AddDefaultQuestions()
            ' Runs only while the nomination has no questions, so repeated calls do not add
            ' duplicates. It adds one blank answer row per program question, whether or not a
            ' response is required.
            If AwardProgram IsNot Nothing AndAlso Questions.Count = 0 Then
                For Each question As IAwardProgramQuestion In AwardProgram.Questions
                    With Questions.AddNew
                        .AwardNominationQuestionId = question.AwardQuestionId
                    End With
                Next
            End If
        End Sub
        Public Overrides Sub AddDefaultAttachments(ByVal CopyRequiredOnly As Boolean)
            If AwardProgram IsNot Nothing AndAlso Documents.Count = 0 Then
                For Each progDocument As IAwardProgramDocument In AwardProgram.Documents
                    ' With CopyRequiredOnly False, every program document is copied; with True,
                    ' only the required ones are copied.
                    If Not CopyRequiredOnly OrElse progDocument.RequiredFlag Then
                        ' Adds one placeholder row per unit of Quantity; a quantity of 2 gives two
                        ' rows and 0 gives none. These rows count toward DocumentsAttached.
                        For i As Integer = 0 To progDocument.Quantity - 1
                            With Documents.AddNew
                                .AwardDocumentId = progDocument.AwardDocumentId
                                .DocumentTypeCode = progDocument.DocumentTypeCode
                            End With
                        Next
                    End If
                Next
            End If
        End Sub
        Public Overrides Sub Validate()
            MyBase.Validate()

            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "Nominator", Me.IsNewObjectFlag)
            ' Raises the issue when the program disallows self-nomination and the nominator's
            ' master and sub customer ids both equal the nominee's.
            InvalidNominatorIssue.Assert(Not AwardProgram.CanSelfNominateFlag AndAlso StringsEqual(MasterCustomerId, Nominee.MasterCustomerId) AndAlso SubCustomerId = Nominee.SubCustomerId, Me)

            ' After the duplicate check, a new record is always reset to a draft status, whatever
            ' status was requested before validation.
            If Me.IsNewObjectFlag Then
                DuplicateRecordIssue.Assert(IsDuplicateRecord(), Me, "Nominator", "A nominator may only submit one nomination for any nominee for the award.")
                SetDraftNominationStatus()

            End If
        End Sub

        Private Sub GetCustomerNames()
            ' Uses the loaded NominatedBy child when it is filled, which avoids a lookup.
            If ((Me.Children("NominatedBy") IsNot Nothing) AndAlso (Me.Children("NominatedBy").IsFilled = True)) Then
                _LastFirstName = Me.NominatedBy.LastFirstName
                _LabelName = Me.NominatedBy.LabelName
            Else
                Dim ColumnList As New List(Of String)
                ColumnList.Add("LAST_FIRST_NAME")
                ColumnList.Add("LABEL_NAME")
                ' Results come back in ColumnList order, so index 0 is the last-first name and
                ' index 1 is the label name.
                Dim SearchResult As List(Of String) = AwardCommon.GetCustomerInfo(MasterCustomerId, SubCustomerId, ColumnList)
                If SearchResult IsNot Nothing Then
                    _LastFirstName = SearchResult(0)
                    _LabelName = SearchResult(1)
                Else
                    ' Empty strings are cached on a failed lookup, so later reads do not query
                    ' again.
                    _LastFirstName = String.Empty
                    _LabelName = String.Empty
                End If
            End If
        End Sub
        Private Function IsDuplicateRecord() As Boolean
            ' With no MasterCustomerId there is nothing to compare, so the record is not a
            ' duplicate.
            If Not String.IsNullOrEmpty(Me.MasterCustomerId) Then
                ' A saved record whose customer ids are unchanged is not checked again.
                If (Not Me.IsNewObjectFlag) AndAlso (Not Me.IsPropertyValueChanged("MasterCustomerId") AndAlso Not Me.IsPropertyValueChanged("SubCustomerId")) Then
                    Return False
                Else
                    If Me.Container IsNot Nothing AndAlso Me.Container.Count > 1 Then
                        Dim NominationCollection As IAwardNomineeNominations = Me.Container
                        Dim SearchList As ListDictionary = New ListDictionary()
                        SearchList.Add("AwardId", AwardId)
                        SearchList.Add("AwardNomineeId", AwardNomineeId)
                        SearchList.Add("MasterCustomerId", MasterCustomerId)
                        SearchList.Add("SubCustomerId", SubCustomerId)
                        ' The search matches on award, nominee and both customer ids. More than
                        ' one match is required, because one match can be this record itself.
                        If NominationCollection.FindAll(SearchList).Length > 1 Then
                            Return True
                        End If
                    End If
                End If

                Dim WhereList As Hashtable
                WhereList = New Hashtable()
                WhereList.Add("AWARD_ID", AwardId)
                WhereList.Add("AWARD_NOMINEE_ID", AwardNomineeId)
                WhereList.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
                WhereList.Add("SUB_CUSTOMER_ID", SubCustomerId)

                ' If the in-memory check finds nothing, the same four keys are checked against the
                ' stored AWD_NOMINEE_NOMINATION rows.
                Return AwardCommon.IsRecordExist("AWD_NOMINEE_NOMINATION", WhereList, Nothing)
            End If
            Return False
        End Function

        'Method added to change Nomination status to Paid
        Private Sub SetPaidNominationStatus()
            Dim IsPaymentRequired As Boolean = Me.AwardProgram.PaymentRequiredFlag
            Dim IsOrderNumberEmpty As Boolean = String.IsNullOrEmpty(NominationFeeOrderNumber)

            ' Only the two pending statuses change: "DRAFT_PAYMENT_PENDING" becomes "DRAFT" and
            ' "COMPLETED_PYMT_PENDING" becomes "SUBMITTED". Every other status is left as is.
            If IsPaymentRequired AndAlso Not IsOrderNumberEmpty Then
                _blnIsChangeNominatorStatusManually = True
                ' Property-change notifications are suppressed while the code is written, then
                ' turned back on.
                Me.DisableNotifyPropertyChange = True
                If String.Equals(NominationStatusCodeString, "DRAFT_PAYMENT_PENDING") Then
                    NominationStatusCode.Code = "DRAFT"
                ElseIf String.Equals(NominationStatusCodeString, "COMPLETED_PYMT_PENDING") Then
                    NominationStatusCode.Code = "SUBMITTED"
                End If
                _blnIsChangeNominatorStatusManually = False
                Me.DisableNotifyPropertyChange = False
            End If
        End Sub

        Private Sub SetDraftNominationStatus()
            _blnIsChangeNominatorStatusManually = True
            Me.DisableNotifyPropertyChange = True
            Dim IsPaymentRequired As Boolean = Me.AwardProgram.PaymentRequiredFlag
            Dim IsOrderNumberEmpty As Boolean = String.IsNullOrEmpty(NominationFeeOrderNumber)
            ' "DRAFT_PAYMENT_PENDING" is used only when the program requires payment and no fee
            ' order number is recorded; every other case gives "DRAFT".
            If (IsPaymentRequired AndAlso IsOrderNumberEmpty) Then
                NominationStatusCode.Code = "DRAFT_PAYMENT_PENDING"
            Else
                NominationStatusCode.Code = "DRAFT"
            End If
            _blnIsChangeNominatorStatusManually = False
            Me.DisableNotifyPropertyChange = False
        End Sub
        Private Sub SetCompletedNominationStatus()
            'assert issue required for nominator - check required questions and attachments responded/provided or nots
            InvalidDocumentAttachedIssue.Assert(False, Me, "")
            RequiredNominatorQuestionIssue.Assert(False, Me)

            'Check all required attachments uploaded and required questions responses answered (throws issue if required responses not provided)
            _raiseRequiredValidationMessage = True
            ' Uses And rather than AndAlso so both getters run. A nomination missing both answers
            ' and attachments then gets both issues at once.
            Dim IsAllowCompleted As Boolean = Me.RequiredResponsesProvidedFlag() And Me.RequiredAttachmentsUploadedFlag()
            _raiseRequiredValidationMessage = False

            ' If anything required is missing, the status and NominationDate stay unchanged.
            If Not IsAllowCompleted Then
                Exit Sub
            End If

            _blnIsChangeNominatorStatusManually = True
            Me.DisableNotifyPropertyChange = True

            Dim IsPaymentRequired As Boolean = Me.AwardProgram.PaymentRequiredFlag
            Dim IsOrderNumberEmpty As Boolean = String.IsNullOrEmpty(NominationFeeOrderNumber)

            ' Completion follows the same payment split as draft: "COMPLETED_PYMT_PENDING" when
            ' payment is required with no order number, otherwise "SUBMITTED".
            If IsPaymentRequired AndAlso IsOrderNumberEmpty Then
                NominationStatusCode.Code = "COMPLETED_PYMT_PENDING"
            Else
                NominationStatusCode.Code = "SUBMITTED"
            End If

            _blnIsChangeNominatorStatusManually = False
            Me.DisableNotifyPropertyChange = False
            ' Records the date part of the server time, and only when completion succeeds.
            NominationDate = [Global].ServerDateTime.Date
        End Sub
        Private Sub SetCancelledNominationStatus()
            _blnIsChangeNominatorStatusManually = True
            Me.DisableNotifyPropertyChange = True

            ' Cancelling applies from any current status and stamps today's server date.
            NominationStatusCode.Code = "CANCELLED"
            NominationDate = [Global].ServerDateTime.Date

            _blnIsChangeNominatorStatusManually = False
            Me.DisableNotifyPropertyChange = False
        End Sub
        Private Sub SetDeclinedNominationStatus()
            _blnIsChangeNominatorStatusManually = True
            Me.DisableNotifyPropertyChange = True

            ' Declining applies from any current status and stamps today's server date.
            NominationStatusCode.Code = "DECLINED"
            NominationDate = [Global].ServerDateTime.Date

            _blnIsChangeNominatorStatusManually = False
            Me.DisableNotifyPropertyChange = False
        End Sub
        Private Sub SetInReviewNominationStatus()
            _blnIsChangeNominatorStatusManually = True
            Me.DisableNotifyPropertyChange = True

            ' Review can start only from "SUBMITTED"; from any other status the request is
            ' ignored.
            If String.Equals(NominationStatusCodeString, "SUBMITTED") Then
                NominationStatusCode.Code = "IN_REVIEW"
            End If

            _blnIsChangeNominatorStatusManually = False
            Me.DisableNotifyPropertyChange = False
        End Sub
    End Class

End Namespace

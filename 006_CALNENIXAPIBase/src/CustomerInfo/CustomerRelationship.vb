' Extends the generated customer relationship record with business rules for one customer's link
' to another. Property setters check the relationship type, relationship code and reciprocal code
' against the lists allowed for the customer's record type. When a new value is rejected they put
' the previous code back, and they default the primary contact, primary employer and reciprocal
' values. Validate adds date, self-link, duplicate-relationship, duplicate-primary and
' corporate-parent checks; some raise issues the user answers, and each answer is acted on when
' Validate runs again. The answers leave state in private fields that GetCommands and the
' duplicate query read later, so Validate must run before GetCommands for those choices to reach
' the database. GetCommands emits insert or update requests, keeps the partner row of the pair in
' step, and clears primary flags on the customer's other rows.
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace CustomerInfo

    ''' <summary>
    ''' Relationships are kept as pairs of rows, one per customer, linked through ReciprocalId;
    ''' several members below read or write the partner row as well as this one.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerRelationship
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerRelationship

#Region "Construction"

        ''' <summary>
        ''' Deserialization constructor; it only forwards the stored state to the generated base, so
        ''' the private fields declared in this class start at their declared initial values.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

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

#End Region ' Construction

#Region "Properties"

        ''' <summary>
        ''' Set True by IsPrimaryContactDuplicate on a YesToAll answer and False on a Yes answer;
        ''' when True, GetUpdateCommandToRemovePrimaryFlagSetting also end-dates the other primary
        ''' contact rows to the day before this BeginDate.
        ''' </summary>
        Private _SetRelationshipEndDate As Boolean = False

        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.MasterCustomerId = value
                ' Dropping the cached list makes RelationshipTypeFilteredList rebuild it for the
                ' new owner's record type the next time it is read.
                _oRelationshipTypeFilteredList = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Id of the other relationship that primary-employer handling last end-dated in memory,
        ''' whose new dates are not yet saved; IsDuplicateRelationExist leaves that row out of its
        ''' count as well. Zero means no such row.
        ''' </summary>
        Private _lngUpdatedRelationshipId As Long = 0
        Public Overrides Property RelationshipType As CALNENIX.API.Core.ICode
            Get
                Return MyBase.RelationshipType
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                ' The old code is kept so a rejected type can be written back; assigning the same
                ' code again skips everything below, so the defaults are not re-applied.
                Dim strCurrentCode As String = RelationshipTypeString
                If strCurrentCode <> value.Code Then
                    MyBase.RelationshipType = value

                    ' A blank code is accepted as is. A non-blank code not allowed for this
                    ' customer's record type has the previous code written back onto the stored
                    ' code object, yet the follow-up steps below still run.
                    If value.Code.Trim <> "" AndAlso IsRelationshipTypeValid() = False Then
                        MyBase.RelationshipType.Code = strCurrentCode
                    End If

                    If Not RelationshipCode Is Nothing Then
                        ' A relationship code missing from its list (no code object, or an empty
                        ' code) is replaced with a blank code; that assignment goes through the
                        ' RelationshipCode setter, which with a blank code also blanks the
                        ' reciprocal code.
                        If RelationshipCode.List(RelationshipCodeString).ToCodeObject Is Nothing OrElse
                        RelationshipCode.List(RelationshipCodeString).Code.Length = 0 Then

                            RelationshipCode = New CALNENIX.API.Core.Code("")
                        End If
                    End If

                    ' After a real type change the primary contact flag is recomputed first, then
                    ' the primary employer flag.
                    DefaultContactInfo()

                    DefaultEmploymentInfo()
                End If

            End Set
        End Property

        ''' <summary>
        ''' Auto-created entries always pass. Otherwise the type must exist in AllRelationshipTypes
        ''' and its ForRecordType must contain this customer's record type; with no Customer the
        ''' record type is empty and the check fails.
        ''' </summary>
        Private Function IsRelationshipTypeValid() As Boolean
            If IsEntryAutoCreated Then Return True
            Dim iCustomerRelationshipType As API.CustomerInfo.ICustomerRelationshipType
            With AllRelationshipTypes
                iCustomerRelationshipType = .FindObject("RelationshipType", RelationshipTypeString)
                If Not iCustomerRelationshipType Is Nothing AndAlso
                    Me.CustomerRecordType <> "" AndAlso iCustomerRelationshipType.ForRecordType.IndexOf(Me.CustomerRecordType) > -1 Then
                    Return True
                End If
            End With
            Return False
        End Function

        ''' <summary>
        ''' For a Contact type, this customer's Contact relationships are loaded with Fill and this
        ''' one becomes primary only when none are found. For any other type the flag ends up False.
        ''' Auto-created entries keep whatever flag they already have.
        ''' </summary>
        Protected Overridable Sub DefaultContactInfo()
            If IsEntryAutoCreated Then Exit Sub
            Dim blnDefaultAsPrimaryContact As Boolean
            If Me.RelationshipTypeString = "Contact" Then
                With Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationships")
                    .Filter.Add("MasterCustomerID", Enumerations.QueryOperatorEnum.Equal, Me.MasterCustomerId)
                    .Filter.Add("SubCustomerID", Enumerations.QueryOperatorEnum.Equal, Me.SubCustomerId.ToString)
                    .Filter.Add("CustomerRelationshipType", Enumerations.QueryOperatorEnum.Equal, "Contact")
                    .Fill()
                    ' An empty result means this is the customer's first Contact relationship, so
                    ' it becomes the primary one.
                    blnDefaultAsPrimaryContact = .Count = 0
                End With
            End If
            Me.PrimaryContactFlag = blnDefaultAsPrimaryContact
        End Sub

        ''' <summary>
        ''' Auto-created entries keep their flag; for the rest the flag is worked out below.
        ''' </summary>
        Protected Overridable Sub DefaultEmploymentInfo()
            If IsEntryAutoCreated Then Exit Sub
            ' False when the type is not employment based. It is also False when the affiliate
            ' manager created the relationship, unless the ExistingCustomerNewEmployerRule
            ' parameter equals END ignoring case. Example: employment type, created by the
            ' affiliate manager, rule END gives 1 (True); the same with any other rule gives 0
            ' (False); not created by the affiliate manager gives True. The 0 or 1 converts to the
            ' Boolean flag.
            Me.PrimaryEmployerFlag = If(Me.IsRelationshipTypeEmploymentBased = False OrElse
                (IsRelationshipCreatedByAffiliateManager AndAlso Not (IsRelationshipCreatedByAffiliateManager AndAlso String.Equals(App.ApplicationRuntimeParameters.ExistingCustomerNewEmployerRule, "END", StringComparison.InvariantCultureIgnoreCase))), 0, 1)
        End Sub

        ''' <summary>
        ''' Cached list of relationship types for the owning customer's record type; cleared by the
        ''' MasterCustomerId setter.
        ''' </summary>
        Private _oRelationshipTypeFilteredList As CALNENIX.API.Core.CustomerRelationshipTypeList = Nothing
        Public Overrides ReadOnly Property RelationshipTypeFilteredList As CALNENIX.API.Core.ICodeList
            Get
                ' The list is built only once a Customer is available. Until then the property
                ' returns Nothing, and RelationshipTypeDescription falls back to the raw type
                ' code.
                If _oRelationshipTypeFilteredList Is Nothing AndAlso Not Me.Customer Is Nothing Then

                    _oRelationshipTypeFilteredList =
                        New CALNENIX.API.Core.CustomerRelationshipTypeList(Nothing, "", Me.Customer.RecordType)
                End If
                If _oRelationshipTypeFilteredList Is Nothing Then Return Nothing
                Return _oRelationshipTypeFilteredList.List
            End Get
        End Property

        Public Overrides Property RelationshipCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.RelationshipCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                ' The previous code is kept so that an invalid value can be written back.
                Dim strCurrentCode As String = RelationshipCodeString
                MyBase.RelationshipCode = value

                ' A non-blank code is checked against RelationshipCodes and reverted if not found.
                ' A valid code keeps the reciprocal code only if the two still form an allowed
                ' pair; otherwise the reciprocal becomes the single default from
                ' GetDefaultReciprocalCode, or blank. A blank relationship code blanks the
                ' reciprocal.
                If value.Code.Trim <> "" Then
                    If IsRelationshipCodeValid() = False Then
                        MyBase.RelationshipCode.Code = strCurrentCode
                    Else
                        If ReciprocalCodeString.Length = 0 OrElse (ReciprocalCodeString.Length > 0 AndAlso IsReciprocalCodeValid() = False) Then
                            ' The reciprocal code is written through the base object's Code, so
                            ' the ReciprocalCode setter's validation and issue assertion do not
                            ' run here.
                            MyBase.ReciprocalCode.Code = GetDefaultReciprocalCode()
                        End If
                    End If
                Else
                    MyBase.ReciprocalCode.Code = ""
                End If

            End Set
        End Property

        Public Overrides ReadOnly Property RelationshipTypeDescription() As String
            Get
                Dim strNewDescription As String = String.Empty
                ' With no filtered list (no Customer yet), the raw type code is returned.
                If RelationshipTypeFilteredList Is Nothing Then Return RelationshipTypeString
                ' A non-empty code whose list entry has no description shows the code itself;
                ' otherwise the description from the list is returned.
                If RelationshipTypeString.Length > 0 AndAlso
                    String.IsNullOrEmpty(RelationshipTypeFilteredList(RelationshipTypeString).Description) Then
                    strNewDescription = RelationshipTypeString
                Else
                    strNewDescription = RelationshipTypeFilteredList(RelationshipTypeString).Description
                End If
                Return strNewDescription
            End Get

        End Property

        ''' <summary>
        ''' Exact string match against each RelationshipCode in RelationshipCodes; auto-created
        ''' entries always pass.
        ''' </summary>
        Private Function IsRelationshipCodeValid() As Boolean
            If IsEntryAutoCreated Then Return True
            For Each oCustomerRelationshipCode As API.CustomerInfo.ICustomerRelationshipCode In RelationshipCodes
                If oCustomerRelationshipCode.RelationshipCode = RelationshipCodeString Then Return True
            Next
            Return False
        End Function

        Public Overrides Property ReciprocalCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ReciprocalCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Dim blnRecipCodeError As Boolean = False
                ' The current reciprocal code is kept so a rejected value can be written back.
                Dim strCurrReciprocalCode As String = ReciprocalCodeString
                MyBase.ReciprocalCode = value

                ' A non-blank value whose pairing with the current relationship code is not
                ' allowed is rejected, and the old reciprocal code is restored on the stored code
                ' object.
                If value.Code.Trim <> "" AndAlso IsReciprocalCodeValid() = False Then
                    MyBase.ReciprocalCode.Code = strCurrReciprocalCode
                    blnRecipCodeError = True
                End If

                ' The issue is asserted on every set, with its condition True only when the value
                ' was rejected.
                ValidationIssues.Assert(blnRecipCodeError, New Core.Validation.InvalidPropertyValue(Me, "ReciprocalCode"))

            End Set
        End Property

        Public Overrides ReadOnly Property ReciprocalCodeDescription() As String
            Get
                Dim strNewDescription As String = String.Empty
                ' Same fallback as RelationshipTypeDescription, but looked up in the reciprocal
                ' code's own list, with no check for a missing list.
                If ReciprocalCodeString.Length > 0 AndAlso
                    String.IsNullOrEmpty(ReciprocalCode.List(ReciprocalCodeString).Description) Then
                    strNewDescription = ReciprocalCodeString
                Else
                    strNewDescription = ReciprocalCode.List(ReciprocalCodeString).Description
                End If
                Return strNewDescription
            End Get

        End Property

        ''' <summary>
        ''' Valid only if some entry in RelationshipCodes has both the current relationship code and
        ''' the current reciprocal code, compared with Utilities.StringsEqual; auto-created entries
        ''' always pass.
        ''' </summary>
        Private Function IsReciprocalCodeValid() As Boolean
            If IsEntryAutoCreated Then Return True
            For Each oCustomerRelationshipCode As API.CustomerInfo.ICustomerRelationshipCode In RelationshipCodes
                If Utilities.StringsEqual(oCustomerRelationshipCode.RelationshipCode, RelationshipCodeString, True) AndAlso
                Utilities.StringsEqual(oCustomerRelationshipCode.ReciprocalCode, ReciprocalCodeString, True) Then

                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Asks CustomerReciprocalCode for the reciprocal codes allowed for the current type and
        ''' relationship code, and returns one only when exactly one exists; zero or several
        ''' candidates give an empty string.
        ''' </summary>
        Private Function GetDefaultReciprocalCode() As String
            Dim strReciprocalCode As String = String.Empty
            Dim oReciprocalCode As Core.CustomerReciprocalCode

            oReciprocalCode = New Core.CustomerReciprocalCode(Nothing, "", RelationshipTypeString,
                                                             RelationshipCodeString)

            If oReciprocalCode.List.Count = 1 Then
                strReciprocalCode = oReciprocalCode.List(0).Code
            End If

            Return strReciprocalCode
        End Function


        ''' <summary>
        ''' Empty when no Customer is attached, which makes the record-type checks in
        ''' IsRelationshipTypeValid and IsRelationshipTypeEmploymentBased fail.
        ''' </summary>
        Public Overrides ReadOnly Property CustomerRecordType As String
            Get
                If Not Me.Customer Is Nothing Then
                    Return Me.Customer.RecordType
                End If
                Return ""
            End Get
        End Property

        Public Overrides Property ReciprocalId As Long
            Get
                Return MyBase.ReciprocalId
            End Get

            Set(value As Long)
                ' Lowering the minimum to -1 lets the -1 placeholder assigned by NewKey pass the
                ' range check. The minimum is changed on the schema's ReciprocalId property info
                ' each time the id is set.
                DirectCast(Me.Schema.ValueProperties.Item("ReciprocalId"), ILongValuePropertyInfo).MinValue = -1  ' -1 means that Reciprocal relationship is not added yet
                MyBase.ReciprocalId = value
            End Set
        End Property

        Public Overrides Property RelatedMasterCustomerId As String
            Get
                Return MyBase.RelatedMasterCustomerId
            End Get
            Set(value As String)
                ' The current related sub-customer id is kept, and RelatedName is refreshed
                ' through SetRelatedCustomerID.
                SetRelatedCustomerID(value, RelatedSubCustomerId)
            End Set
        End Property

        ''' <summary>
        ''' Writes both related ids, then sets RelatedName. A blank master id clears the name;
        ''' otherwise the name comes from RelatedCustomer.LastFirstName. If RelatedCustomer cannot
        ''' be resolved, the ids stay set and RelatedName keeps its old value.
        ''' </summary>
        Private Sub SetRelatedCustomerID(ByVal pstrMasterCustomerID As String, Optional ByVal pintSubCustomerID As Integer = 0)
            Dim blnRemoveIssue As Boolean = False
            Dim strOldRelatedMasterCustomerId = MyBase.RelatedMasterCustomerId
            Dim intOldRelatedSubCustomerId = MyBase.RelatedSubCustomerId
            MyBase.RelatedMasterCustomerId = pstrMasterCustomerID
            MyBase.RelatedSubCustomerId = pintSubCustomerID
            If MyBase.RelatedMasterCustomerId = "" Then
                Me.RelatedName = ""
            Else
                If Me.RelatedCustomer Is Nothing Then
                    Exit Sub
                End If

                Me.RelatedName = Me.RelatedCustomer.LastFirstName

            End If
            If blnRemoveIssue Then
                MyBase.RelatedMasterCustomerId = strOldRelatedMasterCustomerId
                MyBase.RelatedSubCustomerId = intOldRelatedSubCustomerId
            End If
        End Sub

        ''' <summary>
        ''' Same checks as IsRelationshipTypeValid plus the type's EmploymentFlag; auto-created
        ''' entries count as employment based.
        ''' </summary>
        Private Function IsRelationshipTypeEmploymentBased() As Boolean
            If IsEntryAutoCreated Then Return True
            Dim iCustomerRelationshipType As API.CustomerInfo.ICustomerRelationshipType
            With AllRelationshipTypes
                iCustomerRelationshipType = .FindObject("RelationshipType", RelationshipTypeString)
                If Not iCustomerRelationshipType Is Nothing AndAlso
                    Me.CustomerRecordType <> "" AndAlso iCustomerRelationshipType.ForRecordType.IndexOf(Me.CustomerRecordType) > -1 AndAlso
                    iCustomerRelationshipType.EmploymentFlag Then
                    Return True
                End If
            End With
            Return False
        End Function

        ''' <summary>
        ''' Set when a primary-employer answer arrives while this record has no customer parent.
        ''' GetCommands then adds the SQL that clears the other primary employer flags, and resets
        ''' this field.
        ''' </summary>
        Private _IsPrimaryEmployerCommandRequired As Boolean
        ''' <summary>
        ''' End date chosen for the other primary employer rows (the day before BeginDate on an Ok
        ''' answer). GetUpdateCommandToRemovePrimaryFlagSetting reads it and resets it; Nothing
        ''' means no end date is applied.
        ''' </summary>
        Private _PrimaryEmployementEndDate As Date

#End Region ' Properties

#Region "Validation"

        ''' <summary>
        ''' Resets the pending SQL state, then looks for another active primary employer. An
        ''' individual (record type I) checks its own relationships; a corporate record (C) checks
        ''' the related customer's relationships; any other record type raises nothing. Either tuple
        ''' flag raises PrimaryEmployerAlreadyExistsIssue for the user to answer.
        ''' </summary>
        Private Sub RaiseDuplicatePrimaryEmploymentRelationshipIssue()
            Dim strIndividualError As String = String.Empty
            Dim objExistsDuplicates As Tuple(Of Boolean, Boolean) = Nothing

            _IsPrimaryEmployerCommandRequired = False
            _PrimaryEmployementEndDate = Nothing

            If Utilities.StringsEqual(Customer.RecordType, "I") Then
                objExistsDuplicates = ExistsDuplicatePrimaries("PRIMARY_EMPLOYER_FLAG")
            ElseIf Utilities.StringsEqual(Customer.RecordType, "C") Then
                objExistsDuplicates = ExistsDuplicatePrimaryForRelatedCustomer("PRIMARY_EMPLOYER_FLAG")
            End If

            If objExistsDuplicates IsNot Nothing Then
                If objExistsDuplicates.Item1 OrElse objExistsDuplicates.Item2 Then
                    PrimaryEmployerAlreadyExistsIssue.Assert(True, Me)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Acts only on an issue that has been answered. Cancel drops this record's primary flag
        ''' and returns False, leaving the issue in place. Any other answer clears the other
        ''' primaries and returns True, so the caller removes the issue. Ok also end-dates the
        ''' others to the day before BeginDate; for example, a begin on the 10th gives the 9th.
        ''' </summary>
        Private Function HandleUserResponseOnPrimaryEmploymentRelationshipIssue(ByVal strIssue As String) As Boolean

            Dim oPrimaryEmployerAlreadyExistsIssue As PrimaryEmployerAlreadyExistsIssue
            Dim dtNew As Date = Nothing

            oPrimaryEmployerAlreadyExistsIssue = ValidationIssues(strIssue)
            _PrimaryEmployementEndDate = Nothing

            If Not oPrimaryEmployerAlreadyExistsIssue Is Nothing AndAlso oPrimaryEmployerAlreadyExistsIssue.Responded Then

                If oPrimaryEmployerAlreadyExistsIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Cancel Then
                    ' The property change is announced explicitly so bound views drop the primary
                    ' mark at once.
                    PrimaryEmployerFlag = False
                    NotifyPropertyChanged("PrimaryEmployerFlag")
                Else
                    ' Under a customer parent, the other relationships are changed in memory now.
                    ' Otherwise the end date and a flag are stored, so that GetCommands clears the
                    ' other flags with SQL at save time.
                    If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is API.CustomerInfo.ICustomer Then
                        If oPrimaryEmployerAlreadyExistsIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Ok Then
                            dtNew = BeginDate.Date.AddDays(-1)
                        End If

                        ' Individuals clear flags within this customer's own collection; corporate
                        ' records clear them on the related customer's relationships.
                        If Utilities.StringsEqual(Customer.RecordType, "I") Then
                            RemovePrimaryFlagFromOtherEmployementRelationship(dtNew)
                        ElseIf Utilities.StringsEqual(Customer.RecordType, "C") Then
                            RemovePrimaryFlagForRelatedCustomer(dtNew) 'Related customer id based end dating if required.
                        End If
                    Else
                        If oPrimaryEmployerAlreadyExistsIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Ok Then
                            _PrimaryEmployementEndDate = BeginDate.Date.AddDays(-1)
                        End If
                        _IsPrimaryEmployerCommandRequired = True
                    End If

                    Return True
                End If

            End If

            Return False

        End Function

        ''' <summary>
        ''' On the first pass the issue is raised if needed; a freshly raised issue has no response
        ''' yet, so the handler does nothing until a later Validate after the user answers.
        ''' </summary>
        Private Sub ProcessDuplicatePrimaryEmployment()
            Dim oPrimaryEmployerAlreadyExistsIssue As PrimaryEmployerAlreadyExistsIssue = Nothing
            Dim strIssueKey As String

            strIssueKey = PrimaryEmployerAlreadyExistsIssue.GetKey(Me)
            oPrimaryEmployerAlreadyExistsIssue = ValidationIssues(strIssueKey)

            If oPrimaryEmployerAlreadyExistsIssue Is Nothing Then
                RaiseDuplicatePrimaryEmploymentRelationshipIssue()
            End If

            ' The issue is removed only after a non-Cancel answer has been carried out.
            If HandleUserResponseOnPrimaryEmploymentRelationshipIssue(strIssueKey) Then
                ValidationIssues.Remove(strIssueKey)
            End If
        End Sub

        Public Overrides ReadOnly Property EndDateString As String
            Get
                ' Date.MinValue is the unset value, and shows as an empty string.
                If EndDate.Date <> Date.MinValue Then
                    Return EndDate.ToShortDateString()
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryFamilyContact As String
            Get
                ' Filled only when the related customer is an individual (record type I) with a
                ' primary family contact.
                If Not RelatedCustomer Is Nothing AndAlso Utilities.StringsEqual(RelatedCustomer.RecordType, "I") AndAlso
                    Not RelatedCustomer.PrimaryFamilyContactInfo Is Nothing Then
                    Return RelatedCustomer.PrimaryFamilyContactInfo.LastFirstName
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The key property info is read before the base call. For a temporary key, the id is drawn
        ''' from App.NextNumber for this table's key column. ReciprocalId is set to the -1
        ''' placeholder, which the ReciprocalId setter allows by lowering the minimum.
        ''' </summary>
        Protected Overrides Sub NewKey(Optional ByVal Temporary As Boolean = False)
            Dim oKeyProperty As ILongValuePropertyInfo = DirectCast(Me.Schema.ValueProperties.Item("CustomerRelationshipId"), ILongValuePropertyInfo)
            MyBase.NewKey(Temporary)
            If Temporary Then
                CustomerRelationshipId = App.NextNumber(Me.Schema.TableName, oKeyProperty.ColumnName)
                ReciprocalId = -1
            End If
        End Sub

        ''' <summary>
        ''' Order matters. The base rules run first, then the date and self checks, then the primary
        ''' employer decision, then the duplicate relationship and primary contact checks (either
        ''' can end validation early), and last the corporate subsidiary end-dating. Auto-created
        ''' entries skip everything after the base rules.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim strRelationshipCode As String
            Dim blnCheckPrimaryEmployer As Boolean
            MyBase.Validate()

            If IsEntryAutoCreated Then Exit Sub
            strRelationshipCode = MasterCustomerId & "|" &
                                SubCustomerId.ToString()

            ' Raised only when the row holds an End_Date and BeginDate is later than EndDate; an
            ' open-ended relationship never raises it.
            ValueShouldBeGreaterOrEqualIssue.Assert(Not SourceRow.IsNull("End_Date") AndAlso
                                             (BeginDate > EndDate), ValidationIssues, Me, "End Date", "Start Date")

            ' Flags a link where both the master and sub ids equal the related ids.
            CustomerCannotHaveRelationshipWithSelfIssue.Assert(MasterCustomerId = RelatedMasterCustomerId AndAlso
                                             SubCustomerId = RelatedSubCustomerId, ValidationIssues, Me)

            ' Checked only when the collection allows primary employment handling and this record
            ' is flagged primary.
            blnCheckPrimaryEmployer = DirectCast(Me.Container, ICustomerRelationships).CanFireOnPrimaryEmployementChange AndAlso PrimaryEmployerFlag

            If blnCheckPrimaryEmployer AndAlso Not Me.IsNewObjectFlag Then
                ' A saved record is rechecked only if its type or its primary employer flag
                ' changed since loading.
                blnCheckPrimaryEmployer = IsPropertyValueChanged("RelationshipType") OrElse IsPropertyValueChanged("PrimaryEmployerFlag")
            End If

            ' Only employment-based types take part; for any other type an earlier primary
            ' employer issue is asserted False below.
            blnCheckPrimaryEmployer = blnCheckPrimaryEmployer AndAlso IsRelationshipTypeEmploymentBased()

            If blnCheckPrimaryEmployer Then
                ProcessDuplicatePrimaryEmployment()
            Else
                PrimaryEmployerAlreadyExistsIssue.Assert(False, Me)
            End If

            ' Duplicate checks run for added and changed records only. A duplicate relationship
            ' stops validation, so no primary contact or subsidiary handling happens; an
            ' unresolved primary contact clash stops it as well.
            Select Case ObjectState
                Case Enumerations.BusinessObjectState.Added, Enumerations.BusinessObjectState.Changed
                    If IsDuplicateRelationExist() Then
                        DuplicateCustomerRelationshipIssue.Assert(True, ValidationIssues, Me)
                        Exit Sub
                    Else
                        DuplicateCustomerRelationshipIssue.Assert(False, ValidationIssues, Me)
                    End If

                    If IsPrimaryContactDuplicate() Then
                        Exit Sub
                    End If
            End Select

            ' For a Corporate type with a Subsidiary code on an already saved customer, the other
            ' subsidiary relationships are ended the day before this one begins, once the user
            ' agrees.
            If Not Me.ParentObject Is Nothing AndAlso
         TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer AndAlso
         Not Me.ParentObject.IsNewObjectFlag AndAlso
         Utilities.StringsEqual(RelationshipTypeString, "Corporate", True) AndAlso
         Utilities.StringsEqual(RelationshipCodeString,
                                "Subsidiary") Then

                UpdateEndDateForOtherCorporateSubsidaryRelationships(BeginDate.Date.AddDays(-1))
            End If

        End Sub

        ''' <summary>
        ''' Counts stored rows for the same customer with the same type, relationship code,
        ''' reciprocal code and related party whose dates clash with this one. The related party is
        ''' matched by related ids, or by RelatedName when there is no related id. This row and the
        ''' one last end-dated by primary employer handling are left out. A count above zero is a
        ''' duplicate; no rows or a query error give Nothing, which converts to False.
        ''' </summary>
        Private Function IsDuplicateRelationExist() As Boolean

            Dim oRequestSet = New DataAccess.RequestSet
            Dim oResultSet As Interfaces.IResultSet
            Dim oSelectRequest = New DataAccess.SelectRequest
            Dim oWhereSql As New System.Text.StringBuilder

            Try
                With oSelectRequest
                    .AddColumn("count(Cus_Relationship_Id)")
                    .AddTable("Cus_Relationship", "")
                    ' With no end-dated row recorded, only this relationship's own id is excluded.
                    If _lngUpdatedRelationshipId = 0 Then
                        .AddCondition(" Cus_Relationship_Id<>" & CustomerRelationshipId.ToString)
                    Else
                        .AddCondition(" Cus_Relationship_Id not in (" & CustomerRelationshipId.ToString & "," & _lngUpdatedRelationshipId.ToString & ")")
                    End If

                    .AddCondition(" Master_Customer_Id=" & Functions.QuoteString(MasterCustomerId))
                    .AddCondition(" Sub_Customer_Id=" & SubCustomerId.ToString)
                    .AddCondition("RELATIONSHIP_CODE=" & Functions.QuoteString(RelationshipCodeString))
                    .AddCondition("RECIPROCAL_CODE=" & Functions.QuoteString(ReciprocalCodeString))
                    If RelatedMasterCustomerId <> "" Then
                        .AddCondition("RELATED_MASTER_CUSTOMER_ID=" & Functions.QuoteString(RelatedMasterCustomerId))
                        .AddCondition("RELATED_SUB_CUSTOMER_ID=" & RelatedSubCustomerId.ToString)
                    Else
                        .AddCondition("RELATED_NAME=" & Functions.QuoteString(RelatedName))

                    End If
                    .AddCondition(" Relationship_Type=" & Functions.QuoteString(RelationshipTypeString))
                    ' Date clash: the stored row starts on or before BeginDate and has not ended
                    ' by then; or, with an EndDate, it covers EndDate; or, when open-ended, it
                    ' starts on or after BeginDate. Example: this row begins on the 10th with no
                    ' end. A stored row from the 1st to the 5th does not clash, one from the 1st
                    ' with no end does, and one starting on the 20th does.
                    oWhereSql.Append("((Begin_Date<=")

                    oWhereSql.Append(String.Format("'{0}'", Functions.InvariantDateFormat(BeginDate)))
                    oWhereSql.Append(" And ( End_date>=")
                    oWhereSql.Append(String.Format("'{0}'", Functions.InvariantDateFormat(BeginDate)))
                    oWhereSql.Append("  Or End_date Is Null))")


                    If EndDate > Date.MinValue Then
                        oWhereSql.Append(" Or  (Begin_Date <= ")
                        oWhereSql.Append(String.Format("'{0}'", Functions.InvariantDateFormat(EndDate)))
                        oWhereSql.Append(" AND  ( End_date>=")
                        oWhereSql.Append(String.Format("'{0}'", Functions.InvariantDateFormat(EndDate)))
                        oWhereSql.Append("  Or End_date Is Null))")

                    Else
                        oWhereSql.Append(" Or  Begin_Date >= ")
                        oWhereSql.Append(String.Format("'{0}'", Functions.InvariantDateFormat(BeginDate)))
                    End If
                    oWhereSql.Append(")")

                    .AddCondition(oWhereSql.ToString)
                End With

                oResultSet = App.GetData(oSelectRequest)

                Dim ds As DataSet = oResultSet.Unpack()
                If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    If CInt(ds.Tables(0).Rows(0)(0)) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch SystemException As SystemException
                ' Query failures are recorded as an SQL validation issue rather than thrown, and
                ' the method then returns False.
                ValidationIssues.Add(New Core.ValidationIssues.SQLValidationIssue(SystemException.Message &
                                                                                  " ExistsDuplicatePrimaries " &
                                                                                  Me.GetType().ToString))
            Finally
                oRequestSet = Nothing
                oSelectRequest = Nothing
                oResultSet = Nothing
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Acts only when the collection holds more than one primary Employment relationship. Each
        ''' other one loses its flag. If an end date was given and that relationship has none, it
        ''' gets the date, or its own BeginDate when the date is earlier, so the end never precedes
        ''' the begin.
        ''' </summary>
        Private Sub RemovePrimaryFlagFromOtherEmployementRelationship(ByVal dtEndDate As DateTime)
            Dim objOtherPrimaryemploymentBus() As Core.IBusinessObject
            Dim objOtherPrimaryEmployement As Core.IBusinessObject
            Dim objOtherPrimaryEmployementCustRel As API.CustomerInfo.ICustomerRelationship

            Dim objCriteria As ListDictionary = New ListDictionary

            With objCriteria
                .Add("RelationshipType", "Employment")
                .Add("PrimaryEmployerFlag", True)
            End With

            objOtherPrimaryemploymentBus = Container.FindAll(objCriteria)

            If Not objOtherPrimaryemploymentBus Is Nothing AndAlso objOtherPrimaryemploymentBus.Length > 1 Then
                For Each objOtherPrimaryEmployement In objOtherPrimaryemploymentBus
                    objOtherPrimaryEmployementCustRel = objOtherPrimaryEmployement
                    If Not objOtherPrimaryEmployementCustRel Is Me Then

                        objOtherPrimaryEmployementCustRel.PrimaryEmployerFlag = False

                        ' A dtEndDate of Nothing (Date.MinValue) means the flag is cleared without
                        ' end-dating. Example: the other relationship begins on the 15th and the
                        ' end date is the 9th, so its end becomes the 15th.
                        If Not dtEndDate = Nothing AndAlso objOtherPrimaryEmployementCustRel.EndDate = Nothing Then
                            If dtEndDate.Date >= objOtherPrimaryEmployementCustRel.BeginDate.Date Then
                                objOtherPrimaryEmployementCustRel.EndDate = dtEndDate
                            Else
                                objOtherPrimaryEmployementCustRel.EndDate = objOtherPrimaryEmployementCustRel.BeginDate
                            End If
                            ' Only the id of the last relationship end-dated here is remembered
                            ' for the duplicate query.
                            _lngUpdatedRelationshipId = objOtherPrimaryEmployementCustRel.CustomerRelationshipId
                        End If

                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same steps as RemovePrimaryFlagFromOtherEmployementRelationship, but it searches the
        ''' related customer's relationships and also acts on a single match.
        ''' </summary>
        Private Sub RemovePrimaryFlagForRelatedCustomer(ByVal dtEndDate As DateTime)
            Dim objOtherPrimaryEmploymentBus() As Core.IBusinessObject
            Dim objOtherPrimaryEmployement As Core.IBusinessObject
            Dim objOtherPrimaryEmployementCustRel As API.CustomerInfo.ICustomerRelationship

            Dim objCriteria As ListDictionary = New ListDictionary

            With objCriteria
                .Add("RelationshipType", "Employment")
                .Add("PrimaryEmployerFlag", True)
            End With

            objOtherPrimaryEmploymentBus = RelatedCustomer.Relationships.FindAll(objCriteria)

            If Not objOtherPrimaryEmploymentBus Is Nothing AndAlso objOtherPrimaryEmploymentBus.Length > 0 Then
                For Each objOtherPrimaryEmployement In objOtherPrimaryEmploymentBus
                    objOtherPrimaryEmployementCustRel = objOtherPrimaryEmployement
                    If Not objOtherPrimaryEmployementCustRel Is Me Then
                        objOtherPrimaryEmployementCustRel.PrimaryEmployerFlag = False

                        If Not dtEndDate = Nothing AndAlso objOtherPrimaryEmployementCustRel.EndDate = Nothing Then
                            If dtEndDate.Date >= objOtherPrimaryEmployementCustRel.BeginDate.Date Then
                                objOtherPrimaryEmployementCustRel.EndDate = dtEndDate
                            Else
                                objOtherPrimaryEmployementCustRel.EndDate = objOtherPrimaryEmployementCustRel.BeginDate
                            End If
                            _lngUpdatedRelationshipId = objOtherPrimaryEmployementCustRel.CustomerRelationshipId
                        End If

                    End If
                Next
            End If

        End Sub

#Region "Primary Contact"
        ''' <summary>
        ''' Returns True while a clash with another primary contact is unresolved. The first time a
        ''' clash is found, the issue is added and True returned. After a Yes answer the others lose
        ''' their flag; after YesToAll they are also end-dated the day before BeginDate. Once the
        ''' issue is answered, or when no clash remains, it is removed and False is returned.
        ''' </summary>
        Private Function IsPrimaryContactDuplicate() As Boolean
            Dim blnPrimaryContactExist As Boolean
            Dim issueExistingPrimaryContact As Core.Validation.IIssue
            Dim strIssueKey As String

            strIssueKey = PrimaryContactAlreadyExistsIssue.GetKey(Me)
            issueExistingPrimaryContact = ValidationIssues(strIssueKey)

            If PrimaryContactFlag Then
                ' Only a flagged record is checked; otherwise there is no clash, and any earlier
                ' issue is removed below.
                blnPrimaryContactExist = ExistsDuplicatePrimaries("PRIMARY_CONTACT_FLAG").Item1
            End If

            If issueExistingPrimaryContact Is Nothing Then 'First time occurance.
                If blnPrimaryContactExist Then
                    ValidationIssues.Add(New PrimaryContactAlreadyExistsIssue(Me))
                End If
            Else
                'If exists a primary contact of the same type as the one currently being added,
                'we need to determine how to handle the situation
                If blnPrimaryContactExist Then

                    If issueExistingPrimaryContact.Responded AndAlso
                    issueExistingPrimaryContact.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then

                        ' Set new Primary contact end date to null.
                        _SetRelationshipEndDate = False

                        If Not Me.IsNewObjectFlag Then 'Do not end date existing primary contact if it is in add state.
                            ' Date.MinValue equals Nothing for a Date, so the others lose the flag
                            ' but keep their end dates.
                            RemovePrimaryFlagFromOtherContactRelationship(Date.MinValue)
                        End If
                        'The other primary contact must be set to false
                    ElseIf issueExistingPrimaryContact.Responded AndAlso
                      issueExistingPrimaryContact.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.YesToAll Then
                        ' Set new Primary contact end date to existing start date minus 1 day.
                        _SetRelationshipEndDate = True

                        If Not Me.IsNewObjectFlag Then 'Do not end date existing primary contact if it is in add state.

                            ' End-dating the others the day before this relationship begins avoids
                            ' an overlap between the old and new primary contact.
                            RemovePrimaryFlagFromOtherContactRelationship(DateAdd(DateInterval.Day, -1, BeginDate))
                        End If

                    End If
                End If

                'Remove the issue if there's not duplicate or 
                'if this relationship is no longer a primary contact
                If issueExistingPrimaryContact.Responded OrElse blnPrimaryContactExist = False Then
                    ValidationIssues.Remove(issueExistingPrimaryContact)
                    blnPrimaryContactExist = False
                End If
            End If

            Return blnPrimaryContactExist

        End Function

        ''' <summary>
        ''' Clears the flag on each other primary Contact in this collection and end-dates the open
        ''' ones, in the same way as the employment version. It does nothing unless more than one is
        ''' found, and it does not record _lngUpdatedRelationshipId.
        ''' </summary>
        Private Sub RemovePrimaryFlagFromOtherContactRelationship(ByVal dtEndDate As DateTime)
            Dim objOtherPrimaryContactBus() As Core.IBusinessObject
            Dim objOtherPrimaryContact As Core.IBusinessObject
            Dim objOtherPrimaryContactCustRel As API.CustomerInfo.ICustomerRelationship

            Dim objCriteria As ListDictionary = New ListDictionary
            With objCriteria
                .Add("RelationshipType", "Contact")
                .Add("PrimaryContactFlag", True)
            End With

            objOtherPrimaryContactBus = Container.FindAll(objCriteria)

            If Not objOtherPrimaryContactBus Is Nothing AndAlso objOtherPrimaryContactBus.Length > 1 Then
                For Each objOtherPrimaryContact In objOtherPrimaryContactBus
                    objOtherPrimaryContactCustRel = objOtherPrimaryContact
                    If Not objOtherPrimaryContactCustRel Is Me Then
                        objOtherPrimaryContactCustRel.PrimaryContactFlag = False

                        If Not dtEndDate = Nothing AndAlso objOtherPrimaryContactCustRel.EndDate = Nothing Then
                            If dtEndDate.Date >= objOtherPrimaryContactCustRel.BeginDate.Date Then
                                objOtherPrimaryContactCustRel.EndDate = dtEndDate
                            Else
                                objOtherPrimaryContactCustRel.EndDate = objOtherPrimaryContactCustRel.BeginDate
                            End If
                        End If

                    End If
                Next
            End If


        End Sub

#End Region

        ''' <summary>
        ''' Works only for the employer flag on a record under a customer parent. It loads the
        ''' related customer's Employment relationships flagged Y. Item1 is True if any is still
        ''' active (no end date, or one on or after today's server date); Item2 is True if any
        ''' active one already has an end date. In every other case both are False.
        ''' </summary>
        Private Function ExistsDuplicatePrimaryForRelatedCustomer(ByVal pstrFlagFieldNameToCheckFor As String) As Tuple(Of Boolean, Boolean)
            Dim blnDuplicatedFound(1) As Boolean
            Dim objRelationships As API.CustomerInfo.ICustomerRelationships
            If (Common.Utilities.StringsEqual(pstrFlagFieldNameToCheckFor, "PRIMARY_EMPLOYER_FLAG") AndAlso Not Me.ParentObject Is Nothing AndAlso
                TypeOf (Me.ParentObject) Is API.CustomerInfo.ICustomer) Then

                objRelationships = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationships")

                With objRelationships
                    .Filter.Add("MasterCustomerID", Enumerations.QueryOperatorEnum.Equal, Me.RelatedMasterCustomerId)
                    .Filter.Add("SubCustomerID", Enumerations.QueryOperatorEnum.Equal, Me.RelatedSubCustomerId.ToString)
                    .Filter.Add("CustomerRelationshipType", Enumerations.QueryOperatorEnum.Equal, "Employment")
                    .Filter.Add("PrimaryEmployerFlag", Enumerations.QueryOperatorEnum.Equal, "Y")
                    .Fill()
                End With

                If objRelationships.Count > 0 Then
                    For Each oRelationship As API.CustomerInfo.ICustomerRelationship In objRelationships
                        If oRelationship.EndDate >= App.ServerDateTime.Date OrElse oRelationship.EndDate = Nothing Then
                            blnDuplicatedFound(0) = True
                            If oRelationship.EndDate <> Nothing Then
                                blnDuplicatedFound(1) = True
                            End If
                        End If
                    Next oRelationship
                End If
            End If
            ' Item1 means another active primary exists; Item2 means at least one of those is
            ' already end-dated.
            Return Tuple.Create(Of Boolean, Boolean)(blnDuplicatedFound(0), blnDuplicatedFound(1))
        End Function

        ''' <summary>
        ''' Two paths give the same tuple. For the employer flag under a customer parent, the
        ''' in-memory collection is searched, so unsaved changes count. Otherwise stored rows of
        ''' this customer and type flagged Y, other than this one, are counted. A count above zero
        ''' sets Item1; for the employer flag, any such row with an end date sets Item2, with no
        ''' check on whether that date has passed.
        ''' </summary>
        Private Function ExistsDuplicatePrimaries(ByVal pstrFlagFieldNameToCheckFor As String) As Tuple(Of Boolean, Boolean)

            Dim oSelectRequest As New DataAccess.SelectRequest
            Dim blnDuplicatedFound(1) As Boolean
            Dim oRequestSet As DataAccess.RequestSet
            Dim oResultSet As Interfaces.IResultSet

            If Common.Utilities.StringsEqual(pstrFlagFieldNameToCheckFor, "PRIMARY_EMPLOYER_FLAG") AndAlso Not Me.ParentObject Is Nothing AndAlso
                TypeOf (Me.ParentObject) Is API.CustomerInfo.ICustomer Then

                ' This record is excluded by id; the type is matched with Utilities.StringsEqual,
                ' passing True as its third argument.
                Dim oSQL = From oRelationship As API.CustomerInfo.ICustomerRelationship In Me.Container
                          Where oRelationship.CustomerRelationshipId <> Me.CustomerRelationshipId AndAlso
                          oRelationship.PrimaryEmployerFlag AndAlso
                            Utilities.StringsEqual(oRelationship.RelationshipTypeString, "Employment", True)
                          Select oRelationship


                Dim lstSql As List(Of API.CustomerInfo.ICustomerRelationship) = oSQL.ToList()
                If lstSql.Count > 0 Then
                    For Each oRelationship As API.CustomerInfo.ICustomerRelationship In lstSql
                        ' Active means no end date, or an end date on or after today's server
                        ' date.
                        If oRelationship.EndDate >= App.ServerDateTime.Date OrElse oRelationship.EndDate = Nothing Then
                            blnDuplicatedFound(0) = True
                            If oRelationship.EndDate <> Nothing Then
                                blnDuplicatedFound(1) = True
                            End If
                        End If
                    Next oRelationship

                End If
            Else
                oRequestSet = New DataAccess.RequestSet

                Try
                    With oSelectRequest
                        .AddColumn("count(1) REC_COUNT")
                        If Utilities.StringsEqual(pstrFlagFieldNameToCheckFor, "PRIMARY_EMPLOYER_FLAG") Then
                            ' Counts the rows that have an end date; IsNull turns the sum over an
                            ' empty set into 0.
                            .AddColumn("IsNull(Sum(case  when end_date is Null Then 0 else 1 end),0) END_DATE_UPDATED")
                        End If
                        .AddTable("Cus_Relationship", "")
                        .AddCondition(" Cus_Relationship_Id<>" & CustomerRelationshipId.ToString)
                        .AddCondition(" Master_Customer_Id=" & Functions.QuoteString(MasterCustomerId))
                        .AddCondition(" Sub_Customer_Id=" & SubCustomerId.ToString)
                        ' The flag column name comes from the caller and is placed straight into
                        ' the condition.
                        .AddCondition(pstrFlagFieldNameToCheckFor & "='Y'")
                        .AddCondition(" Relationship_Type=" & Functions.QuoteString(RelationshipTypeString))
                    End With

                    oResultSet = App.GetData(oSelectRequest)
                    Dim ds As DataSet
                    ds = oResultSet.Unpack()

                    ' Both aggregates come back in exactly one row; anything else leaves both
                    ' flags False.
                    If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count = 1 Then
                        If CInt(ds.Tables(0).Rows(0)("REC_COUNT")) > 0 Then
                            blnDuplicatedFound(0) = True
                        End If
                        If Utilities.StringsEqual(pstrFlagFieldNameToCheckFor, "PRIMARY_EMPLOYER_FLAG") AndAlso CInt(ds.Tables(0).Rows(0)("END_DATE_UPDATED")) > 0 Then
                            blnDuplicatedFound(1) = True
                        End If
                    End If


                Catch SystemException As SystemException
                    ValidationIssues.Add(New Core.ValidationIssues.SQLValidationIssue(SystemException.Message &
                                                                                  " ExistsDuplicatePrimaries " &
                                                                                  Me.GetType().ToString))
                Finally
                    oRequestSet = Nothing
                    oSelectRequest = Nothing
                    oResultSet = Nothing
                End Try
            End If

            Return Tuple.Create(Of Boolean, Boolean)(blnDuplicatedFound(0), blnDuplicatedFound(1))

        End Function

#End Region

#Region "Methods"


        ''' <summary>
        ''' Looks for this collection's Corporate/Subsidiary/Parent relationships. The first time
        ''' more than one exists, it raises an issue asking whether to end the existing parent
        ''' relationship. After a YesToAll answer, each other match with no end date is ended on
        ''' dtEndDate (or on its own BeginDate if that is later), and the issue is cleared. Any
        ''' other answer leaves the issue as it is.
        ''' </summary>
        Private Sub UpdateEndDateForOtherCorporateSubsidaryRelationships(dtEndDate As DateTime)
            Dim objOtherSubsidiaryRelationships() As Core.IBusinessObject
            Dim oOtherSubsidiaryRelationship As Core.IBusinessObject
            Dim oOtherSubsidiaryRelationshipCustRel As API.CustomerInfo.ICustomerRelationship
            Dim sIssueKey As String = String.Empty
            Dim lstrMessage As String = "Subsidiaries can only have one corporate parent relationship. The existing corporate parent relationship will be ended. Do you want to Continue?"

            ' Show Duplicate relationship confirmation message.
            Dim objCriteria As ListDictionary = New ListDictionary
            With objCriteria
                .Add("RelationshipType", "Corporate")
                .Add("RelationshipCode", "Subsidiary")
                .Add("ReciprocalCode", "Parent")
            End With


            objOtherSubsidiaryRelationships = Me.Container.FindAll(objCriteria)

            sIssueKey = UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue.GetKey(Me)

            Dim oissue As UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue = ValidationIssues(sIssueKey)

            If oissue Is Nothing Then ' First time occurrence
                ' More than one match means this relationship plus at least one other.
                If Not objOtherSubsidiaryRelationships Is Nothing AndAlso objOtherSubsidiaryRelationships.Length > 1 Then
                    UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue.Assert(True, Me, lstrMessage)
                End If
            Else

                If Not oissue Is Nothing AndAlso oissue.Responded AndAlso oissue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.YesToAll Then


                    For Each oOtherSubsidiaryRelationship In objOtherSubsidiaryRelationships
                        oOtherSubsidiaryRelationshipCustRel = oOtherSubsidiaryRelationship
                        ' Other relationships are told apart by id rather than by reference.
                        If oOtherSubsidiaryRelationshipCustRel.CustomerRelationshipId <> Me.CustomerRelationshipId Then
                            If Not dtEndDate = Nothing AndAlso oOtherSubsidiaryRelationshipCustRel.EndDate = Nothing Then
                                If dtEndDate.Date >= oOtherSubsidiaryRelationshipCustRel.BeginDate.Date Then
                                    oOtherSubsidiaryRelationshipCustRel.EndDate = dtEndDate
                                Else
                                    oOtherSubsidiaryRelationshipCustRel.EndDate = oOtherSubsidiaryRelationshipCustRel.BeginDate
                                End If
                            End If
                        End If

                    Next


                    ' Reset Duplicate relationship message
                    UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue.Assert(False, Me, lstrMessage)
                End If
            End If


        End Sub
#End Region 'Methods

#Region "Save Related Methods"
        ''' <summary>
        ''' Builds the save requests for this record and its children. An added record queues its
        ''' flag-clearing updates ahead of its insert. A changed record queues its own update, the
        ''' partner row update, optional flag clearing and any pending reciprocal request. A deleted
        ''' record adds nothing of its own. The children's commands and AdditionalRequests follow in
        ''' every state.
        ''' </summary>
        Public Overrides Function GetCommands() As Interfaces.IRequestSet

            Dim oRequestSet As New DataAccess.RequestSet
            Dim oRelationshipCommands() As DataAccess.UpdateRequest
            Dim strChildType As String
            Dim oRelationshipInstance As API.CustomerInfo.ICustomerRelationship
            Select Case ObjectState
                Case Enumerations.BusinessObjectState.Added
                    With Me
                        ' An auto-created partner row is aligned with the relationship it mirrors,
                        ' found by ReciprocalId. If its related ids differ from that
                        ' relationship's owner, the ids are swapped, so this row's owner becomes
                        ' that relationship's related customer and its related customer becomes
                        ' that owner.
                        If .IsEntryAutoCreated AndAlso Not .Container Is Nothing AndAlso
                        TypeOf (.Container) Is API.CustomerInfo.ICustomerRelationships Then
                            oRelationshipInstance = .Container.FindObject("CustomerRelationshipId", .ReciprocalId)
                            If Not oRelationshipInstance Is Nothing Then
                                If Not Utilities.StringsEqual(.RelatedMasterCustomerId & .RelatedSubCustomerId.ToString, oRelationshipInstance.MasterCustomerId & oRelationshipInstance.SubCustomerId.ToString) Then
                                    .RelatedMasterCustomerId = oRelationshipInstance.MasterCustomerId
                                    .RelatedSubCustomerId = oRelationshipInstance.SubCustomerId
                                    .MasterCustomerId = oRelationshipInstance.RelatedMasterCustomerId
                                    .SubCustomerId = oRelationshipInstance.RelatedSubCustomerId
                                End If
                            End If
                        End If
                    End With

                    ' Only individuals (record type I) clear the other primary employer flags on
                    ' insert; both returned updates are queued.
                    If Me.PrimaryEmployerFlag Then
                        If Me.Customer.RecordType = "I" Then

                            oRelationshipCommands = GetUpdateCommandToRemovePrimaryFlagSetting("primary_employer_flag")

                            oRequestSet.Add(oRelationshipCommands(0))
                            oRequestSet.Add(oRelationshipCommands(1))


                        End If
                    End If

                    ' Auto-created entries never clear other primary contacts.
                    If Me.PrimaryContactFlag AndAlso Not Me.IsEntryAutoCreated Then
                        oRelationshipCommands = GetUpdateCommandToRemovePrimaryFlagSetting("primary_contact_flag")
                        oRequestSet.Add(oRelationshipCommands(0))
                        oRequestSet.Add(oRelationshipCommands(1))
                    End If
                    oRequestSet.Add(GetInsertCommand())
                Case Enumerations.BusinessObjectState.Changed
                    oRequestSet.Add(GetUpdateCommand())
                    ' Relationship between two customers are stored in two rows (Ex: Snoopy - Brother of - Sally, Sally - Brother of - Snoopy).
                    ' So if anything is changed in one  row then same needs to be update in other row as well. So save related record.
                    oRequestSet.Add(GetUpdateCommandForRelatedRecord())

                    ' Runs only when the user's answer was handled without a customer parent,
                    ' which set _IsPrimaryEmployerCommandRequired; the flag is reset after use so
                    ' a later save does not repeat the update.
                    If Me.PrimaryEmployerFlag AndAlso _IsPrimaryEmployerCommandRequired Then
                        If Utilities.StringsEqual(Me.Customer.RecordType, "I") Then
                            oRelationshipCommands = GetUpdateCommandToRemovePrimaryFlagSetting("primary_employer_flag")

                            oRequestSet.Add(oRelationshipCommands(0))
                            oRequestSet.Add(oRelationshipCommands(1))

                            _IsPrimaryEmployerCommandRequired = False
                        End If
                    End If

                    ' Queued once and then dropped, so a second call does not send it again.
                    If Not UpdateReciprocalRelationshipRequest Is Nothing Then
                        oRequestSet.Add(UpdateReciprocalRelationshipRequest)
                        UpdateReciprocalRelationshipRequest = Nothing
                    End If
                Case Enumerations.BusinessObjectState.Deleted
                    'Do nothing
            End Select

            ' Child collections are saved in the same request set, after this record's own
            ' commands.
            For Each strChildType In Children.Keys
                oRequestSet.Add(Children(strChildType).GetCommands)
            Next

            If Not AdditionalRequests Is Nothing Then oRequestSet.Add(AdditionalRequests)

            Return oRequestSet
        End Function

        ''' <summary>
        ''' Copies the three flags, and the end date if one is set, onto the partner row identified
        ''' by ReciprocalId. An unset EndDate adds no END_DATE column, so the partner's stored end
        ''' date is left unchanged.
        ''' </summary>
        Private Function GetUpdateCommandForRelatedRecord() As Interfaces.IRequest
            Dim oRelationshipCommand As New DataAccess.UpdateRequest

            With oRelationshipCommand
                .TableName = Schema.TableName

                .AddColumn("primary_employer_flag", "'" & IIf(PrimaryEmployerFlag, "Y", "N") & "'")

                .AddColumn("full_time_flag", "'" & IIf(FullTimeFlag, "Y", "N") & "'")

                .AddColumn("PRIMARY_CONTACT_FLAG", "'" & IIf(PrimaryContactFlag, "Y", "N") & "'")

                If EndDate <> Nothing Then
                    .AddColumn("END_DATE", "'" & Functions.InvariantDateFormat(EndDate) & "'")
                End If

                ' ReciprocalId must hold the partner's real key here; while it still holds the -1
                ' placeholder, no row matches.
                .AddCondition("cus_relationship_id=" & ReciprocalId)
            End With

            GetUpdateCommandForRelatedRecord = oRelationshipCommand

        End Function

        ''' <summary>
        ''' Returns two updates, filled at indexes 0 and 1. The first sets the flag to N on this
        ''' customer's other rows flagged Y. The second does the same on rows where this customer is
        ''' the related party, except the partner row whose reciprocal_id is this relationship. The
        ''' contact flag is also end-dated when _SetRelationshipEndDate is set; the employer flag is
        ''' end-dated when _PrimaryEmployementEndDate is set.
        ''' </summary>
        Private Function GetUpdateCommandToRemovePrimaryFlagSetting(ByVal FlagToSet As String) As Interfaces.IRequest()
            Dim oRequestSet(2) As DataAccess.UpdateRequest
            Dim dtRecordEndDateUpdate As String = Functions.QuoteString(Functions.InvariantDateFormat(DateAdd(DateInterval.Day, -1, BeginDate)))

            oRequestSet(0) = New DataAccess.UpdateRequest

            With oRequestSet(0)
                .TableName = Schema.TableName
                .AddColumn(FlagToSet, "'" & "N" & "'")
                If _SetRelationshipEndDate AndAlso FlagToSet = "primary_contact_flag" Then
                    ' The CASE keeps End_Date from falling before the row's own Begin_Date. With
                    ' this record beginning on the 10th, a row begun on the 12th gets the 12th,
                    ' and one begun on the 1st gets the 9th.
                    .AddColumn("End_Date", "(case when BEGIN_DATE  > " & dtRecordEndDateUpdate & " then Begin_Date else " & dtRecordEndDateUpdate & " end)")
                End If

                If Utilities.StringsEqual(FlagToSet, "primary_employer_flag") AndAlso _PrimaryEmployementEndDate <> Nothing Then
                    .AddColumn("End_Date", "(case when BEGIN_DATE  > " & Functions.QuoteString(Functions.InvariantDateFormat(_PrimaryEmployementEndDate)) & " then Begin_Date else " & Functions.QuoteString(Functions.InvariantDateFormat(_PrimaryEmployementEndDate)) & " end)")
                End If

                .AddCondition("master_customer_id = " & Functions.QuoteString(MasterCustomerId))
                .AddCondition("sub_customer_id = " & SubCustomerId.ToString)
                .AddCondition("cus_relationship_id <> " & CustomerRelationshipId.ToString)

                .AddCondition(FlagToSet & " = 'Y'")
            End With


            oRequestSet(1) = New DataAccess.UpdateRequest

            With oRequestSet(1)
                .TableName = Schema.TableName
                .AddColumn(FlagToSet, "'" & "N" & "'")

                If _SetRelationshipEndDate AndAlso FlagToSet = "primary_contact_flag" Then
                    .AddColumn("End_Date", "(case when BEGIN_DATE  > " & dtRecordEndDateUpdate & " then Begin_Date else " & dtRecordEndDateUpdate & " end)")
                End If
                If Utilities.StringsEqual(FlagToSet, "primary_employer_flag") AndAlso _PrimaryEmployementEndDate <> Nothing Then
                    .AddColumn("End_Date", "(case when BEGIN_DATE  > " & Functions.QuoteString(Functions.InvariantDateFormat(_PrimaryEmployementEndDate)) & " then Begin_Date else " & Functions.QuoteString(Functions.InvariantDateFormat(_PrimaryEmployementEndDate)) & " end)")
                End If
                ' These are the mirrored rows of other relationships, where this customer appears
                ' on the related side.
                .AddCondition("related_master_customer_id = " & Functions.QuoteString(MasterCustomerId))
                .AddCondition("related_sub_customer_id = " & SubCustomerId.ToString)

                .AddCondition(FlagToSet & " = 'Y'")
                .AddCondition("reciprocal_id <> " & CustomerRelationshipId.ToString)
            End With
            ' Reset so the chosen employer end date is applied by one save only.
            _PrimaryEmployementEndDate = Nothing

            GetUpdateCommandToRemovePrimaryFlagSetting = oRequestSet
        End Function


#End Region ' Save Related Methods

#Region "Delete"

        ''' <summary>
        ''' Side effect: when the root customer owns this relationship and the partner relationship
        ''' is found among the related customer's relationships by ReciprocalId, its id is appended
        ''' to the customer's ReciprocalIDs, separated by colons (empty becomes 57, then 57:63).
        ''' Each read appends again. The returned answer comes from the base CanDelete.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim oCustomer As API.CustomerInfo.ICustomer
                Dim oReciprocalRelationship As API.CustomerInfo.ICustomerRelationship

                If Not Me.RootObject Is Nothing AndAlso TypeOf (Me.RootObject) Is API.CustomerInfo.ICustomer Then
                    oCustomer = Me.RootObject
                    If oCustomer.MasterCustomerId = Me.MasterCustomerId AndAlso
                       oCustomer.SubCustomerId = Me.SubCustomerId Then

                        If Not Me.RelatedCustomer Is Nothing Then
                            ' If reciprocal relationship is already saved then ReciprocalId will be populated with actual key.
                            oReciprocalRelationship = Me.RelatedCustomer.Relationships.FindObject("CustomerRelationshipId", Me.ReciprocalId)

                            If Not oReciprocalRelationship Is Nothing Then
                                If oCustomer.ReciprocalIDs = "" Then
                                    oCustomer.ReciprocalIDs = oReciprocalRelationship.CustomerRelationshipId
                                Else
                                    oCustomer.ReciprocalIDs &= ":" & oReciprocalRelationship.CustomerRelationshipId
                                End If
                            End If
                        End If
                    End If
                End If

                Return MyBase.CanDelete
            End Get
        End Property

#End Region

    End Class

End Namespace

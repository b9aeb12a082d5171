' Business object for one customer activity record: calls, correspondence and, under the "MRM"
' subsystem, contact tracking. Its overridden property setters cascade changes. Changing the
' customer refreshes the derived customer fields, and changing the reference customer refills the
' person contacted. Changing the call topic reassigns staff, and a valid key code fills and locks
' the market and list codes. Follow-up records are cloned from this one and share its
' ParentActivityId. When a root record's resolved flag changes, the user is asked through a
' validation issue, and an agreed answer makes GetCommands append a bulk update of the follow-ups.
' Document deletions are queued in two parallel arrays and run later by
' DeleteServerSideActivityDocument.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces

Namespace CustomerInfo

    ''' <summary>
    ''' Derives from the generated CustomerActivity and layers business rules over its properties,
    ''' mostly by overriding setters and calling MyBase to store the value.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerActivity
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerActivity

        ''' <summary>
        ''' Lookup lists built lazily on first read by their property getters and then cached for
        ''' the object's lifetime; only the staff list can be replaced through a setter.
        ''' </summary>
        Private _oStaffUserIdActiveList As ICodeList = Nothing
        Private _oSubsystemList As ICodeList = Nothing
        Private _oActivityCodeList As ICodeList = Nothing
        ''' <summary>
        ''' Holds the user's answer to the follow-up update issue, captured by
        ''' ConfirmFollowUpActivityUpdate and read by GetCommands when the save commands are built.
        ''' </summary>
        Private _UpdateFollowUpRecordsAsResolved As Boolean = False
        ''' <summary>
        ''' Highest valid index of the two delete arrays, not their length: VB array declarations
        ''' give the upper bound, so the arrays start with two slots, 0 and 1, and this grows by one
        ''' each time GetNextAvailableIndex runs out of free slots.
        ''' </summary>
        Private _MaxLengthForActivityDocs As Integer = 1
        ''' <summary>
        ''' File names queued for physical deletion; an empty or Nothing entry marks a free slot,
        ''' since VB string comparison treats Nothing as equal to "".
        ''' </summary>
        Private _FileNameToDelete(_MaxLengthForActivityDocs) As String
        ''' <summary>
        ''' Parallel to _FileNameToDelete, slot for slot; each entry holds the owning
        ''' CustomerActivityId as text and is passed as the third argument of
        ''' FileOperation.DeleteFile.
        ''' </summary>
        Private _FileDocTypeToDelete(_MaxLengthForActivityDocs) As String
        Private _CustomerHeaderHelper As ICustomerHeaderHelper = Nothing
        ''' <summary>
        ''' Cache for FollowUpActivities, filled from the database on first access only.
        ''' </summary>
        Private _ActivitiesContactTracking As ICustomerActivities
        ''' <summary>
        ''' Plain flag stored and returned by IsActivityDocumentDeleteRequired; nothing else in this
        ''' class reads it.
        ''' </summary>
        Private _IsActivityDocumentDeleteRequired As Boolean = False

#Region "Constructors and Overrides"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Used when a new record is created inside a collection: it defaults the organization from
        ''' the business context, stamps the activity date with the server time and the follow-up
        ''' date with today's date only, and makes the current user the staff member.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            With Me
                .OrganizationId = BusinessContext.OrgId
                .OrganizationUnitId = BusinessContext.OrgUnitId
                .ActivityDate = ServerDateTime
                .FollowupDate = ServerDateTime.Date
                .StaffUserId = .StaffUserId.List(App.Context.UserId).ToCodeObject
            End With
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Reads the key column metadata before the base call so the column name is at hand; only a
        ''' temporary key is replaced by the next number that App.NextNumber gives for this table
        ''' and key column.
        ''' </summary>
        Protected Overrides Sub NewKey(Optional ByVal Temporary As Boolean = False)

            Dim CustomerActivityId As ILongValuePropertyInfo
            CustomerActivityId = DirectCast(Schema.ValueProperties.Item("CustomerActivityId"), ILongValuePropertyInfo)
            MyBase.NewKey(Temporary)
            If Temporary Then
                Me.CustomerActivityId = App.NextNumber(Schema.TableName, CustomerActivityId.ColumnName)
            End If

        End Sub

#End Region


#Region "Follow up Methods"

        ''' <summary>
        ''' Create a clone of the detail loading
        ''' </summary>
        ''' <remarks>Please keep these columns updated on the clone logic, in the event we erase 
        ''' fields be sure to update also PAR_LOAD_ACTIVITY_FOLLOW_UPS</remarks>
        Private Function Clone() As ICustomerActivity

            Dim oTargetActivity As ICustomerActivity
            Dim oSourceColumn As DataColumn
            Dim sColumnName As String
            Dim OriginalObjName As String = String.Empty

            ' The clone is created by the container but is added to it only after every column has
            ' been copied.
            oTargetActivity = DirectCast(Me.Container, ICustomerActivities).CreateNew
            ' The staff id that CreateNew defaulted is kept so the code can tell afterwards
            ' whether copying changed it.
            OriginalObjName = oTargetActivity.StaffUserIdString
            With Me.SourceRow
                ' Copies every source column except the skipped ones, so the clone starts with a
                ' fresh id, empty text, resolution, email, employer and on-behalf fields, and
                ' unresolved status; parent_activity_id falls into Case Else and is copied.
                For Each oSourceColumn In .Table.Columns
                    sColumnName = oSourceColumn.ColumnName.ToLower
                    Select Case sColumnName
                        Case "cus_activity_id"
                            'do nothing, this value should be new
                        Case "activity_text"
                            'do nothing
                        Case "modoper"
                            'Do nothing, this will be inherited from the parent
                        Case "moddate"
                            'Do nothing, this will be inherited from the parent
                        Case "adddate"
                            'Do nothing, this will be inherited from the parent
                        Case "addoper"
                            'Do nothing, this will be inherited from the parent
                        Case "resolved_flag"
                            'Do nothing, every time this is unchecked we only allow Y value
                        Case "resolved_date"
                            'Do nothing, every time this is unchecked we only allow null value
                        Case "email_header"
                            'Do nothing
                        Case "email_file"
                            'Do nothing
                        Case "resolution"
                            'Do nothing
                        Case "on_behalf_mast_cust"
                            'Do nothing
                        Case "on_behalf_sub_cust"
                            'Do nothing
                        Case "employer_mast_cust"
                            'Do nothing
                        Case "employer_sub_cust"
                            'Do nothing
                        Case "comments"
                            'Do nothing
                        Case "letter_id"
                            'Do nothing
                        Case "concurrency_id"
                            ' Concurrency starts again at zero because the clone is a new row.
                            oTargetActivity.SourceRow(sColumnName) = 0
                        Case "staff_user_id"
                            ' The staff member is carried over only while still active; otherwise
                            ' the clone gets an informational issue and a null staff id, so the
                            ' user must pick someone.
                            If Not StaffUserInfo Is Nothing AndAlso StaffUserInfo.ActiveFlag Then
                                oTargetActivity.SourceRow(sColumnName) = .Item(sColumnName)
                            Else
                                InformInactiveStaffUserIssue.Assert(True, oTargetActivity)
                                oTargetActivity.SourceRow(sColumnName) = DBNull.Value
                            End If
                        Case Else
                            oTargetActivity.SourceRow(sColumnName) = .Item(sColumnName)
                    End Select
                Next
            End With

            DirectCast(Me.Container, ICustomerActivities).Add(oTargetActivity)

            ' Example: CreateNew defaulted the staff id to the current user "A" and copying set it
            ' to "B"; the staff info container is then marked unfilled so it is not left holding
            ' data for "A".
            If OriginalObjName <> oTargetActivity.StaffUserIdString Then
                oTargetActivity.StaffUserInfo.Container.IsFilled = False
            End If

            Return oTargetActivity

        End Function

        ''' <summary>
        ''' Creates a follow-up from this record by cloning it, then restamps its activity and
        ''' follow-up dates. The clone already carries this record's ParentActivityId, so a
        ''' follow-up of a follow-up still points at the same root record.
        ''' </summary>
        Public Overrides Function AddFollowupRecord() As ICustomerActivity
            Dim oFollowupActivity As ICustomerActivity
            oFollowupActivity = Clone()
            With oFollowupActivity
                .ActivityDate = ServerDateTime
                .FollowupDate = ServerDateTime.Date
                .ParentActivityId = ParentActivityId
                ' The clone's id differs from its parent id, so under MRM its staff member is not
                ' required, unlike on the root record.
                MarkFieldsRequiredForContactTracking(oFollowupActivity)
            End With
            Return oFollowupActivity
        End Function

#End Region
#Region "Activity Document Handling"
        ''' <summary>
        ''' Reuses an existing document with the same upload path and description instead of adding
        ''' a duplicate; either a found or a new document is flagged for upload.
        ''' </summary>
        Public Overrides Function CreateActivityDocument(DocumentPath As String, DocumentName As String) As ICustomerActivityDocument
            Dim oDocParams As New System.Collections.Specialized.ListDictionary()
            Dim oActivityDoc As ICustomerActivityDocument = Nothing
            oDocParams.Add("DocumentUploadPath", DocumentPath)
            oDocParams.Add("DocumentDescription", DocumentName)

            oActivityDoc = ActivityDocs.FindObject(oDocParams)

            If oActivityDoc Is Nothing Then
                oActivityDoc = ActivityDocs.AddNew
                With oActivityDoc
                    .DocumentUploadDate = ServerDateTime.Date
                    .DocumentUploadPath = DocumentPath
                    .DocumentDescription = DocumentName
                End With
            End If
            oActivityDoc.IsFileUploadRequired = True
            Return oActivityDoc

        End Function
        ''' <summary>
        ''' Removes the document from ActivityDocs and returns True when it is found, False
        ''' otherwise. Files are queued for server deletion only when this activity is in the
        ''' Retrieved or ClientChangeAccepted state; in any other state the document is only dropped
        ''' from the collection.
        ''' </summary>
        Public Overrides Function DeleteActivityDocument(CustomerActivityDocumentId As Long) As Boolean
            Dim oActivityDoc As ICustomerActivityDocument = Nothing
            Dim bolResult As Boolean = False
            Dim iNextIndex As Integer

            oActivityDoc = ActivityDocs.FindObject("CustomerActivityDocumentId", CustomerActivityDocumentId)

            If Not oActivityDoc Is Nothing Then
                'only delete files once client has been saved
                If Me.ObjectState = BusinessObjectState.Retrieved OrElse
                Me.ObjectState = BusinessObjectState.ClientChangeAccepted Then

                    ' Gets a free slot, growing both arrays if needed, and stores the name and
                    ' activity id at the same index so the two arrays stay aligned.
                    iNextIndex = GetNextAvailableIndex()
                    _FileNameToDelete(iNextIndex) = oActivityDoc.DocumentDescription
                    _FileDocTypeToDelete(iNextIndex) = oActivityDoc.CustomerActivityId.ToString

                End If
                ActivityDocs.Remove(oActivityDoc)
                bolResult = True
            End If

            Return bolResult

        End Function

        ''' <summary>
        ''' Deletes every queued file on the server and returns True if at least one was queued.
        ''' Every slot is walked up to _MaxLengthForActivityDocs, so gaps left between entries are
        ''' handled.
        ''' </summary>
        Public Overrides Function DeleteServerSideActivityDocument() As Boolean
            Dim bolIsDeleted As Boolean = False
            If Not IsArrayEmpty() Then
                Dim sResponseMessage As String
                For i As Integer = 0 To _MaxLengthForActivityDocs
                    If _FileNameToDelete(i) <> "" Then
                        sResponseMessage = ""
                        ' The returned message is assigned to sResponseMessage and then discarded;
                        ' the slot is cleared and counted as deleted whatever the response.
                        sResponseMessage = FileOperation.DeleteFile(UploadResourceType.CustomerActivity, _FileNameToDelete(i), _FileDocTypeToDelete(i))
                        _FileNameToDelete(i) = ""
                        _FileDocTypeToDelete(i) = ""
                        bolIsDeleted = True
                    End If
                Next
                ' Resets every slot to Nothing; the arrays keep their grown size and
                ' _MaxLengthForActivityDocs is not lowered.
                Array.Clear(_FileNameToDelete, 0, _FileNameToDelete.Length)
                Array.Clear(_FileDocTypeToDelete, 0, _FileDocTypeToDelete.Length)
            End If

            Return bolIsDeleted
        End Function
        ''' <summary>
        ''' Returns the first empty slot, or grows both arrays by one and returns the new last
        ''' index. Example: the arrays start with bound 1; after slots 0 and 1 are filled, a third
        ''' call raises the bound to 2 and returns 2.
        ''' </summary>
        Private Function GetNextAvailableIndex() As Integer
            Dim iNextIndex As Integer = -1
            For i As Integer = 0 To _MaxLengthForActivityDocs
                If _FileNameToDelete(i) = "" Then
                    iNextIndex = i
                    Exit For
                End If
            Next

            If iNextIndex = -1 Then
                'resize the arrays to add an element
                ReDim Preserve _FileNameToDelete(_MaxLengthForActivityDocs + 1)
                ReDim Preserve _FileDocTypeToDelete(_MaxLengthForActivityDocs + 1)

                iNextIndex = _MaxLengthForActivityDocs + 1
                _MaxLengthForActivityDocs = _MaxLengthForActivityDocs + 1
            End If

            Return iNextIndex
        End Function
        ''' <summary>
        ''' True when no slot holds a file name.
        ''' </summary>
        Private Function IsArrayEmpty() As Boolean
            For i As Integer = 0 To _MaxLengthForActivityDocs
                If _FileNameToDelete(i) <> "" Then
                    Return False
                End If
            Next
            Return True
        End Function
#End Region
#Region "Validations and Customer Activity History"

        ''' <summary>
        ''' After loading, ResolvedDate is editable only on resolved records, the MRM required-field
        ''' rules are applied, and market and list codes are locked whenever a key code is present.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.ReadOnly("ResolvedDate") = (ResolvedFlag = False)
            MarkFieldsRequiredForContactTracking(Me)
            SetMKTFieldsReadonly(KeyCode.Length > 0)
        End Sub

        ''' <summary>
        ''' Linked fundraising moves plans and appeal activities force their own field values onto
        ''' the row before the employer and on-behalf defaults are applied.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            If Not ProspectMovesPlanInfo Is Nothing Then
                SetProspectMovesPlanRelatedProperties()
            End If
            If Not AppealActivity Is Nothing Then
                SetAppealActivityRelatedProperties()
            End If
            SetPrimaryEmployerAndOnBehalfOf()
            Me.ReadOnly("ResolvedDate") = (ResolvedFlag = False)
        End Sub

        ''' <summary>
        ''' Captures the answer to the follow-up issue only when the resolved flag differs from the
        ''' loaded value; MRM records also need the follow-up date check.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            If OriginalResolvedFlag <> ResolvedFlag Then
                ConfirmFollowUpActivityUpdate()
            End If
            If SubsystemString = "MRM" Then
                FollowupDateShouldBeGreater.Assert(Me)
            End If
        End Sub
        ''' <summary>
        ''' Reads the loaded value of ResolvedFlag: the stored "Y" means True, and any other value,
        ''' or no original at all, counts as False.
        ''' </summary>
        Private ReadOnly Property OriginalResolvedFlag As Boolean
            Get
                If GetOriginalPropertyValue("ResolvedFlag") Is Nothing Then
                    Return False
                End If
                Return (GetOriginalPropertyValue("ResolvedFlag").ToString = "Y")
            End Get
        End Property

        ''' <summary>
        ''' Acts only once the follow-up issue has been answered. Yes sets the update flag and No
        ''' clears it, while any other response leaves it unchanged. The answered issue is then
        ''' removed so it is not raised again; without an answer the flag keeps its previous value.
        ''' </summary>
        Private Sub ConfirmFollowUpActivityUpdate()
            Dim oIssue As IIssue
            Dim sIssueKey As String

            sIssueKey = UpdateFollowUpActivitiesIssue.GetKey(Me)
            oIssue = Me.ValidationIssues.Item(sIssueKey)

            If Not oIssue Is Nothing Then
                If oIssue.Responded Then
                    If oIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                        _UpdateFollowUpRecordsAsResolved = True
                    ElseIf oIssue.Response.StandardResponseValue = StandardResponseEnum.No Then
                        _UpdateFollowUpRecordsAsResolved = False
                    End If
                    'CALNENIX-5219
                    ValidationIssues.Remove(sIssueKey)
                End If
            End If
        End Sub

        ''' <summary>
        ''' After the base save commands, an extra update for the follow-ups is added only for an
        ''' accepted root record (CustomerActivityId equals ParentActivityId) whose resolved flag
        ''' changed and whose user answered Yes.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            Dim oRequestSet As RequestSet = DirectCast(MyBase.GetCommands(), RequestSet)
            If ObjectState = BusinessObjectState.ClientChangeAccepted Then
                If CustomerActivityId = ParentActivityId AndAlso OriginalResolvedFlag <> ResolvedFlag AndAlso _UpdateFollowUpRecordsAsResolved Then
                    Dim oUpdateFollowUpActivitiesRequest As New SimpleRequest("UpdateFollowUpActivities", UpdateFollowUpActivitiesRequest(), Nothing)
                    oRequestSet.Add(oUpdateFollowUpActivitiesRequest)
                End If
            End If
            Return oRequestSet
        End Function

        ''' <summary>
        ''' Builds a single UPDATE that gives every row under this parent the same resolved state: a
        ''' resolved flag with the current server time as resolved date, or an unresolved flag with
        ''' a null date. It also stamps MODDATE and bumps CONCURRENCY_ID.
        ''' </summary>
        Private Function UpdateFollowUpActivitiesRequest() As String
            'Create the update statement for follow-up records

            Dim AlterResolveFlagUpdateStatement As New StringBuilder()
            Dim ResolvedFlagStrValue As String

            With AlterResolveFlagUpdateStatement
                .Append("UPDATE CUS_ACTIVITY ")
                If ResolvedFlag = True Then
                    ResolvedFlagStrValue = "Y"
                    .Append("SET RESOLVED_FLAG = 'Y', RESOLVED_DATE = ")
                    .Append(QuoteString(InvariantDateFormat(ServerDateTime)))
                Else
                    ResolvedFlagStrValue = "N"
                    .Append("SET RESOLVED_FLAG = 'N', RESOLVED_DATE = NULL ")
                End If
                .Append(", MODDATE = ")
                .Append(QuoteString(InvariantDateFormat(ServerDateTime)))
                .Append(", CONCURRENCY_ID = CONCURRENCY_ID + 1 ")

                ' Only rows whose flag differs are touched: resolving sets 'Y' on rows with 'N'.
                ' Rows with a NULL flag do not match, because a SQL comparison with NULL is never
                ' true.
                .AppendFormat("WHERE RESOLVED_FLAG <> '{0}'  AND PARENT_ACTIVITY_ID = {1} ", ResolvedFlagStrValue, CustomerActivityId.ToString())
            End With

            Return AlterResolveFlagUpdateStatement.ToString()

        End Function

        ''' <summary>
        ''' Copies the customer's primary employer into the employer fields, and fills on-behalf-of
        ''' from it only when on-behalf is still empty and the employer id is not.
        ''' </summary>
        Private Sub SetPrimaryEmployerAndOnBehalfOf()
            If Customer IsNot Nothing AndAlso Customer.PrimaryEmployer IsNot Nothing Then
                EmployerMasterCustomer = Customer.PrimaryEmployer.MasterCustomerId
                EmployerSubCustomer = Customer.PrimaryEmployer.SubCustomerId

                If String.IsNullOrEmpty(OnBehalfMasterCustomer) AndAlso Not String.IsNullOrEmpty(EmployerMasterCustomer) Then
                    OnBehalfMasterCustomer = EmployerMasterCustomer
                    OnBehalfSubCustomer = EmployerSubCustomer
                End If
            End If
        End Sub


#End Region
        ''' <summary>
        '''     READ ONLY and not persistent
        ''' </summary>
        Public Overrides ReadOnly Property OrderNoLineNo As String
            Get
                If String.IsNullOrEmpty(Me.OrderNumber) = False Then
                    Return String.Format("{0} / {1}", Me.OrderNumber, Me.OrderLineNumber)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' MRM records require a call type, and a staff member only on the root record; other
        ''' subsystems require neither. The call topic is locked once set on records linked to a
        ''' moves plan or appeal activity, and ResolvedDate is required exactly when the record is
        ''' resolved.
        ''' </summary>
        Private Sub MarkFieldsRequiredForContactTracking(oCustomerActivity As ICustomerActivity)
            With oCustomerActivity

                If .SubsystemString = "MRM" Then
                    .Required("CallTypeCode") = True
                    ' Make Staff required only on original record
                    If .CustomerActivityId = .ParentActivityId Then
                        .Required("StaffUserId") = True
                    Else
                        .Required("StaffUserId") = False
                    End If
                Else
                    .Required("CallTypeCode") = False
                    .Required("StaffUserId") = False
                End If

                oCustomerActivity.ReadOnly("CallTopicCode") = .CallTopicCodeString.Length > 0 AndAlso (.ProspectMovesPlanInfo IsNot Nothing OrElse .AppealActivity IsNot Nothing)

                .Required("ResolvedDate") = .ResolvedFlag
            End With
        End Sub
        ''' <summary>
        ''' Setting the subsystem to MRM turns the record into a contact-tracking root: it gets the
        ''' first CONTACTTRACKING activity code, becomes its own parent, and gets a default call
        ''' type. The required-field rules are reapplied for any subsystem.
        ''' </summary>
        Public Overrides Property Subsystem() As ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(value As ICode)
                MyBase.Subsystem = value
                If SubsystemString = "MRM" Then
                    Me.ActivityCode = ActivityCode.List.GetMatchingCodes("CONTACTTRACKING")(0).ToCodeObject()

                    Me.ParentActivityId = Me.CustomerActivityId

                    Dim sCallType As String
                    sCallType = ReturnDefaultCallTypeCode()

                    ' ReturnDefaultCallTypeCode returns Nothing when no matching call type exists,
                    ' and VB compares Nothing equal to "", so the call type is cleared in that
                    ' case.
                    If sCallType = "" Then
                        Me.CallTypeCode = Nothing
                    Else
                        Me.CallTypeCode = CallTypeCode.List(sCallType).ToCodeObject
                    End If
                End If
                MarkFieldsRequiredForContactTracking(Me)
            End Set
        End Property
        ''' <summary>
        ''' Each change to either customer id reruns ActionsOnCustomerChange to refresh the derived
        ''' customer fields.
        ''' </summary>
        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.MasterCustomerId = Value
                ActionsOnCustomerChange()
            End Set
        End Property
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal Value As Integer)
                MyBase.SubCustomerId = Value
                ActionsOnCustomerChange()
            End Set
        End Property

        Public Overrides Property PersonContacted As String
            Get
                Return MyBase.PersonContacted
            End Get
            Set(value As String)
                MyBase.PersonContacted = value
            End Set
        End Property


        ''' <summary>
        ''' Built once for the customer linked at first access and then reused.
        ''' </summary>
        Public Overrides ReadOnly Property CustomerHeaderHelper As ICustomerHeaderHelper
            Get
                If _CustomerHeaderHelper Is Nothing Then
                    _CustomerHeaderHelper = New CustomerHeaderHelper(Me.Customer)
                End If
                Return _CustomerHeaderHelper
            End Get
        End Property

        ''' <summary>
        ''' Lets callers rerun the customer-derived field updates without changing the customer ids.
        ''' </summary>
        Public Overrides Sub UpdateCustomerActivityInformation()
            ActionsOnCustomerChange()
        End Sub
        ''' <summary>
        ''' The cleared sub customer id is reset through MyBase so the overridden setter does not
        ''' call this method again.
        ''' </summary>
        Private Sub ActionsOnCustomerChange()
            'When they clear the sub_customer_id, automatically set it to zero (0)
            If SourceRow("sub_customer_id") Is DBNull.Value Then
                MyBase.SubCustomerId = 0
            End If

            ' Without a resolved customer, only the sub customer reset above happens.
            If Customer Is Nothing Then
                Exit Sub
            End If
            If Not Customer.PrimaryAddress Is Nothing Then
                AddressLabel = Customer.PrimaryAddress.FormattedDetail & Customer.PrimaryAddress.Address.FormattedAddress
            End If

            CustomerStatusCode = Customer.CustomerStatusCode
            CustomerClassCode = Customer.CustomerClassCode

            ' Company records ("C") use the company's primary contact as reference and have no
            ' employer or on-behalf values; all other records take the primary employer defaults.
            If Customer.RecordType = "C" Then
                'CALNENIX-2577 Setting Reference Master & Sub Customer as Primary Contact of Company
                If Not String.IsNullOrWhiteSpace(Customer.PrimaryContactMasterCustomerId) Then
                    ReferenceMasterCustomer = Customer.PrimaryContactMasterCustomerId
                    ReferenceSubCustomer = Customer.PrimaryContactSubCustomerId
                End If
                EmployerMasterCustomer = Nothing
                EmployerSubCustomer = 0
                OnBehalfMasterCustomer = Nothing
                OnBehalfSubCustomer = 0
            Else
                SetPrimaryEmployerAndOnBehalfOf()
            End If

            ' Individuals ("I") with no person contacted and no reference become their own
            ' reference. PersonContacted is set last because the reference setters above clear it
            ' and refill it from ReferenceCustomer.
            If String.IsNullOrWhiteSpace(PersonContacted) AndAlso
                String.IsNullOrWhiteSpace(ReferenceMasterCustomer) AndAlso Customer.RecordType = "I" Then
                ReferenceMasterCustomer = Customer.MasterCustomerId
                ReferenceSubCustomer = Customer.SubCustomerId
                PersonContacted = Customer.LabelName
            End If
        End Sub

        ''' <summary>
        ''' Only a non-empty reference id triggers the refresh, so clearing the reference keeps the
        ''' current person contacted.
        ''' </summary>
        Public Overrides Property ReferenceMasterCustomer() As String
            Get
                Return MyBase.ReferenceMasterCustomer
            End Get
            Set(ByVal Value As String)
                MyBase.ReferenceMasterCustomer = Value

                'CALNENIX-4753
                If Not String.IsNullOrEmpty(Value) Then
                    ActionsOnReferenceCustomerChange()
                End If

            End Set
        End Property

        ''' <summary>
        ''' The refresh runs only when a reference master id is already present.
        ''' </summary>
        Public Overrides Property ReferenceSubCustomer() As Integer
            Get
                Return MyBase.ReferenceSubCustomer
            End Get
            Set(ByVal Value As Integer)
                MyBase.ReferenceSubCustomer = Value

                'CALNENIX-4753
                If Not String.IsNullOrEmpty(MyBase.ReferenceMasterCustomer) Then
                    ActionsOnReferenceCustomerChange()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Clears the person contacted and then refills it from the reference customer's label name
        ''' when one resolves.
        ''' </summary>
        Private Sub ActionsOnReferenceCustomerChange()
            'PIR # 6418: 01/07/2010: Changes in Activities - Reference changes should clear person contacted
            PersonContacted = String.Empty

            'When they clear the Reference_Sub_Cust, automatically set it to zero (0)
            If SourceRow("Reference_Sub_Cust") Is DBNull.Value Then
                MyBase.ReferenceSubCustomer = 0
            End If
            If ReferenceCustomer IsNot Nothing Then
                ' When the loaded reference customer no longer matches the current ids, its child
                ' entry is marked unfilled before LabelName is read.
                If Not (ReferenceCustomer.MasterCustomerId = ReferenceMasterCustomer AndAlso
                        ReferenceCustomer.SubCustomerId = ReferenceSubCustomer) Then
                    Children("ReferenceCustomer").IsFilled = False
                End If
                PersonContacted = ReferenceCustomer.LabelName
            End If
        End Sub

        ''' <summary>
        ''' Every topic or subtopic change reruns AssignBestStaffToHandleCall, which can overwrite
        ''' the staff member already chosen.
        ''' </summary>
        Public Overrides Property CallTopicCode() As ICode
            Get
                Return MyBase.CallTopicCode
            End Get
            Set(oParent As ICode)
                MyBase.CallTopicCode = oParent
                AssignBestStaffToHandleCall()
            End Set
        End Property


        Public Overrides Property CallTopicSubcode() As ICode
            Get
                Return MyBase.CallTopicSubcode
            End Get
            Set(value As ICode)
                MyBase.CallTopicSubcode = value
                AssignBestStaffToHandleCall()
            End Set
        End Property

        ''' <summary>
        ''' Loads, once, the records whose ParentActivityId is this record's id, leaving out the
        ''' root row itself, and sorts them newest first.
        ''' </summary>
        Public Overrides ReadOnly Property FollowUpActivities() As ICustomerActivities
            Get
                If _ActivitiesContactTracking Is Nothing Then
                    _ActivitiesContactTracking = Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities")
                    With _ActivitiesContactTracking
                        .Filter.Add("ParentActivityId", CustomerActivityId)
                        ' Raw filter that excludes the root row, whose own id equals its parent
                        ' id.
                        .Filter.Add(New FilterItem(" cus_activity_id <> parent_activity_id"))
                        .Fill()
                        .Sort("ActivityDate", ComponentModel.ListSortDirection.Descending)
                    End With
                End If
                Return _ActivitiesContactTracking
            End Get
        End Property

        ''' <summary>
        ''' Changing the flag on a saved record with follow-ups raises UpdateFollowUpActivitiesIssue
        ''' unless an answered one is already present. Any answer is then captured before the value
        ''' is stored. Resolving stamps ResolvedDate with the server time; unresolving clears it,
        ''' writes DBNull to the row and locks the field.
        ''' </summary>
        Public Overrides Property ResolvedFlag() As Boolean
            Get
                Return MyBase.ResolvedFlag
            End Get
            Set(value As Boolean)

                'CALNENIX-5219
                Dim bFollowupActivityValidationAccepted As Boolean = False

                'If user presses accept for most recent alert
                If Me.ValidationIssues.Count > 0 Then
                    For Each validationIssue As IIssue In Me.ValidationIssues
                        If TypeOf validationIssue Is UpdateFollowUpActivitiesIssue AndAlso validationIssue.Responded = True Then
                            bFollowupActivityValidationAccepted = True
                            Exit For
                        End If
                    Next
                End If

                ' Because of AndAlso, FollowUpActivities is filled from the database only for
                ' records that are not new, and is filled before the value comparison is made.
                If Not bFollowupActivityValidationAccepted Then
                    'Follow up records will not be updated on adding new activity
                    UpdateFollowUpActivitiesIssue.Assert(IsNewObjectFlag = False AndAlso FollowUpActivities.Count > 0 AndAlso MyBase.ResolvedFlag <> value, Me, value)
                End If

                'CALNENIX-5219
                ConfirmFollowUpActivityUpdate()
                MyBase.ResolvedFlag = value

                If value = True Then
                    Me.ReadOnly("ResolvedDate") = False
                    ' ResolvedDate is unlocked first so the timestamp can be written.
                    ResolvedDate = ServerDateTime
                    NotifyPropertyChanged("ResolvedDate")
                    If IsNewObjectFlag AndAlso ResolvedFlag AndAlso SubsystemString = "MRM" Then
                        FollowupDate = Nothing
                    End If
                Else
                    Me.ReadOnly("ResolvedDate") = False
                    ResolvedDate = Nothing
                    'In case of delete on resolved_date, provide NULL updating
                    SourceRow("Resolved_Date") = DBNull.Value
                    Me.ReadOnly("ResolvedDate") = True
                    NotifyPropertyChanged("ResolvedDate")
                    If IsNewObjectFlag AndAlso ResolvedFlag AndAlso SubsystemString = "MRM" Then
                        FollowupDate = Nothing
                    End If
                End If
                ' MyBase.ResolvedFlag already holds the new value here, so the date's required
                ' state follows it.
                Required("ResolvedDate") = MyBase.ResolvedFlag

            End Set
        End Property


        ''' <summary>
        ''' A contact can be marked private only when a staff member is set; otherwise
        ''' CannotMarkPrivate is asserted, the flag is put back to False through MyBase and the
        ''' change is notified.
        ''' </summary>
        Public Overrides Property PrivateContactFlag() As Boolean
            Get
                Return MyBase.PrivateContactFlag
            End Get
            Set(value As Boolean)
                MyBase.PrivateContactFlag = value
                If value Then
                    If StaffUserId Is Nothing OrElse Utilities.StringsEqual(StaffUserIdString, "") Then
                        CannotMarkPrivate.Assert(True, Me, "PrivateContactFlag")
                        CannotMarkPrivate.Assert(False, Me, "PrivateContactFlag")
                        MyBase.PrivateContactFlag = False
                        NotifyPropertyChanged("PrivateContactFlag")

                        Exit Property
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Clearing the staff member also clears the private flag, and an inactive staff member
        ''' raises InactiveStaffUserIssue.
        ''' </summary>
        Public Overrides Property StaffUserId() As ICode
            Get
                Return MyBase.StaffUserId
            End Get
            Set(ByVal Value As ICode)
                MyBase.StaffUserId = Value

                If StaffUserId Is Nothing OrElse Utilities.StringsEqual(StaffUserIdString, "") Then
                    PrivateContactFlag = False
                End If

                InactiveStaffUserIssue.Assert(Not StaffUserInfo Is Nothing AndAlso Not StaffUserInfo.ActiveFlag, Me)

            End Set
        End Property

        ''' <summary>
        ''' Built once from a SecUser for this record's organization and unit and cached until the
        ''' setter replaces it.
        ''' </summary>
        Public Overrides Property StaffUserIdActiveList() As ICodeList
            Get
                If _oStaffUserIdActiveList Is Nothing Then
                    Dim User As SecUser = Nothing
                    User = New SecUser(Nothing, Nothing, Me, OrganizationId, OrganizationUnitId, "Y", "Y")
                    If Not User Is Nothing Then
                        _oStaffUserIdActiveList = New CodeList()
                        _oStaffUserIdActiveList = User.List
                    End If
                End If
                Return _oStaffUserIdActiveList
            End Get
            Set(value As ICodeList)
                _oStaffUserIdActiveList = value
            End Set
        End Property

        ''' <summary>
        ''' Lists every subsystem except MRM; the code sets MRM through the Subsystem setter and the
        ''' fundraising links.
        ''' </summary>
        Public Overrides ReadOnly Property SubsystemList() As ICodeList
            Get
                If _oSubsystemList Is Nothing Then
                    _oSubsystemList = New CodeList()
                    Dim code As ICodeEntry

                    For Each code In Me.Subsystem.List
                        If Not Utilities.StringsEqual(code.Code, "MRM") Then
                            _oSubsystemList.Add(code.Code, code.Description)
                        End If
                    Next
                End If
                Return _oSubsystemList
            End Get
        End Property

        ''' <summary>
        ''' Lists every activity code except CONTACTTRACKING, which is set in code for MRM records.
        ''' </summary>
        Public Overrides ReadOnly Property ActivityCodeList() As ICodeList
            Get
                If _oActivityCodeList Is Nothing Then
                    _oActivityCodeList = New CodeList()
                    Dim code As ICodeEntry

                    For Each code In Me.ActivityCode.List
                        If Not Utilities.StringsEqual(code.Code, "CONTACTTRACKING") Then
                            _oActivityCodeList.Add(code.Code, code.Description)
                        End If
                    Next
                End If
                Return _oActivityCodeList
            End Get
        End Property

        ''' <summary>
        '''     READ ONLY and not persistent
        ''' </summary>
        Public Overrides ReadOnly Property MoreSubjectsCount As Integer
            Get
                Return MoreSubjects.Count
            End Get
        End Property
        Public Overrides ReadOnly Property AttachmentsCount As Integer
            Get
                Return ActivityDocs.Count
            End Get
        End Property
        Public Overrides ReadOnly Property ReferenceProductsCount As Integer
            Get
                Return ReferenceProducts.Count
            End Get
        End Property
        ''' <summary>
        ''' Falls back to a database lookup of the topic's subcode description when no subcode is
        ''' set but a topic is.
        ''' </summary>
        Public Overrides ReadOnly Property CallTopicSubCodeDescription As String
            Get
                Dim sDescription As String = CallTopicSubcodeString
                If sDescription.Length = 0 AndAlso CallTopicCodeString.Length > 0 Then
                    sDescription = GetDescriptionForTopicSubCode()
                End If
                Return sDescription
            End Get
        End Property

        ''' <summary>
        ''' A non-empty key code with no matching KeyCodeInfo raises InvalidCodeIssue and is then
        ''' cleared along with the market and list codes. A valid key copies its market and list
        ''' codes, which pass through their own validating setters, and then locks both fields.
        ''' </summary>
        Public Overrides Property KeyCode() As String
            Get
                Return MyBase.KeyCode
            End Get
            Set(Value As String)
                MyBase.KeyCode = Value

                'CALNENIX-4915 - Adding validation for invalid KEY_CODE
                InvalidCodeIssue.Assert(KeyCode.Length > 0 AndAlso KeyCodeInfo Is Nothing, Me, "KeyCode")
                ' Unlocks the market and list codes before they are reassigned; they are locked
                ' again only after a valid key code has filled them.
                SetMKTFieldsReadonly(False)

                If Not MyBase.KeyCode.Length = 0 AndAlso Not KeyCodeInfo Is Nothing Then
                    Me.MarketCode = KeyCodeInfo.MarketCode
                    Me.ListCode = KeyCodeInfo.ListCode
                    SetMKTFieldsReadonly(True)
                Else
                    Me.MarketCode = String.Empty
                    Me.ListCode = String.Empty
                    MyBase.KeyCode = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' A non-empty list code with no ListCodeInfo raises InvalidCodeIssue and is reset to
        ''' empty.
        ''' </summary>
        Public Overrides Property ListCode() As String
            Get
                Return MyBase.ListCode
            End Get
            Set(Value As String)
                MyBase.ListCode = Value

                'CALNENIX-4915 - Adding validation for invalid LIST_CODE
                Dim bIsInvalidListCode As Boolean = ListCode.Length > 0 AndAlso ListCodeInfo Is Nothing
                InvalidCodeIssue.Assert(bIsInvalidListCode, Me, "ListCode")
                If bIsInvalidListCode Then
                    MyBase.ListCode = String.Empty
                    'E_SINVALIDCODE: The list code entered is invalid
                End If
            End Set
        End Property

        ''' <summary>
        ''' A market code is rejected when it is unknown or inactive; the issue is raised and the
        ''' value reset to empty.
        ''' </summary>
        Public Overrides Property MarketCode() As String
            Get
                Return MyBase.MarketCode
            End Get
            Set(Value As String)
                MyBase.MarketCode = Value

                'CALNENIX-4915 - Adding validation for invalid MARKET_CODE
                Dim bIsInvalidMarketCode As Boolean = MarketCode.Length > 0 AndAlso
                                           (MarketCodeInfo Is Nothing OrElse
                                            (Not MarketCodeInfo Is Nothing AndAlso MarketCodeInfo.ActiveFlag = False))
                InvalidCodeIssue.Assert(bIsInvalidMarketCode, Me, "MarketCode")
                If bIsInvalidMarketCode Then
                    'E_SINVALIDCODE: The market code entered is invalid
                    MyBase.MarketCode = String.Empty
                End If

            End Set
        End Property

        ''' <summary>
        ''' Once the plan id resolves to a moves plan, that plan's customer, codes and fund data
        ''' overwrite this record's fields.
        ''' </summary>
        Public Overrides Property FundRaisingProspectMovesPlanId() As Long
            Get
                Return MyBase.FundRaisingProspectMovesPlanId
            End Get
            Set(Value As Long)
                MyBase.FundRaisingProspectMovesPlanId = Value
                If Not ProspectMovesPlanInfo Is Nothing Then
                    SetProspectMovesPlanRelatedProperties()
                End If
            End Set
        End Property


        ''' <summary>
        ''' Once the id resolves to an appeal activity, its codes and fund data overwrite this
        ''' record's fields.
        ''' </summary>
        Public Overrides Property FundRaisingAppealActivityId() As Long
            Get
                Return MyBase.FundRaisingAppealActivityId
            End Get
            Set(Value As Long)
                MyBase.FundRaisingAppealActivityId = Value
                If Not AppealActivity Is Nothing Then
                    SetAppealActivityRelatedProperties()
                End If
            End Set
        End Property

        Public Overrides Property IsActivityDocumentDeleteRequired() As Boolean
            Get
                Return _IsActivityDocumentDeleteRequired
            End Get
            Set(Value As Boolean)
                _IsActivityDocumentDeleteRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' Empty when no appeal activity is linked.
        ''' </summary>
        Public Overrides ReadOnly Property AppealActivityDescription() As String
            Get
                If Not AppealActivity Is Nothing Then
                    Return AppealActivity.Description
                End If
                Return ""
            End Get
        End Property

        Private Sub SetMKTFieldsReadonly(boolReadonly As Boolean)
            Me.ReadOnly("MarketCode") = boolReadonly
            Me.ReadOnly("ListCode") = boolReadonly
        End Sub

        ''' <summary>
        ''' Returns the description of the first CALL_TOPIC subcode row under MRM for the current
        ''' topic code, or an empty string when no row comes back.
        ''' </summary>
        Private Function GetDescriptionForTopicSubCode() As String
            Dim oDataSet As DataSet
            Dim sSelect As SimpleRequest
            Dim sDescription As String = String.Empty
            Dim sbSelect As New StringBuilder

            With sbSelect
                .Append("select descr from app_subcode where type='CALL_TOPIC' and subsystem='MRM'")
                .Append(" and code =")
                .Append(QuoteString(CallTopicCodeString))
            End With

            sSelect = New SimpleRequest("CALL_TOPIC_SUB_CODE", sbSelect.ToString, Nothing)
            oDataSet = Me.ReturnDataTableQuery(sSelect)
            If Not oDataSet Is Nothing AndAlso oDataSet.Tables.Count = 1 AndAlso oDataSet.Tables(0).Rows.Count > 0 Then
                sDescription = CStr(oDataSet.Tables(0).Rows(0)("DESCR"))
            End If

            Return sDescription

        End Function
        ''' <summary>
        ''' Runs the request through App.GetData and unpacks the result set into a DataSet;
        ''' exceptions from either call reach the caller.
        ''' </summary>
        Private Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet
            Dim oRequestSet As RequestSet = Nothing
            Dim oResultSet As IResultSet = Nothing
            Dim oTempDataSet As DataSet = Nothing
            Try
                oRequestSet = New RequestSet()
                oResultSet = App.GetData(pSelectRequest)

                oTempDataSet = oResultSet.Unpack()
            Catch ex As Exception
                Throw ex
            Finally
                If Not oRequestSet Is Nothing Then
                    oRequestSet.Clear()
                    oRequestSet = Nothing
                End If
            End Try

            Return oTempDataSet
        End Function

        ''' <summary>
        ''' Checks the current call type, or "PHONE-INBOUND" when none is set, against the MRM
        ''' CALL_TYPE codes and returns it only if found, otherwise Nothing. Example: an empty call
        ''' type returns "PHONE-INBOUND" only when that code exists.
        ''' </summary>
        Private Function ReturnDefaultCallTypeCode() As String
            'CALNENIX-4974 Reviewing the default settings for 'Call/Correspondence Activities' 
            'fields while keying in a new record for Contact Tracking

            Dim oDataSet0 As DataSet
            Dim sSelect0 As SimpleRequest
            Dim sbSelect0 As New StringBuilder
            Dim sType As String

            If CallTypeCodeString = "" Then
                sType = "PHONE-INBOUND"
            Else
                sType = CallTypeCodeString
            End If

            Try
                With sbSelect0
                    .Append("select code from app_code where type='CALL_TYPE' and subsystem='MRM'")
                    .Append(" and code =")
                    .Append(QuoteString(sType))
                End With
                sSelect0 = New SimpleRequest("DEFAULT_CALL_TYPES", sbSelect0.ToString, Nothing)
                oDataSet0 = Me.ReturnDataTableQuery(sSelect0)
            Catch ex As Exception
                ' Query failures are rethrown with a message that names the lookup, keeping the
                ' original as inner exception.
                Throw New Exception("Error while finding default call type code", ex)
            End Try

            Try
                If oDataSet0 IsNot Nothing AndAlso oDataSet0.Tables.Count = 1 AndAlso oDataSet0.Tables(0).Rows.Count > 0 Then
                    Return sType
                End If
            Catch ex0 As Exception
                Throw ex0
            Finally
                ' The Finally block disposes the DataSet on the success path as well, after the
                ' return value has been chosen.
                If oDataSet0 IsNot Nothing Then
                    oDataSet0.Dispose()
                    oDataSet0 = Nothing
                End If
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Picks the staff member assigned the fewest calls for the current topic and subtopic
        ''' within the business context's organization and unit, sets StaffUserId to them and
        ''' returns their id. It returns "" and keeps the current staff member when no assignment
        ''' row matches.
        ''' </summary>
        Public Overrides Function AssignBestStaffToHandleCall() As String
            'CALNENIX-3779 - 11/17/2017
            'Assign staff person with least number of calls assigned 
            'for that Call Topic/Sub Topic combination, for that specific 
            'org and org-unit Id

            Dim oDataSet As DataSet
            Dim sSelect As SimpleRequest
            Dim sbSelect As New StringBuilder
            Dim sbCriteria As New StringBuilder

            ' The same criteria text is used twice, for the outer rows and inside the MIN
            ' subquery, so only rows tied for the lowest calls_assigned in this exact group are
            ' returned. An empty topic or subtopic matches NULL columns.
            With sbCriteria
                .Append(" where ")
                .Append(" Org_Id =")
                .Append(QuoteString(BusinessContext.OrgId))
                .Append(" And Org_Unit_Id  =")
                .Append(QuoteString(BusinessContext.OrgUnitId))
                .Append(" And call_topic_code  ")
                If CallTopicCodeString.Length > 0 Then
                    .Append("=")
                    .Append(QuoteString(CallTopicCodeString))
                Else
                    .Append(" is null ")
                End If
                .Append(" And call_topic_subcode  ")
                If CallTopicSubcodeString.Length > 0 Then
                    .Append("=")
                    .Append(QuoteString(CallTopicSubcodeString))
                Else
                    .Append(" is null ")
                End If
            End With

            Try

                With sbSelect
                    .Append(" Select staff_user_id")
                    .Append(" from mrm_staff_assignment ")
                    .Append(sbCriteria.ToString())
                    .Append(" and calls_assigned=(")
                    .Append(" select min(calls_assigned) from mrm_staff_assignment")
                    .Append(sbCriteria.ToString())
                    .Append(" )")

                End With

                sSelect = New SimpleRequest("STAFF_WITH_LEAST_CALLS", sbSelect.ToString, Nothing)
                oDataSet = Me.ReturnDataTableQuery(sSelect)
            Catch ex As Exception
                Throw New Exception("Error while finding staff assigned for call", ex)
            End Try

            Try
                ' On a tie the first row returned wins; assigning through the StaffUserId property
                ' also runs its private-flag and inactive-staff checks.
                If oDataSet IsNot Nothing AndAlso oDataSet.Tables.Count = 1 AndAlso oDataSet.Tables(0).Rows.Count > 0 Then
                    'CALNENIX-5031: Handling error while inactivating Staff
                    StaffUserId = StaffUserId.List(Convert.ToString(oDataSet.Tables(0).Rows(0)(0))).ToCodeObject()
                    Return StaffUserIdString
                End If
                Return ""

            Catch ex As Exception
                Throw ex
            Finally
                If oDataSet IsNot Nothing Then
                    oDataSet.Dispose()
                    oDataSet = Nothing
                End If
            End Try

        End Function


        ''' <summary>
        ''' All values are written through MyBase, so the overridden setters' cascades do not run:
        ''' no customer refresh, staff reassignment or code validation. The record becomes an MRM
        ''' contact-tracking root for the plan's customer, with the call topic locked and the appeal
        ''' set to the " " code.
        ''' </summary>
        Private Sub SetProspectMovesPlanRelatedProperties()
            Dim oProspectMovesPlan As IFundRaisingProspectMovesPlan = MyBase.ProspectMovesPlanInfo
            MyBase.MasterCustomerId = oProspectMovesPlan.MasterCustomerId
            MyBase.SubCustomerId = oProspectMovesPlan.SubCustomerId
            MyBase.Subsystem = MyBase.Subsystem.List("MRM").ToCodeObject()
            MyBase.ActivityCode = MyBase.ActivityCode.List("CONTACTTRACKING").ToCodeObject()
            MyBase.ActivitySubcode = MyBase.ActivitySubcode.List("FND_MOVES_TASK_ACTIVITY").ToCodeObject()
            MyBase.CallTopicCode = MyBase.CallTopicCode.List("FUNDRAISING_MOVES_PLAN").ToCodeObject()
            MyBase.ReadOnly("CallTopicCode") = True
            MyBase.DetailDisplayFlag = True
            MyBase.PrivateContactFlag = False

            MyBase.Fund = MyBase.Fund.List(oProspectMovesPlan.Fund).ToCodeObject
            MyBase.Campaign = MyBase.Campaign.List(oProspectMovesPlan.Campaign).ToCodeObject
            MyBase.Appeal = MyBase.Appeal.List(" ").ToCodeObject()

            'CALNENIX-2509
            MyBase.ParentActivityId = MyBase.CustomerActivityId
        End Sub


        ''' <summary>
        ''' Like the moves-plan case, this writes through MyBase, so the record is marked resolved
        ''' without the follow-up prompt or a ResolvedDate stamp. The key, market and list codes are
        ''' copied without validation, and the customer is left unchanged.
        ''' </summary>
        Private Sub SetAppealActivityRelatedProperties()
            Dim oAppealActivity As IFundRaisingAppealActivity = MyBase.AppealActivity

            MyBase.Subsystem = MyBase.Subsystem.List("MRM").ToCodeObject()
            MyBase.ActivityCode = MyBase.ActivityCode.List("CONTACTTRACKING").ToCodeObject()
            MyBase.ActivitySubcode = MyBase.ActivitySubcode.List("FND_APPEAL_ACTIVITY").ToCodeObject()
            MyBase.CallTypeCode = MyBase.CallTypeCode.List(oAppealActivity.AppealActivityCodeString).ToCodeObject()
            MyBase.CallTopicCode = MyBase.CallTopicCode.List("FND_APPEAL_ACTIVITY").ToCodeObject()
            MyBase.ReadOnly("CallTopicCode") = True
            MyBase.ResolvedFlag = True
            MyBase.KeyCode = oAppealActivity.KeyCode()
            MyBase.MarketCode = oAppealActivity.MarketCode()
            MyBase.ListCode = oAppealActivity.ListCode()
            MyBase.DetailDisplayFlag = True
            MyBase.PrivateContactFlag = False

            MyBase.Fund = MyBase.Fund.List(oAppealActivity.Fund).ToCodeObject
            MyBase.Campaign = MyBase.Campaign.List(oAppealActivity.Campaign).ToCodeObject
            MyBase.Appeal = MyBase.Appeal.List(oAppealActivity.Appeal).ToCodeObject()

            MyBase.AppealActivityCode = MyBase.AppealActivityCode.List(oAppealActivity.AppealActivityCodeString).ToCodeObject()

        End Sub
        ''' <summary>
        ''' Delegates to the linked customer record's LastFirstName.
        ''' </summary>
        Public Overrides ReadOnly Property LastFirstName As String
            Get
                'PIR 15997 - XLs format Exports do not include value for Last Name for exported orders
                Return Me.Customer.LastFirstName

            End Get
        End Property
    End Class
End Namespace

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.CommitteeInfo.CommitteeInfoRules
Imports CALNENIX.Common
Namespace CommitteeInfo

    ''' <summary>
    ''' This is a committee member row. It validates position, voting status, term dates, seat
    ''' limits and duplicates against the committee structure effective at BeginDate, and defaults
    ''' the address, representing customer and end date.
    ''' </summary>
    <Serializable()> _
    Public Class CommitteeMember

        Inherits CALNENIX.API.Generated.CommitteeInfo.CommitteeMember
        Private _boolSelectMember As Boolean
        Private _PositionCodeWithOutActiveFlagList As ICodeList = Nothing
        Private _PositionCodeDescription As String = String.Empty
        Private _positionCodeDescriptionCode As String = Nothing
        Private _positionCodeDisplayOrder As String = String.Empty
        ''' <summary>
        ''' _positionCodeDisplayOrder holds the position code whose order is cached, not an order.
        ''' This field holds the order itself.
        ''' </summary>
        Private _positionDisplayOrder As Integer = 0

        ''' <summary>
        ''' This is the deserialization constructor; the base restores its state from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(Byval Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Get Committee Member LabelName
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property CommitteeMemberLabelName() As String
            Get
                Return MemberCustomer.LabelName
            End Get
        End Property

        ''' <summary>
        ''' Get committe member LastfirstName
        ''' </summary>
        ''' <value></value>
        Public Overrides Readonly Property CommitteeMemberLastFirstName() As String
            Get
                Return MemberCustomer.LastFirstName
            End Get
        End Property

        ''' <summary>
        ''' Returns Primary Email Address of The Customer
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property PrimaryEmail As String
            Get
                Return MemberCustomer.PrimaryEmailAddress
            End Get
        End Property

        ''' <summary>
        ''' Returns Primary Phone No of The Customer
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property PrimaryPhone As String
            Get
                Return MemberCustomer.PrimaryPhone
            End Get
        End Property

        ''' <summary>
        ''' Sets and gets Address Id
        ''' </summary>
        ''' <value></value>
        Public Overrides Property MemberAddressId As Long
            Get
                Return MyBase.MemberAddressId
            End Get
            Set(value As Long)
                MyBase.MemberAddressId = value
                ' The issue is raised when the id does not resolve to an address and cleared
                ' otherwise.
                CALNENIX.API.Base.CommitteeInfo.InvalidAddressSpecifiedForCommitteeMember.Assert((MemberAddress Is Nothing), Me)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the member master customer
        ''' </summary>
        ''' <value></value>
        Public Overrides Property MemberMasterCustomer() As String
            Get
                Return MyBase.MemberMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.MemberMasterCustomer = value
                ' Defaults run after each part of the key is set, so setting the master and then
                ' the sub looks the customer up twice. The representing customer is only defaulted
                ' while it is empty, so it keeps the employer found on the first run.
                DefaultPrimaryAddressForTheCommitteeMember()
                DefaultRepresentingCustomerForMember()
            End Set
        End Property

        Public Overrides Property MemberSubCustomer() As Integer
            Get
                Return MyBase.MemberSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.MemberSubCustomer = value
                DefaultPrimaryAddressForTheCommitteeMember()
                DefaultRepresentingCustomerForMember()
            End Set
        End Property

        Public Overrides Property PositionCode As ICode
            Get
                Return MyBase.PositionCode
            End Get
            Set(ByVal Value As ICode)
                ' A blank code is stored without any validation, structure lookup or defaulting.
                ' Value itself must not be Nothing.
                If Value.Code.Length = 0 Then
                    MyBase.PositionCode = Value
                    Return
                End If

                ' Both checks run before any issue is asserted. The active check queries the
                ' database on every non-blank set.
                Dim IsPositonValid As Boolean = IsPositionCodeValid(Value)
                Dim IsPositionActive As Boolean = IsPositionCodeActive(Value)

                'Assert only when position code dose not exists and don't assert code is valid or inactive
                InvalidCommitteePositionCode.Assert(Not IsPositonValid, Me)

                If Not IsPositionActive Then
                    If Not Me.ValidationIssues.Contains(InactiveCommitteePositionCode.GetKey(Me)) Then
                        InactiveCommitteePositionCode.Assert(True, Me)
                    End If
                Else
                    InactiveCommitteePositionCode.Assert(False, Me)
                End If

                ' Only a code that is both valid and active is stored. Otherwise the old value
                ' stays, and the change notification makes bindings re-read it.
                If IsPositonValid AndAlso IsPositionActive Then
                    MyBase.PositionCode = Value
                    'default other set of values based on Position and Voting Status
                    DefaultRepCustAndVotingStatus()
                Else
                    NotifyPropertyChanged("PositionCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets collection of positions codes with non applicable active flag value
        ''' </summary>
        ''' <value></value>
        Private ReadOnly Property PositionCodeWithOutActiveFlagList As ICodeList
            Get
                ' This is loaded once per instance with every COM/POSITION code regardless of
                ' ACTIVE_FLAG, so descriptions of inactive codes still resolve.
                If _PositionCodeWithOutActiveFlagList Is Nothing Then
                    _PositionCodeWithOutActiveFlagList = New CodeList
                    Dim oApplicationCodes As IApplicationCodes
                    Dim oApplicationCode As IApplicationCode
                    oApplicationCodes = GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes")
                    oApplicationCodes.FillMode = Enumerations.CollectionFillModeEnum.DistinctSqlJoin
                    oApplicationCodes.Filter.Add("Subsystem", "COM")
                    oApplicationCodes.Filter.Add("Type", "POSITION")
                    oApplicationCodes.Fill()
                    For Each oApplicationCode In oApplicationCodes
                        _PositionCodeWithOutActiveFlagList.Add(oApplicationCode.Code, oApplicationCode.Description)
                    Next
                End If
                Return _PositionCodeWithOutActiveFlagList
            End Get
        End Property
        ''' <summary>
        ''' Gets the description of position code
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property PositionCodeDescriptionDisplay() As String
            Get
                ' The description is cached per position code and is looked up again when the
                ' position code changes afterwards.
                If String.IsNullOrEmpty(_PositionCodeDescription) OrElse Not String.Equals(_positionCodeDescriptionCode, PositionCodeString) Then
                    _PositionCodeDescription = PositionCodeWithOutActiveFlagList(PositionCodeString).Description
                    _positionCodeDescriptionCode = PositionCodeString
                End If
                Return _PositionCodeDescription
            End Get
        End Property
        ''' <summary>
        ''' Gets Position code display list
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property PositionCodeDisplayList() As ICodeList
            Get
                Dim oCodeList As ICodeList = Nothing
                If Me.ObjectState <> Enumerations.BusinessObjectState.Added AndAlso String.IsNullOrEmpty(PositionCode.Description) AndAlso Not PositionCodeWithOutActiveFlagList Is Nothing Then
                    oCodeList = _PositionCodeWithOutActiveFlagList
                Else
                    oCodeList = PositionCode.List
                End If
                Return oCodeList
            End Get
        End Property

        ''' <summary>
        ''' This indicates whether the Position Code specified is with in the list of Position Codes controlled by Committee Structure if the EnforceCommitteeStructureFlag is set to True
        ''' </summary>
        ''' <param name="NewPositionCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsPositionCodeValid(ByVal NewPositionCode As ICode) As Boolean

            'All position codes are considered valid if the EnforceCommitteeStructureFlag is set to false
            Dim IsPositionValid As Boolean = True

            'If EnforceCommitteeStructureFlag, only Positions controlled by commtee structure are considered
            If CommitteeCustomer.EnforceCommitteeStructureFlag Then
                ' The structure is the one effective at BeginDate, so BeginDate must be set before
                ' PositionCode for this check to use the right structure.
                Dim oCallstructureMaster As ICommitteeStructureMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)

                #Region "If no effective committee structures are defined"
                ' When no effective structure exists, every position code is accepted.
                If (oCallstructureMaster Is Nothing) Then
                    Return True
                End If
                #End Region

                #Region "If effective structure is defined for the given date"
                IsPositionValid = oCallstructureMaster.PositionListForCommittee.Contains(NewPositionCode.Code)
                #End Region
            End If
            Return IsPositionValid
        End Function

        ''' <summary>
        '''     This inidcates whether the position code specified by the user is Active. Returns true if the code is found and is active. False otherwise
        ''' </summary>
        ''' <param name="NewPositionCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsPositionCodeActive(ByVal NewPositionCode As ICode) As Boolean
            Dim isActive As Boolean = False
            Dim oExistsRequest As New CALNENIX.SqlObjects.ExistsRequest("APP_CODE")
            Dim QueryResult As IQueryResult
            With oExistsRequest
                .Tables.Add("APP_CODE")
                .QueryParameters.Add("APP_CODE", "SUBSYSTEM", "SUBSYSTEM", "COM")
                .QueryParameters.Add("APP_CODE", "TYPE", "TYPE", "POSITION")
                .QueryParameters.Add("APP_CODE", "CODE", "CODE", NewPositionCode.Code.ToString())
                .QueryParameters.Add("APP_CODE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y")
            End With

            QueryResult = App.Execute(oExistsRequest)
            ' A failed query counts as inactive, so the result is True only when the query
            ' succeeds and returns a row.
            If QueryResult.Success Then
                isActive = QueryResult.DataSet.Tables(0).Rows.Count > 0
            End If
            Return isActive
        End Function

        ''' <summary>
        ''' This method sets default values for other properties based on position Code, and voting status code.
        ''' For Example: If Voting Status Code is set to "AM20" and then user selects Position Code "OUTOFF" then default values are set for 
        ''' RepresentingMasterCustomer, RepresentingSubCustomer, VotingStatusCodeString
        ''' </summary>
        Private Sub DefaultRepCustAndVotingStatus()
            Dim oCommStruct As ICommitteeStructureMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)
            If (oCommStruct Is Nothing) Then
                Exit Sub
            Else
                Dim strArrayList As List(Of ICommitteeStructureDetail)
                strArrayList = (From oq As ICommitteeStructureDetail In oCommStruct.Details
                                Where oq.PositionCodeString = PositionCodeString
                                Select oq).ToList()

                ' Defaults are applied only when exactly one structure detail has this position.
                ' With none, or with several (for example one per voting status), the current
                ' values stay unchanged.
                If strArrayList.Count = 1 Then
                    With strArrayList(0)
                        RepresentingMasterCustomer = .RepresentingMasterCustomer
                        RepresentingSubCustomer = .RepresentingSubCustomer
                        VotingStatusCodeString = .VotingStatusCodeString
                        PositionSubcodeString = .PositionSubCodeString
                        ' This writes MyBase.EndDate, so the EndDate setter's range issue is not
                        ' re-evaluated here. GetTermEndDate reads the voting status assigned just
                        ' above, so this line must come after it.
                        MyBase.EndDate = GetTermEndDate()
                    End With

                End If
            End If
        End Sub
        ''' <summary>
        ''' Gets or sets begin date with validations based on the commitee structure. 
        ''' End date is set depending on the term associated with comm structure record for this member.
        ''' When the begin date is changed, position code defaults to blank.
        ''' </summary>
        ''' <value></value>
        Public Overrides Property BeginDate() As Date
            Get
                Return MyBase.BeginDate
            End Get
            Set(ByVal Value As Date)
                Dim prevBeginDate As Date = MyBase.BeginDate
                MyBase.BeginDate = Value
                ' This goes through the EndDate setter so the end-before-begin issue is
                ' re-evaluated for the new begin date.
                EndDate = GetTermEndDate() 'Indirectly calls Enddate set Property.
                ' CommitteeMasterCustomer is tested before CommitteeCustomer is read, and the
                ' reset only happens when the date part actually changed.
                If prevBeginDate.Date <> MyBase.BeginDate.Date AndAlso CommitteeMasterCustomer.Length > 0 AndAlso (Not CommitteeCustomer Is Nothing) AndAlso CommitteeCustomer.EnforceCommitteeStructureFlag Then
                    ' A new begin date can select a different effective structure, so the position
                    ' is blanked. Assigning through MyBase skips the PositionCode setter's
                    ' validation and defaulting.
                    MyBase.PositionCode = MyBase.PositionCode.List("").ToCodeObject()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns End Date from based on the term associated the commmittee structure for this member.
        ''' </summary>
        ''' <returns></returns>
        Private Function GetTermEndDate() As Date
            Dim oCommStrMaster As ICommitteeStructureMaster = Nothing
            Dim oCommStrDetail As ICommitteeStructureDetail = Nothing

            ' The current EndDate is returned when there is no effective structure, no detail
            ' matching both position and voting status, or no integer term.
            Dim dtTermEndDate As Date = EndDate ' EndDate Unchanged
            Dim lstDict As New System.Collections.Specialized.ListDictionary
            'Get the effective structure
            oCommStrMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)

            If (Not oCommStrMaster Is Nothing) Then
                'Search for a record with position code and voting status
                lstDict.Add("PositionCode", PositionCodeString)
                lstDict.Add("VotingStatusCode", VotingStatusCodeString)
                oCommStrDetail = oCommStrMaster.Details.FindObject(lstDict)
                If Not oCommStrDetail Is Nothing Then
                    'If the record is found, get the term code (in Months) and set end date to no of months after begin date
                    Dim iTermValue As Integer
                    If Integer.TryParse(oCommStrDetail.TermCodeString, iTermValue) Then
                        ' The term code is a number of months. The end is the day before the same
                        ' day that many months later. For example, a term of 12 beginning on the
                        ' 15th ends on the 14th twelve months later. A non-numeric term code
                        ' leaves EndDate unchanged.
                        dtTermEndDate = BeginDate.AddMonths(iTermValue).AddDays(-1)
                    End If
                End If
            End If

            Return dtTermEndDate

        End Function
        ''' <summary>
        ''' Returns end date of the member.
        ''' </summary>
        ''' <value></value>
        Public Overrides Property EndDate() As Date
            Get
                Return MyBase.EndDate
            End Get
            Set(ByVal Value As Date)
                MyBase.EndDate = Value

                'End date must be >= begin date
                If EndDate <> Nothing AndAlso EndDate < BeginDate Then
                    InvalidMemberEndDateIssue.Assert(True, Me)
                Else
                    InvalidMemberEndDateIssue.Assert(False, Me)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns true if member is selected by user.
        ''' </summary>
        ''' <value></value>
        Public Overrides Property SelectMember As Boolean
            Get
                Return _boolSelectMember
            End Get
            Set(ByVal Value As Boolean)
                _boolSelectMember = Value
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets Committe Master Customer.
        ''' </summary>
        ''' <value></value>
        Public Overrides Property CommitteeMasterCustomer() As String
            Get
                Return MyBase.CommitteeMasterCustomer
            End Get
            Set(ByVal Value As String)
                MyBase.CommitteeMasterCustomer = Value
                'call get term end date method to set end date based on commitee structure
                MyBase.EndDate = GetTermEndDate()
            End Set
        End Property

        ''' <summary>
        ''' Gets the display order of the position code
        ''' </summary>
        ''' <value></value>
        Public Overrides ReadOnly Property PositionDisplayOrder() As Integer
            Get
                ' The cache is keyed by the code string. If the code is not found, the last found
                ' order is kept, or 0 when there has been none.
                If Not String.Equals(_positionCodeDisplayOrder, PositionCodeString) Then
                    Dim oApplicationCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("COM", "POSITION", PositionCodeString)
                    If Not oApplicationCode Is Nothing Then
                        _positionDisplayOrder = oApplicationCode.DisplayOrder
                    End If
                    _positionCodeDisplayOrder = PositionCodeString
                End If
                Return _positionDisplayOrder
            End Get
        End Property

        ''' <summary>
        ''' This method validates custom members
        ''' </summary>
        Public Overrides Sub Validate()
            Dim intOriginalRepresenting_sub_customer As Integer
            Dim strOriginalRepresenting_master_customer As String = String.Empty

            MyBase.Validate()

            'Check for inactive customer
            CommitteeInactiveIssue.Assert(Me.ObjectState = Enumerations.BusinessObjectState.Added AndAlso Not CommitteeCustomer.IsCustomerActive, Me)

            'Check Inactive customer.
            InActiveCustomerIssue.Assert(False, Me, "Committee Customer")
            InActiveCustomerIssue.Assert(False, Me, "Member Customer")
            InActiveCustomerIssue.Assert(False, Me, "Represents Customer")

            'Validations to check presence of Customer
            If Me.IsNewObjectFlag OrElse (IsPropertyValueChanged("CommitteeMasterCustomer") OrElse IsPropertyValueChanged("CommitteeSubCustomer")) Then
                CustomerValidator.Assert(Me, "CommitteeMasterCustomer", "CommitteeSubCustomer", "T", "Committee Customer", True)
            End If

            If Me.IsNewObjectFlag OrElse (IsPropertyValueChanged("MemberMasterCustomer") OrElse IsPropertyValueChanged("MemberSubCustomer")) Then
                CustomerValidator.Assert(Me, "MemberMasterCustomer", "MemberSubCustomer", "", "Member Customer", True)
            End If
            ' Original values are read only for existing rows. New rows pass the check below on
            ' IsNewObjectFlag alone.
            If (Not Me.IsNewObjectFlag) Then
                strOriginalRepresenting_master_customer = CStr(Me.GetOriginalPropertyValue("RepresentingMasterCustomer"))
                ' A null original is normalised to empty so it compares equal to an empty current
                ' value.
                If String.IsNullOrEmpty(strOriginalRepresenting_master_customer) Then
                    strOriginalRepresenting_master_customer = String.Empty
                End If
                intOriginalRepresenting_sub_customer = CInt(Me.GetOriginalPropertyValue("RepresentingSubCustomer"))
            End If

            If Me.IsNewObjectFlag OrElse _
                    (Not (Utilities.StringsEqual(strOriginalRepresenting_master_customer, RepresentingMasterCustomer) _
                    AndAlso intOriginalRepresenting_sub_customer = RepresentingSubCustomer) _
                    ) Then
                CustomerValidator.Assert(Me, "RepresentingMasterCustomer", "RepresentingSubCustomer", "", "Represents Customer", True)
            End If

            Dim blnSameOrg As Boolean = True
            If RepresentingMasterCustomer.Length > 0 AndAlso Not RepresentedCustomer Is Nothing AndAlso (RepresentedCustomer.IsCustomerACommittee Or RepresentedCustomer.IsCustomerASubgroup) Then
                blnSameOrg = (RepresentedCustomer.OrganizationId = CommitteeCustomer.OrganizationId) And (RepresentedCustomer.OrganizationUnitId = CommitteeCustomer.OrganizationUnitId)
            End If
            ' The structure-date check applies only while the committee enforces its structure.
            MemberInValidForCommitteeStructureDatesIssue.Assert(CommitteeCustomer.EnforceCommitteeStructureFlag AndAlso Not IsMemberValidForCommitteeStructureDates(), Me)

            CustomerCannotBeFromDifferentOrgUnit.Assert(Not blnSameOrg, Me)
            ' The position description is passed for the message text.
            CannotAddMemberToTheCommittee.Assert(Not AreNumberOfMembersByPositionCorrect(), PositionCode.Description, Me)

            'Check for duplicate committee members
            'and Assert DuplicateCommitteeMemberIssue only if it is not already asserted
            If IsCommitteeMemberAlreadyExist() Then
                ' The duplicate issue is raised once and kept. It is cleared as soon as no
                ' duplicate is found.
                If Not Me.ValidationIssues.Contains(DuplicateCommitteeMemberIssue.GetKey(Me)) Then
                    DuplicateCommitteeMemberIssue.Assert(True, Me)
                End If
            Else
                DuplicateCommitteeMemberIssue.Assert(False, Me)
            End If

            #Region "Member is resigning from one committee and being added to another"
            If Me.ObjectState = Enumerations.BusinessObjectState.Added AndAlso Not MemberCustomer Is Nothing Then
                If MemberCustomer.Activities.FindObject("CommitteeMemberId", CommitteeMemberId) Is Nothing Then

                    Dim oCustomerActivity As ICustomerActivity
                    oCustomerActivity = MemberCustomer.Activities.AddNew

                    oCustomerActivity.MasterCustomerId = MemberMasterCustomer
                    oCustomerActivity.SubCustomerId = MemberSubCustomer
                    oCustomerActivity.OrganizationId = MemberCustomer.OrganizationId
                    oCustomerActivity.OrganizationUnitId = MemberCustomer.OrganizationUnitId

                    oCustomerActivity.Subsystem.Code = "COM"

                    ' The activity date comes from the server clock, not the client clock.
                    oCustomerActivity.ActivityDate = App.ServerDateTime.Date
                    oCustomerActivity.ActivityCode = oCustomerActivity.ActivityCode.List("COMMITTEE").ToCodeObject()
                    oCustomerActivity.ActivityText = "Committee Membership"
                    oCustomerActivity.ResolvedFlag = True
                    oCustomerActivity.DetailDisplayFlag = False

                    oCustomerActivity.ReferenceMasterCustomer = CommitteeMasterCustomer
                    oCustomerActivity.ReferenceSubCustomer = CommitteeSubCustomer
                    If Not MemberCustomer.PrimaryEmployer Is Nothing Then
                        oCustomerActivity.EmployerMasterCustomer = MemberCustomer.PrimaryEmployer.MasterCustomerId
                        oCustomerActivity.EmployerSubCustomer = MemberCustomer.PrimaryEmployer.SubCustomerId
                    End If
                    ' Class, status and employer are copied as they stand when validation runs.
                    oCustomerActivity.CustomerClassCode = oCustomerActivity.CustomerClassCode.List(MemberCustomer.CustomerClassCodeString).ToCodeObject()
                    oCustomerActivity.CustomerStatusCode = oCustomerActivity.CustomerStatusCode.List(MemberCustomer.CustomerStatusCodeString).ToCodeObject()
                    oCustomerActivity.CommitteeMemberId = CommitteeMemberId
                    oCustomerActivity.CommitteePositionCode = oCustomerActivity.CommitteePositionCode.List(PositionCodeString).ToCodeObject()
                    oCustomerActivity.CommitteePositionSubCode = oCustomerActivity.CommitteePositionSubCode.List(PositionSubcodeString).ToCodeObject()
                    oCustomerActivity.CommitteeTermBeginDate = BeginDate
                    oCustomerActivity.CommitteeTermEndDate = EndDate
                    oCustomerActivity.RepresentingMasterCustomer = RepresentingMasterCustomer
                    oCustomerActivity.RepresentingSubCustomer = RepresentingSubCustomer

                End If
            End If
            #End Region

            ' The source-member check applies only to new rows under an enforced structure.
            If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                CommitteeMemberSourceCommitteeMemberIssue.Assert(CommitteeCustomer.EnforceCommitteeStructureFlag AndAlso Not IsCommitteeMemberValid(), Me)
            End If

        End Sub
        ''' <summary>
        ''' Compares against the database data and determines if exisitng member
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsCommitteeMemberAlreadyExist() As Boolean
            ''This function should return TRUE if there is any committee member previously
            ''defined for this master/sub/position code combination. If no such members are found, then this must return FALSE.
            Dim result As Boolean = False
            Dim QueryResult As IQueryResult

            ' An existing row with none of the key or date fields changed is reported as not a
            ' duplicate without a database call.
            If Me.IsNewObjectFlag = False Then
                If (Not Me.IsPropertyValueChanged("CommitteeMasterCustomer")) AndAlso (Not Me.IsPropertyValueChanged("CommitteeSubCustomer")) _
                        AndAlso (Not Me.IsPropertyValueChanged("MemberMasterCustomer")) AndAlso (Not Me.IsPropertyValueChanged("MemberSubCustomer")) _
                        AndAlso (Not Me.IsPropertyValueChanged("PositionCode")) AndAlso (Not Me.IsPropertyValueChanged("BeginDate")) AndAlso (Not Me.IsPropertyValueChanged("EndDate")) Then
                    Return result
                End If
            End If

            Dim oStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("CommitteeMemberExist")
            With oStoredProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("pstrCommitteeMasterCustomer", CommitteeMasterCustomer, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrCommitteeSubMasterCustomer", CommitteeSubCustomer.ToString(), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrMemberMasterCustomer", MemberMasterCustomer, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrMemberSubMasterCustomer", MemberSubCustomer.ToString(), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrPositionCode", PositionCodeString, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pdtBeginDate", BeginDate, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pdtEndDate", EndDate, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("IsExist", "", ParameterDirection.Output))
                ' Only existing rows pass their own member id.
                If Not Me.IsNewObjectFlag Then
                    .Add(New StoredProcedureParameterItem("pstrMemberId", CommitteeMemberId, ParameterDirection.Input))
                End If
            End With
            Dim oQueryRequest As IQueryRequest = New QueryRequest(oStoredProcedureRequest)

            QueryResult = App.Execute(oQueryRequest)

            ' The flag is read from the second column of the first row. A failed query or an empty
            ' result counts as no duplicate.
            If QueryResult.Success Then
                If QueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                    result = CBool(QueryResult.DataSet.Tables(0).Rows(0).Item(1).ToString())
                End If
            End If

            Return result
        End Function

        ''' <summary>
        '''Determines whether the correct number of members has been added to the committee
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function AreNumberOfMembersByPositionCorrect() As Boolean
            Dim lstDict As New System.Collections.Specialized.ListDictionary

            Dim oCommitteeStructureMaster As ICommitteeStructureMaster = Nothing
            Dim oCommitteeMembers As ICommitteeMembers = Nothing
            Dim oCommitteeStructureDetail As ICommitteeStructureDetail
            Dim oCommitteeMember As ICommitteeMember = Nothing
            Dim oBOList() As IBusinessObject

            'If EnforceCommitteeStructureFlag is false,all Committee Members can be added without restriction
            If CommitteeCustomer.EnforceCommitteeStructureFlag = False Then
                Return True
            End If

            oCommitteeStructureMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)
            'If no effective committee structures are defined
            If oCommitteeStructureMaster Is Nothing Then
                Return True
            End If

            'If effective structure is defined for the given date
            'build a list of previously defined committee members for this customer
            oCommitteeMembers = GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers")
            oCommitteeMembers.Filter.Add("CommitteeMasterCustomer", CommitteeMasterCustomer)
            oCommitteeMembers.Filter.Add("CommitteeSubCustomer", CommitteeSubCustomer)
            oCommitteeMembers.Fill()

            For Each oCommitteeStructureDetail In oCommitteeStructureMaster.Details
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added OrElse Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified Then
                    ' GetNumberOfNewCommitteeMembersInTheCurrentCollection casts Container to
                    ' ICommitteeMembers, so the count only runs when the container is of that
                    ' type.
                    If Not Me.Container Is Nothing AndAlso TypeOf Me.Container Is CALNENIX.API.CommitteeInfo.ICommitteeMembers Then
                        lstDict.Add("PositionCode", PositionCodeString)
                        lstDict.Add("VotingStatusCode", VotingStatusCodeString)
                        oBOList = oCommitteeMembers.FindAll(lstDict)
                        Dim iNumOfMembersWithSameBeginAndEnddates As Int32
                        If Not oBOList Is Nothing AndAlso oBOList.Length > 0 Then

                            iNumOfMembersWithSameBeginAndEnddates = 0

                            For Each oBO As IBusinessObject In oBOList
                                ' there is always going to one member with a matching begindate and enddate and position code and voting status code, the member being added using the addnewcommitteemember dialog is part of this collection.therefore the count cannot be less than 1
                                oCommitteeMember = DirectCast(oBO, ICommitteeMember)
                                If Not oCommitteeMember Is Nothing Then
                                    'Example 1: Given Members CM1 to CM5 with dates Begin : 01/01/2005 , End : 12/31/2005, BeginDate(of CM6): 01/15/2005 EndDate(of CM6) : 12/31/2005 and Position Code : EXGROUP
                                    '           Then CM6's begin Date EndDate must be greater than or equal to BeginDate(of CM6) and less than or equal to EndDate(of CM6)
                                    '           OR
                                    '           Else Begin Date(Member Added) >  Begin Date(Existing Member) and End Date is Nothing  (Open ended date)
                                    '           OR
                                    '           Else Begin Date(Member Added)  <  Begin Date(Existing Members) And Begin Date(Member Added) < ENd Date (Existing Member)
                                    If (BeginDate >= oCommitteeMember.BeginDate) AndAlso
                                        ((oCommitteeMember.EndDate = Nothing) OrElse
                                            (BeginDate <= oCommitteeMember.EndDate)
                                        ) Then
                                        'We are going to count the members who are being added as well because at the moment ,they havent been saved to the DB
                                        iNumOfMembersWithSameBeginAndEnddates += 1

                                    ElseIf (oCommitteeMember.BeginDate >= BeginDate) AndAlso
                                        ((EndDate = Nothing) OrElse
                                            (oCommitteeMember.BeginDate <= EndDate)
                                        ) Then
                                        'We are going to count the members who are being added as well because at the moment ,they havent been saved to the DB
                                        iNumOfMembersWithSameBeginAndEnddates += 1

                                    End If
                                End If
                            Next
                        End If
                        ' ListDictionary.Add throws on a duplicate key, so the dictionary must be
                        ' emptied before the next structure detail adds the same two keys again.
                        lstDict.Clear()
                        'Added new code to handle scenario when there are newly added members only
                        If (iNumOfMembersWithSameBeginAndEnddates + GetNumberOfNewCommitteeMembersInTheCurrentCollection(CommitteeMasterCustomer, CommitteeSubCustomer)) > GetNumberOfMembers(PositionCodeString, oCommitteeStructureMaster) Then
                            Return False
                        End If
                    End If
                End If
            Next

            Return True
        End Function
        ''' <summary>
        ''' Gets the number of member allowed for the position cod given
        ''' </summary>
        ''' <param name="Position"></param>
        ''' <param name="oCommStrMaster"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetNumberOfMembers(ByVal Position As String, ByVal oCommStrMaster As ICommitteeStructureMaster) As Long
            For Each oCommStrDetail As ICommitteeStructureDetail In oCommStrMaster.Details
                If Position = oCommStrDetail.PositionCodeString Then
                    ' The limit comes from the first detail with this position, and voting status
                    ' is ignored. A position with no detail yields 0, so any member count exceeds
                    ' it.
                    Return oCommStrDetail.NumberOfMembers
                End If
            Next

            Return 0
        End Function
        ''' <summary>
        ''' Gets the number of new committee members in the current collection.Begindate and enddate are used in this funtion.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetNumberOfNewCommitteeMembersInTheCurrentCollection(ByVal pCommMastCust As String, ByVal pCommSubCust As Integer) As Int32
            Dim iNumOfMembersWithSameBeginAndEnddates As Int32 = 0
            Dim oCommMem As ICommitteeMember
            For iCtr As Integer = 0 To Container.Count - 1
                oCommMem = DirectCast(Container, ICommitteeMembers)(iCtr)

                ' This counts container members of the same committee whose period overlaps this
                ' one and that have the same position and voting status. Only new members, or
                ' modified ones whose position or voting status changed, are counted, this member
                ' included when it qualifies.
                If oCommMem.CommitteeMasterCustomer = pCommMastCust And oCommMem.CommitteeSubCustomer = pCommSubCust Then
                    If ((BeginDate >= oCommMem.BeginDate) AndAlso
                        ((oCommMem.EndDate = Nothing) OrElse
                            (BeginDate <= oCommMem.EndDate)
                        )) OrElse
                        ((oCommMem.BeginDate >= BeginDate) AndAlso
                            ((EndDate = Nothing) OrElse
                                (oCommMem.BeginDate <= EndDate)
                            )
                        ) Then
                        If Utilities.StringsEqual(PositionCodeString, oCommMem.PositionCodeString) AndAlso Utilities.StringsEqual(VotingStatusCodeString, oCommMem.VotingStatusCodeString) Then
                            If oCommMem.ObjectState = Enumerations.BusinessObjectState.Added OrElse (oCommMem.ObjectState = Enumerations.BusinessObjectState.Modified AndAlso (oCommMem.IsPropertyValueChanged("PositionCode") OrElse oCommMem.IsPropertyValueChanged("VotingStatusCode"))) Then
                                iNumOfMembersWithSameBeginAndEnddates += 1
                            End If
                        End If
                    End If
                End If
            Next
            Return iNumOfMembersWithSameBeginAndEnddates
        End Function

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            'Setting BeginDate for new member
            MyBase.BeginDate = App.ServerDateTime.Date
        End Sub

        ''' <summary>
        ''' Returns True if Member created for given Committee Structure Start Date
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsMemberValidForCommitteeStructureDates() As Boolean
            Dim oCommStrMaster As ICommitteeStructureMaster = Nothing
            Dim oCommStrDetail As ICommitteeStructureDetail = Nothing
            Dim lstDict As New System.Collections.Specialized.ListDictionary
            Dim intTermValue As Integer = 0
            Dim blnIsMemberValid As Boolean = False

            ' This is True when the structure is not enforced or none is effective, and False when
            ' no detail matches both position and voting status.
            If CommitteeCustomer.EnforceCommitteeStructureFlag Then
                'Get the effective structure
                oCommStrMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)
                If (oCommStrMaster Is Nothing) Then
                    Return True
                End If
                'Search for a record with position code and voting status
                lstDict.Add("PositionCode", PositionCodeString)
                lstDict.Add("VotingStatusCode", VotingStatusCodeString)
                oCommStrDetail = oCommStrMaster.Details.FindObject(lstDict)
                If (oCommStrDetail Is Nothing) Then
                    Return False
                End If

                'If the record is found, validate the term code
                If oCommStrDetail.VotingStatusCodeString = VotingStatusCodeString AndAlso _
                        BeginDate >= oCommStrDetail.BeginDate AndAlso _
                        Integer.TryParse(oCommStrDetail.TermCodeString, intTermValue) AndAlso _
                        EndDate <= BeginDate.AddMonths(intTermValue).AddDays(-1) Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return True
        End Function

        Private Sub DefaultPrimaryAddressForTheCommitteeMember()
            ' MemberCustomer is only read once a master customer id is present.
            If MemberMasterCustomer.Length > 0 Then


                'If customer does not have  a AddressType CP, the following message is asserted "No valid primary address was found for the customer selected for this committee member."
                NoGoodPrimaryAddressFoundIssue.Assert(MemberCustomer.PrimaryAddress Is Nothing, ValidationIssues, MemberCustomer)

                If Not MemberCustomer.PrimaryAddress Is Nothing Then
                    ' This goes through the MemberAddressId setter, which asserts the
                    ' invalid-address issue when the id does not resolve.
                    MemberAddressId = MemberCustomer.PrimaryAddress.CustomerAddressId
                    MemberAddressTypeCode.Code = MemberCustomer.PrimaryAddress.AddressTypeCodeString
                    'Create New: If we used db default, then MemberAddressTypeCode.Code is not populated for the client consuming this method. Therefore populate explicitly.
                    If String.IsNullOrEmpty(MemberAddressTypeCodeString) Then
                        ' The value is written to the row directly, bypassing the property.
                        SourceRow("Member_address_type_code") = MemberCustomer.PrimaryAddress.AddressTypeCodeString
                    End If
                End If
            End If
        End Sub

        Private Sub DefaultRepresentingCustomerForMember()
            'Sets Representing Customer as Employer

            If App.ApplicationRuntimeParameters.CommitteeMemberRepresentsEmployer AndAlso Me.IsNewObjectFlag AndAlso String.IsNullOrEmpty(RepresentingMasterCustomer) AndAlso Not MemberCustomer.PrimaryEmployer Is Nothing Then
                RepresentingMasterCustomer = MemberCustomer.PrimaryEmployer.MasterCustomerId
                RepresentingSubCustomer = MemberCustomer.PrimaryEmployer.SubCustomerId
            End If

        End Sub

        ''' <summary>
        ''' Return true if entry exists in CommitteeMember in Source Customer
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsCommitteeMemberValid() As Boolean
            Dim oCommStrMaster As ICommitteeStructureMaster = Nothing
            Dim oCommStrDetail As ICommitteeStructureDetail = Nothing
            Dim oCommMember As ICommitteeMember = Nothing
            Dim blnRecordExists As Boolean = True
            ' This is True when the structure is not enforced, none is effective, or the detail
            ' names no source committee. It is False when no detail matches, the source committee
            ' has no member collection, or this member is not found in it.
            If CommitteeCustomer.EnforceCommitteeStructureFlag Then
                'Get the effective structure
                oCommStrMaster = StructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, BeginDate)
                If (oCommStrMaster Is Nothing) Then
                    Return True
                End If
                'Search for a record with position code and voting status
                Dim lstDict As New System.Collections.Specialized.ListDictionary
                lstDict.Add("PositionCode", PositionCodeString)
                lstDict.Add("VotingStatusCode", VotingStatusCodeString)
                oCommStrDetail = oCommStrMaster.Details.FindObject(lstDict)
                If (oCommStrDetail Is Nothing) Then
                    Return False
                End If
                'If the record is found, validate the source commitee customer and source member
                If oCommStrDetail.SourceCommitteeCustomer Is Nothing Then
                    Return True
                End If

                If Not oCommStrDetail.SourceCommitteeCustomer Is Nothing AndAlso oCommStrDetail.SourceCommitteeCustomer.CommitteeMembers Is Nothing Then
                    Return False
                End If

                If Not oCommStrDetail.SourceCommitteeCustomer Is Nothing AndAlso Not oCommStrDetail.SourceCommitteeCustomer.CommitteeMembers Is Nothing Then
                    lstDict = New System.Collections.Specialized.ListDictionary
                    lstDict.Add("MemberMasterCustomer", MemberMasterCustomer)
                    lstDict.Add("MemberSubCustomer", MemberSubCustomer)
                    ' The source position and the detail's voting status are added to the match
                    ' only when the detail names a source position. Otherwise any membership in
                    ' the source committee matches.
                    If Not String.IsNullOrEmpty(oCommStrDetail.SourcePositionCodeString) Then
                        lstDict.Add("PositionCodeString", oCommStrDetail.SourcePositionCodeString)
                        lstDict.Add("VotingStatusCode", oCommStrDetail.VotingStatusCodeString)
                    End If

                    oCommMember = oCommStrDetail.SourceCommitteeCustomer.CommitteeMembers.FindObject(lstDict)
                    If oCommMember Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
            Return True
        End Function

    End Class

End Namespace

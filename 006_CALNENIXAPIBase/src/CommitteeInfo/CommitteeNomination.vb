' Business rules for a committee nomination: validation of the member, position, head count and
' term dates against the committee structure in force at the term begin date. Most setters lock
' their field once the stored appointment date is set. A committee member record is created when
' the nomination is first saved with an appointment. Validate uses the private helpers that count
' holders of the position and derive the term end date, and GetCommands folds the member commands
' from GetCommitteeMemberCommands into the nomination's own request set. SetRequiredFields ties
' the NominatedDate, SuggestedDate and TermBeginDate required flags to the fields they depend on,
' and it is rerun after fills and after the setters of those fields.
Option Explicit On

Namespace CommitteeInfo
    <Serializable()> Public Class CommitteeNomination
        Inherits Generated.CommitteeInfo.CommitteeNomination

        Public Sub New()

        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.new(Schema)
        End Sub

#Region " Validation "

        ''' <summary>
        ''' Base validation runs first, then each rule below is passed to its Assert call as a
        ''' condition built from the nomination and the committee structure.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim bobjIsMemberValid As Boolean = True
            Dim oCommitteeStructureMaster As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
            Dim objIssue As Core.IBusinessObject

            MyBase.Validate()

            ' The structure is looked up once, for this committee at the term begin date, and may
            ' be Nothing. The position and term date checks below treat a missing structure
            ' differently: the position check fails on it, while the term begin check skips it.
            oCommitteeStructureMaster = CType(Me.CommitteeStructureMasters.GetCurrentCommitteeStructure(Me.CommitteeMasterCustomer, Me.CommitteeSubCustomer, Me.TermBeginDate), CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)


            Call CustomerInfo.CustomerValidator.Assert(Me, "CommitteeMasterCustomer", "CommitteeSubCustomer", "T", "", True)
            Call CustomerInfo.CustomerValidator.Assert(Me, "MemberMasterCustomer", "MemberSubCustomer", "", "", True)

            If Me.MemberCustomer IsNot Nothing Then
                ' A member that is itself a committee or subgroup must share both organization and
                ' organization unit with the committee. Any other kind of member passes this check
                ' unchanged.
                If Me.MemberCustomer.IsCustomerACommittee OrElse Me.MemberCustomer.IsCustomerASubgroup Then
                    bobjIsMemberValid = Me.MemberCustomer.OrganizationId = Me.CommitteeCustomer.OrganizationId AndAlso Me.MemberCustomer.OrganizationUnitId = Me.CommitteeCustomer.OrganizationUnitId
                End If

                Call CustomerCannotBeFromDifferentOrgUnit.Assert(Not (bobjIsMemberValid), Me)
                ' Also flags a nomination whose member key equals the committee's own master and
                ' sub customer.
                Call MemberCustomerCannotBeSameAsCommittee.Assert(Me.MemberMasterCustomer = Me.CommitteeMasterCustomer And Me.MemberSubCustomer = Me.CommitteeSubCustomer, Me)
            Else
                bobjIsMemberValid = False
            End If

            ' Applies only when a term begin date is set and the committee enforces its structure.
            ' In that case the position string must appear in the structure's position list, and
            ' having no structure at all also fails.
            Call InvalidCommitteePositionCode.Assert(Me.TermBeginDate <> #12:00:00 AM# AndAlso Me.CommitteeCustomer.EnforceCommitteeStructureFlag = True AndAlso (oCommitteeStructureMaster Is Nothing OrElse oCommitteeStructureMaster.PositionListForCommittee.Contains(Me.PositionCodeString) = False), Me)

            ' The head count check runs only when there is a term begin date, and the position
            ' description is passed along for the issue text.
            Call CannotAddMemberToTheCommittee.Assert(Me.TermBeginDate <> #12:00:00 AM# AndAlso AreNumberOfMembersByPositionCorrect() = False, Me.PositionCode.Description, Me)

            ' A term may not begin before the structure it falls under begins. The check is
            ' skipped when there is no structure or no term begin date.
            Call InvalidTermDate.Assert(CommitteeCustomer.EnforceCommitteeStructureFlag AndAlso oCommitteeStructureMaster IsNot Nothing AndAlso Me.TermBeginDate <> #12:00:00 AM# AndAlso Me.TermBeginDate < oCommitteeStructureMaster.BeginDate, Me)

            ' Under enforcement the end date may not pass the end derived from the position's term
            ' length, as computed by GetTermEndDate.
            Call InvalidTermEndDate.Assert(CommitteeCustomer.EnforceCommitteeStructureFlag AndAlso Me.TermEndDate > GetTermEndDate(), Me)
            ' An empty end date counts as open and is never compared with the begin date.
            Call TermEndDateLessThanTermBeginDateIssue.Assert(Me.TermEndDate <> #12:00:00 AM# AndAlso Me.TermEndDate < Me.TermBeginDate, Me)

            objIssue = Me
            ' At least one of the suggested-by or nominated-by customer is needed, and once an
            ' appointment date exists the nominated-by customer is required on its own.
            SuggestedandNominatedNotEntered.Assert(SuggestedByCustomer Is Nothing AndAlso NominatedByCustomer Is Nothing, objIssue)
            objIssue = Me
            NominatedbyNotEntered.Assert(Me.AppointedDate <> #12:00:00 AM# AndAlso NominatedByCustomer Is Nothing, objIssue)

        End Sub

        ''' <summary>
        ''' Returns False when adding this nomination would put more holders in its position than
        ''' the structure allows. Only a nomination in Added state whose container is a nominations
        ''' collection is counted. Committees that do not enforce structure, or that have no
        ''' structure at the term begin date, pass. Example: two current members in a position
        ''' limited to 2, plus a count of 1 from the collection, gives 2 + 1 &gt; 2 and so False.
        ''' </summary>
        Private Function AreNumberOfMembersByPositionCorrect() As Boolean
            Dim objCurrentCommitteeMembers() As Core.IBusinessObject
            Dim intCurrentNumberOfMembersByPosition As Integer
            Dim dtDate As DateTime
            Dim objCommitteeMember As CALNENIX.API.CommitteeInfo.ICommitteeMember
            Dim objCommitteeMembers As CALNENIX.API.CommitteeInfo.ICommitteeMembers = Nothing
            Dim objCommitteeStructureMaster As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster = Nothing
            Dim objCommitteeMemberList As Core.IBusinessObject = Nothing
            Dim objStructureDetail As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail = Nothing
            Dim intTermYear As Integer

            objCommitteeMember = Nothing

            ' Starts as today's server date. For a position with a numeric term code it becomes
            ' the detail's begin date plus that many months, less one day, and it is then handed
            ' to the collection count.
            dtDate = [Global].App.ServerDateTime.Date

            If Me.CommitteeCustomer.EnforceCommitteeStructureFlag = False Then Return True

            objCommitteeStructureMaster = CType(Me.CommitteeStructureMasters.GetCurrentCommitteeStructure(Me.CommitteeMasterCustomer,
                                                                                                                   Me.CommitteeSubCustomer, Me.TermBeginDate), CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)

            If objCommitteeStructureMaster Is Nothing Then Return True

            ' Loads every member of this committee so the holders of the position can be picked
            ' out of it below.
            objCommitteeMembers = CType(Me.GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers"), CALNENIX.API.CommitteeInfo.ICommitteeMembers)

            With objCommitteeMembers
                .Filter.Add("CommitteeMasterCustomer", Me.CommitteeMasterCustomer)
                .Filter.Add("CommitteeSubCustomer", Me.CommitteeSubCustomer)
                .Fill()
            End With

            objStructureDetail = CType(objCommitteeStructureMaster.Details.FindObject("PositionCode", Me.PositionCode), CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail)
            If objStructureDetail IsNot Nothing Then
                If Integer.TryParse(objStructureDetail.TermCodeString, intTermYear) Then
                    dtDate = objStructureDetail.BeginDate.AddMonths(intTermYear).AddDays(-1)
                End If
            End If

            ' if there is already a current committee member in that position, then we can't add another one
            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added AndAlso
                Me.Container IsNot Nothing AndAlso
                TypeOf (Me.Container) Is CALNENIX.API.CommitteeInfo.ICommitteeNominations Then

                ' for specific position on committees/memebers may be several current members - depends on Number Of Members (calculates it) 

                ' find all current members for the position
                objCurrentCommitteeMembers = objCommitteeMembers.FindAll("PositionCode", Me.PositionCodeString)

                ' A member counts as current when it has begun by today's server date and either
                ' has no end date or ends today or later. Members that begin in the future are not
                ' counted.
                If objCurrentCommitteeMembers IsNot Nothing AndAlso objCurrentCommitteeMembers.Length > 0 Then
                    intCurrentNumberOfMembersByPosition = 0
                    For Each objCommitteeMemberList In objCurrentCommitteeMembers
                        objCommitteeMember = CType(objCommitteeMemberList, CALNENIX.API.CommitteeInfo.ICommitteeMember)
                        If objCommitteeMember IsNot Nothing Then
                            ' if member is current (not started YET OR already started but NOT YET ended)
                            If (objCommitteeMember.BeginDate <= [Global].App.ServerDateTime.Date AndAlso (objCommitteeMember.EndDate = #12:00:00 AM# OrElse objCommitteeMember.EndDate >= [Global].App.ServerDateTime.Date)) Then
                                intCurrentNumberOfMembersByPosition += 1
                            End If
                        End If
                    Next
                End If

                'check if current number of members for the position + number of members for that position in the current collection does not exceed Number Of Members
                If intCurrentNumberOfMembersByPosition + GetNumberOfNewCommitteeMembersInTheCurrentCollection(Me.CommitteeMasterCustomer, Me.CommitteeSubCustomer, dtDate) > GetNumberOfMembers(Me.PositionCodeString, objCommitteeStructureMaster) Then
                    Return False
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Takes NumberOfMembers from the first structure detail whose position code string
        ''' matches. It is 0 when none matches, in which case any current holder or new nomination
        ''' exceeds the limit.
        ''' </summary>
        Private Function GetNumberOfMembers(Position As String, oCommStrMaster As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster) As Long
            For Each objDetail As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail In oCommStrMaster.Details
                If Position = objDetail.PositionCodeString Then
                    Return objDetail.NumberOfMembers
                End If
            Next

            Return 0
        End Function

        ''' <summary>
        ''' Walks every nomination in this nomination's container and skips those not in Added
        ''' state. For each remaining nomination for the committee given by the key arguments, it
        ''' adds 1 per member of the committee in this nomination's position whose term contains
        ''' that nomination's TermBeginDate and which has not ended before today. Example: two added
        ''' nominations and one open-ended member in the position who began before both term dates
        ''' gives 2.
        ''' </summary>
        Private Function GetNumberOfNewCommitteeMembersInTheCurrentCollection(pCommMastCust As String, pCommSubCust As Integer, pstrDate As Date) As Integer
            Dim objCurrentMembers() As Core.IBusinessObject
            Dim intNoOfMembers As Integer = 0
            Dim objCommitteeMember As CALNENIX.API.CommitteeInfo.ICommitteeMember
            Dim objCommitteeMembers As CALNENIX.API.CommitteeInfo.ICommitteeMembers = Nothing
            Dim blnFilled As Boolean = False

            objCommitteeMember = Nothing
            objCommitteeMembers = CType(Me.GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers"), CALNENIX.API.CommitteeInfo.ICommitteeMembers)

            For intEnum As Integer = 0 To Me.Container.Count - 1
                With CType(Me.Container, CALNENIX.API.CommitteeInfo.ICommitteeNominations)(intEnum)

                    ' if nomination is not added - do not count
                    If .ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Added OrElse Me.Container Is Nothing OrElse Not TypeOf (Me.Container) Is CALNENIX.API.CommitteeInfo.ICommitteeNominations Then Continue For

                    ' if collection is not filtered for committee - fill the collection
                    If Not blnFilled Then
                        With objCommitteeMembers
                            .Filter.Add("CommitteeMasterCustomer", Me.CommitteeMasterCustomer)
                            .Filter.Add("CommitteeSubCustomer", Me.CommitteeSubCustomer)
                            .Fill()
                            blnFilled = True
                        End With
                    End If

                    ' count if Nomination is currently effective
                    objCurrentMembers = objCommitteeMembers.FindAll("PositionCode", Me.PositionCodeString)

                    ' With no member in the position there is nothing to count for this
                    ' nomination.
                    If objCurrentMembers Is Nothing OrElse objCurrentMembers.Length = 0 Then Continue For

                    For Each objCoreMember As Core.IBusinessObject In objCurrentMembers
                        objCommitteeMember = CType(objCoreMember, CALNENIX.API.CommitteeInfo.ICommitteeMember)

                        If objCommitteeMember Is Nothing Then Continue For

                        ' A member with no end date matches every term begin on or after its own
                        ' begin date.
                        If .ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added AndAlso objCommitteeMember IsNot Nothing AndAlso
                           .CommitteeMasterCustomer = pCommMastCust AndAlso .CommitteeSubCustomer = pCommSubCust AndAlso
                           (.TermBeginDate >= objCommitteeMember.BeginDate AndAlso (objCommitteeMember.EndDate = #12:00:00 AM# OrElse .TermBeginDate <= objCommitteeMember.EndDate)) AndAlso
                           (objCommitteeMember.EndDate = #12:00:00 AM# OrElse objCommitteeMember.EndDate >= [Global].App.ServerDateTime.Date) Then
                            intNoOfMembers += 1
                        End If
                    Next
                End With
            Next

            Return intNoOfMembers
        End Function

        ''' <summary>
        ''' Fields guarded here become fixed once the value GetOriginalPropertyValue returns for
        ''' AppointedDate is neither DBNull nor the empty date. Changes made before an appointment
        ''' is saved are still accepted. The read-only flag and the field name go to
        ''' CannotChangeFieldIfApptDateIsNotNull.Assert, and the method returns whether the edit may
        ''' proceed.
        ''' </summary>
        Private Function CanEditFieldsBasedOnAppointedDate(pstrFieldName As String) As Boolean
            Dim blnFieldIsReadOnly As Boolean = (Me.GetOriginalPropertyValue("AppointedDate") IsNot DBNull.Value AndAlso Me.GetOriginalPropertyValue("AppointedDate") <> #12:00:00 AM#)

            Call CannotChangeFieldIfApptDateIsNotNull.Assert(blnFieldIsReadOnly, Me, pstrFieldName)

            Return Not (blnFieldIsReadOnly)
        End Function

        ''' <summary>
        ''' Derives the term end as TermBeginDate plus the position's numeric term code in months,
        ''' less one day. Example: a term beginning on the 15th with code 12 ends on the 14th twelve
        ''' months later. It yields the empty date when there is no term begin date, no current
        ''' structure, a structure without a begin date, no detail for the position, or a
        ''' non-numeric term code.
        ''' </summary>
        Private Function GetTermEndDate() As DateTime
            Dim dtTermBeginDate As DateTime
            Dim objCommitteeStructureDetail As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail = Nothing
            Dim objCommitteeStructureMaster As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster

            If Me.TermBeginDate = #12:00:00 AM# Then Return #12:00:00 AM#

            objCommitteeStructureMaster = CType(Me.CommitteeStructureMasters.GetCurrentCommitteeStructure(Me.CommitteeMasterCustomer, Me.CommitteeSubCustomer, Me.TermBeginDate), CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
            If objCommitteeStructureMaster IsNot Nothing Then
                dtTermBeginDate = objCommitteeStructureMaster.BeginDate
            End If

            If dtTermBeginDate = #12:00:00 AM# Then Return #12:00:00 AM#

            If objCommitteeStructureMaster IsNot Nothing Then
                objCommitteeStructureDetail = CType(objCommitteeStructureMaster.Details.FindObject("PositionCode", Me.PositionCode), CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail)
            End If

            If objCommitteeStructureDetail Is Nothing Then Return #12:00:00 AM#

            ' IsNumeric is checked before CInt so that a non-numeric term code yields the empty
            ' date instead of a conversion failure.
            If IsNumeric(objCommitteeStructureDetail.TermCodeString) Then
                Return Me.TermBeginDate.AddMonths(CInt(objCommitteeStructureDetail.TermCodeString)).AddDays(-1)
            End If

            Return #12:00:00 AM# 'Blank return - do not update the end date
        End Function

#End Region

#Region " Property Overrides "

        ''' <summary>
        ''' Set once a committee member has been created from this nomination, so later GetCommands
        ''' calls on the same object do not add it again.
        ''' </summary>
        Private _IsAppointedCommitteeMemberAdded As Boolean

        ''' <summary>
        ''' Returns the commands of a committee members collection obtained through GetCollection. A
        ''' new member built from this nomination is first added to that collection when the
        ''' appointment date is being set for the first time.
        ''' </summary>
        Private Function GetCommitteeMemberCommands() As CALNENIX.Interfaces.IRequestSet
            Dim objCommitteeMembers As CALNENIX.API.CommitteeInfo.ICommitteeMembers = CType(Me.GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers"), CALNENIX.API.CommitteeInfo.ICommitteeMembers)

            If Not _IsAppointedCommitteeMemberAdded Then
                ' when nomination is voted in add new or modify  corresponding member and set IsAppointedMemberAdded = True, because member has to be added only once - when nomination is voted in.
                Dim oCommitteeStructureMaster As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster = CType(Me.CommitteeStructureMasters.GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, TermBeginDate), CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)

                If AppointedDate <> #12:00:00 AM# Then
                    ' Only an appointment whose original value is DBNull or Nothing creates a
                    ' member, so editing an appointment that was already saved creates none.
                    If Me.GetOriginalPropertyValue("AppointedDate") Is DBNull.Value OrElse Me.GetOriginalPropertyValue("AppointedDate") Is Nothing Then
                        ' Returning Nothing here means GetCommands adds no member commands at all,
                        ' not even an empty set. This happens when the term begin date, the
                        ' nominated-by master customer or the nominated date is missing.
                        If TermBeginDate = #12:00:00 AM# Or NominatedByMasterCustomer.Length = 0 Or NominatedDate = #12:00:00 AM# Then Return Nothing

                        Dim objCommitteeMember As CALNENIX.API.CommitteeInfo.ICommitteeMember
                        ' Defaults to VOTING and takes the voting status of the first structure
                        ' detail for this position when a structure exists.
                        Dim strVotingStatusCode As String = "VOTING"

                        ' get voting status code based on position code
                        If oCommitteeStructureMaster IsNot Nothing Then
                            For intCounter As Integer = 0 To oCommitteeStructureMaster.Details.Count - 1
                                With oCommitteeStructureMaster.Details(intCounter)
                                    If .PositionCodeString = Me.PositionCodeString Then
                                        strVotingStatusCode = .VotingStatusCodeString
                                        Exit For
                                    End If
                                End With
                            Next
                        End If

                        ' The member is created only when the nomination currently carries no
                        ' validation issues, so a nomination that failed validation produces no
                        ' member.
                        If Me.ValidationIssues.Count = 0 Then
                            objCommitteeMember = Me.CommitteeMembers.AddNew

                            With objCommitteeMember
                                ' Member and representing keys and the comments are copied from
                                ' the nomination.
                                .MemberMasterCustomer = Me.MemberMasterCustomer
                                .MemberSubCustomer = Me.MemberSubCustomer
                                .RepresentingMasterCustomer = Me.RepresentingMasterCustomer
                                .RepresentingSubCustomer = Me.RepresentingSubCustomer
                                .Comments = Me.Comments
                            End With

                            objCommitteeMembers.Add(objCommitteeMember)
                            ' Begin and end dates, the position, the voting status and an ACTIVE
                            ' participation status are then set through index 0 of the collection.
                            ' Each code is resolved by string from the list of its code property.
                            objCommitteeMembers(0).BeginDate = Me.TermBeginDate
                            objCommitteeMembers(0).PositionCode = objCommitteeMembers(0).PositionCode.List(Me.PositionCodeString).ToCodeObject
                            objCommitteeMembers(0).EndDate = Me.TermEndDate
                            objCommitteeMembers(0).VotingStatusCode = objCommitteeMembers(0).VotingStatusCode.List(strVotingStatusCode).ToCodeObject
                            objCommitteeMembers(0).ParticipationStatusCode = objCommitteeMembers(0).ParticipationStatusCode.List("ACTIVE").ToCodeObject
                            _IsAppointedCommitteeMemberAdded = True
                        End If
                    End If
                End If
            End If

            ' Reached on every path except the early return, including when no member was added.
            Return objCommitteeMembers.GetCommands()
        End Function

        Public Overrides Property MemberMasterCustomer As String
            Get
                Return MyBase.MemberMasterCustomer
            End Get
            Set(ByVal value As String)
                ' Ignored once the appointment is saved. A changed key first clears the member
                ' customer loaded for the old key, and only then stores the new key.
                If CanEditFieldsBasedOnAppointedDate("MemberMasterCustomer") Then
                    ' clear member custome object based on masterCustomer
                    If MyBase.MemberMasterCustomer <> value Then
                        Call ClearMemberCustomer()
                    End If
                    MyBase.MemberMasterCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property MemberSubCustomer As Integer
            Get
                Return MyBase.MemberSubCustomer
            End Get
            Set(ByVal value As Integer)
                ' Same lock and clearing rule as the master key, applied to the sub customer part
                ' of the member key.
                If CanEditFieldsBasedOnAppointedDate("MemberSubCustomer") Then
                    ' clear member custome object based on masterCustomer
                    If MyBase.MemberSubCustomer <> value Then
                        Call ClearMemberCustomer()
                    End If
                    MyBase.MemberSubCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property AppointedDate As Date
            Get
                Return MyBase.AppointedDate
            End Get
            Set(ByVal value As Date)
                MyBase.AppointedDate = value
                ' Setting the appointment date makes TermBeginDate required through
                ' SetRequiredFields. The appointment date itself is not locked by this setter.
                SetRequiredFields()
            End Set
        End Property

        Public Overrides Property TermBeginDate As Date
            Get
                Return MyBase.TermBeginDate
            End Get
            Set(ByVal value As Date)
                ' Accepted only when the suggested-by customer and date, or the nominated-by
                ' customer and date, are both present. Otherwise the issue is raised and the begin
                ' date is cleared to the empty date, whatever value was given.
                Dim blnSuggestedByIsNotEntered As Boolean = (SuggestedByCustomer Is Nothing OrElse SuggestedDate = #12:00:00 AM#)
                Dim blnNominatedByIsNotEntered As Boolean = (NominatedByCustomer Is Nothing OrElse NominatedDate = #12:00:00 AM#)

                Dim blnFieldIsReadOnly As Boolean = (blnSuggestedByIsNotEntered AndAlso blnNominatedByIsNotEntered)

                Call CannotChangeFieldIfApptDateIsNull.Assert(blnFieldIsReadOnly, Me, "Term Begin Date", "Suggested By and Suggested On or Nominated By and Nominated On")

                If Not blnFieldIsReadOnly Then
                    ' The base value must be stored first because GetTermEndDate reads
                    ' TermBeginDate. The derived end is written to the base, which skips the
                    ' TermEndDate setter's own check. When no end can be derived, the existing end
                    ' date is replaced by the empty date.
                    MyBase.TermBeginDate = value
                    MyBase.TermEndDate = GetTermEndDate()
                Else
                    MyBase.TermBeginDate = #12:00:00 AM#
                End If
            End Set
        End Property

        Public Overrides Property TermEndDate As Date
            Get
                Return MyBase.TermEndDate
            End Get
            Set(ByVal value As Date)
                Dim blnFieldIsReadOnly As Boolean
                ' An end date is ignored, with an issue raised, while there is no term begin date.
                blnFieldIsReadOnly = (Me.TermBeginDate = #12:00:00 AM#)
                Call CannotChangeFieldIfApptDateIsNull.Assert(blnFieldIsReadOnly, Me, "Term End Date", "Term Begin Date")

                If Not blnFieldIsReadOnly Then
                    MyBase.TermEndDate = value
                End If
            End Set
        End Property

        Public Overrides Property SuggestedByMasterCustomer As String
            Get
                Return MyBase.SuggestedByMasterCustomer
            End Get
            Set(ByVal value As String)
                ' Besides the lock and clearing of the cached customer, this reruns
                ' SetRequiredFields, since SuggestedDate is required only while a suggested-by
                ' master customer is set.
                If CanEditFieldsBasedOnAppointedDate("SuggestedByMasterCustomer") Then
                    If MyBase.SuggestedByMasterCustomer <> value Then
                        ' clear suggested by Customer based on master Customer
                        ClearSuggestedByCustomer()
                    End If

                    MyBase.SuggestedByMasterCustomer = value
                    SetRequiredFields()
                End If
            End Set
        End Property

        Public Overrides Property SuggestedBySubCustomer As Integer
            Get
                Return MyBase.SuggestedBySubCustomer
            End Get
            Set(ByVal value As Integer)
                ' The sub customer setter clears the cached customer as well but leaves the
                ' required flags alone, because they depend only on the master key.
                If CanEditFieldsBasedOnAppointedDate("SuggestedBySubCustomer") Then
                    If MyBase.SuggestedBySubCustomer <> value Then
                        ClearSuggestedByCustomer()
                    End If
                    MyBase.SuggestedBySubCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property SuggestedDate As Date
            Get
                Return MyBase.SuggestedDate
            End Get
            Set(ByVal value As Date)
                ' Suggested and nominated dates lock with the other fields once the appointment is
                ' saved.
                If CanEditFieldsBasedOnAppointedDate("SuggestedDate") Then
                    MyBase.SuggestedDate = value
                End If
            End Set
        End Property

        Public Overrides Property NominatedByMasterCustomer As String
            Get
                Return MyBase.NominatedByMasterCustomer
            End Get
            Set(ByVal value As String)
                ' Reruns SetRequiredFields because NominatedDate is required only while a
                ' nominated-by master customer is set.
                If CanEditFieldsBasedOnAppointedDate("NominatedByMasterCustomer") Then
                    If MyBase.NominatedByMasterCustomer <> value Then
                        ClearNominatedByCustomer()
                    End If
                    MyBase.NominatedByMasterCustomer = value
                    SetRequiredFields()
                End If
            End Set
        End Property

        Public Overrides Property NominatedBySubCustomer As Integer
            Get
                Return MyBase.NominatedBySubCustomer
            End Get
            Set(ByVal value As Integer)
                ' Clears the cached nominated-by customer on a change, without touching the
                ' required flags.
                If CanEditFieldsBasedOnAppointedDate("NominatedBySubCustomer") Then
                    If MyBase.NominatedBySubCustomer <> value Then
                        ClearNominatedByCustomer()
                    End If
                    MyBase.NominatedBySubCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property NominatedDate As Date
            Get
                Return MyBase.NominatedDate
            End Get
            Set(ByVal value As Date)
                If CanEditFieldsBasedOnAppointedDate("NominatedDate") Then
                    MyBase.NominatedDate = value
                End If
            End Set
        End Property

        Public Overrides Property RepresentingMasterCustomer As String
            Get
                Return MyBase.RepresentingMasterCustomer
            End Get
            Set(ByVal value As String)
                ' Representing keys are copied into the created member, so they are locked like
                ' the member keys once the appointment is saved.
                If CanEditFieldsBasedOnAppointedDate("RepresentingMasterCustomer") Then
                    If MyBase.RepresentingMasterCustomer <> value Then
                        ' clear Representing custome object based on masterCustomer
                        ClearRepresentingCustomer()
                    End If
                    MyBase.RepresentingMasterCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property RepresentingSubCustomer As Integer
            Get
                Return MyBase.RepresentingSubCustomer
            End Get
            Set(ByVal value As Integer)
                If CanEditFieldsBasedOnAppointedDate("RepresentingSubCustomer") Then
                    If MyBase.RepresentingSubCustomer <> value Then
                        ' clear Representing custome object based on masterCustomer
                        ClearRepresentingCustomer()
                    End If
                    MyBase.RepresentingSubCustomer = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each Clear helper empties the whole container holding the loaded customer, and does
        ''' nothing when no customer is loaded.
        ''' </summary>
        Private Sub ClearRepresentingCustomer()
            If Me.RepresentingCustomer IsNot Nothing Then
                Me.RepresentingCustomer.Container.ClearAll()
            End If
        End Sub

        Private Sub ClearSuggestedByCustomer()
            If Me.SuggestedByCustomer IsNot Nothing Then
                Me.SuggestedByCustomer.Container.ClearAll()
            End If
        End Sub

        Private Sub ClearNominatedByCustomer()
            If Me.NominatedByCustomer IsNot Nothing Then
                Me.NominatedByCustomer.Container.ClearAll()
            End If
        End Sub

        Private Sub ClearMemberCustomer()
            If Me.MemberCustomer IsNot Nothing Then
                Me.MemberCustomer.Container.ClearAll()
            End If
        End Sub

        Public Overrides Property Comments As String
            Get
                Return MyBase.Comments
            End Get
            Set(ByVal value As String)
                ' Comments are copied into the created member and lock with the other fields after
                ' the appointment is saved.
                If CanEditFieldsBasedOnAppointedDate("Comments") Then
                    MyBase.Comments = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property NomineeLabelName As String
            Get
                ' Gives an empty string while no member customer is loaded.
                If MemberCustomer Is Nothing Then Return String.Empty
                Return MemberCustomer.LabelName
            End Get
        End Property

        Public Overrides ReadOnly Property Status() As CALNENIX.Enumerations.CommitteeInfo.CommitteeNominationStatus
            Get
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Only Added or Modified nominations can produce member commands. A returned request set
        ''' is added into the set from MyBase.GetCommands, and the base commands are then requested
        ''' again for the result.
        ''' </summary>
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim oRequestSet As CALNENIX.Interfaces.IRequestSet

            oRequestSet = Nothing

            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added OrElse
                Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified Then
                oRequestSet = GetCommitteeMemberCommands()
            End If

            If oRequestSet IsNot Nothing Then
                MyBase.GetCommands().Add(oRequestSet)
            End If

            Return MyBase.GetCommands
        End Function

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Recomputes the required flags so they match the values just loaded.
            SetRequiredFields()
        End Sub


        ''' <summary>
        ''' Example: a nomination with a nominated-by master customer but no suggested-by customer
        ''' and no appointment gets NominatedDate required, with SuggestedDate and TermBeginDate not
        ''' required.
        ''' </summary>
        Private Sub SetRequiredFields()
            'Set Required Fields
            If Not String.IsNullOrEmpty(NominatedByMasterCustomer) Then
                Me.Required("NominatedDate") = True
            Else
                Me.Required("NominatedDate") = False
            End If

            If Not String.IsNullOrEmpty(SuggestedByMasterCustomer) Then
                Me.Required("SuggestedDate") = True
            Else
                Me.Required("SuggestedDate") = False
            End If


            ' TermBeginDate is required exactly when an appointment date is set.
            Me.Required("TermBeginDate") = Not AppointedDate = #12:00:00 AM#

        End Sub

#End Region


    End Class
End Namespace

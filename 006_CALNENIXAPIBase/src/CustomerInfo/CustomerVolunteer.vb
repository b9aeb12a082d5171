' Adds business rules on top of generated volunteer business objects: the volunteer record, its
' evaluations, its job assignments and its qualification activities. For the volunteer, Validate
' compares the original and new status codes and then runs the activation, inactivation or
' termination step. Those steps open, close, trim or revert service history records and keep the
' termination fields in line with the latest history record. The other classes stamp server dates
' as their codes change, keep fields read-only, and raise validation issues for bad date ranges,
' illegal status moves and jobs that have too many volunteers.
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.Shared.BLL.Common.Utility
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.SqlObjects
Imports Common = CALNENIX.Common.Utilities
Imports AppUtil = CALNENIX.Global

Namespace CustomerInfo
''' <summary>
''' Volunteer record whose termination fields read and write the latest service history record when
''' one exists, and whose status changes drive that history during validation.
''' </summary>
<Serializable()> _
Public Class [CustomerVolunteer]
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteer

    ''' <summary>
    ''' Cached latest service history record, loaded lazily by the termination property getters and
    ''' replaced by ActivateThisVolunteer; Nothing means no record was found or none has been loaded
    ''' yet.
    ''' </summary>
    Private _CurrentVolHistory As ICustomerVolunteerServiceHistory
    ''' <summary>
    ''' Set once the lookup has run, so an empty result is not searched for again on every get.
    ''' </summary>
    Private _CurrentVolHistoryFetched As Boolean = False


#Region "Constructors"
    
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub


#End Region

#Region "Overrides"
    ''' <summary>
    ''' Order matters: the base rules run first, then both status issues are cleared, then
    ''' termination is handled, and the activation or inactivation side effects run last.
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Issue 401: Cannot Activate Volunteer: Backing Out this change
        CannotActivateIssue.Assert(False, Me)

        ' Both issues are cleared before they are re-evaluated, so an issue left from an earlier
        ' validation does not survive after the status has been corrected.
        CannotInactivateIssue.Assert(False, Me)

        ' Termination processing runs only when a termination date is set and the new status is
        ' TERMINATED; TerminateThisVolunteer may still revert the status.
        If Me.TerminationDate <> DateTime.MinValue AndAlso _
            Common.StringsEqual(Me.VolunteerStatusCodeString, "TERMINATED") Then
            TerminateThisVolunteer()
        End If

        Dim blnActivateVolunteer, blnInactivateVolunteer As Boolean
        ' The original status is read before any change in this pass; Nothing becomes an empty
        ' string so the ToLower calls below cannot fail.
        Dim strAppStatus As String = CType(Me.GetOriginalPropertyValue("VolunteerStatusCode"), String)
        If strAppStatus Is Nothing Then strAppStatus = String.Empty
        If Me.IsPropertyValueChanged("VolunteerStatusCode") Then
            If Common.StringsEqual(Me.VolunteerStatusCodeString.ToLower(), "active") Then
                ' A move to active is allowed only from pending, inactive or suspended; for
                ' example, original INACTIVE to ACTIVE sets the flag and raises no issue, while
                ' original TERMINATED to ACTIVE leaves the flag False and raises the issue.
                blnActivateVolunteer = Common.StringInArr(strAppStatus.ToLower(), New String() {"pending", "inactive", "suspended"})
                CannotActivateIssue.Assert(Not blnActivateVolunteer, Me)
            End If
            If Common.StringsEqual(Me.VolunteerStatusCodeString.ToLower(), "inactive") Then
                ' Inactivation is allowed only from active. Any other starting status raises the
                ' issue, and nothing is changed.
                blnInactivateVolunteer = Common.StringsEqual(strAppStatus.ToLower(), "active")
                CannotInactivateIssue.Assert(Not blnInactivateVolunteer, Me)
            End If
        End If

        ' ---------------------------------------------------------------------------------------------- '
        ' ====== If VolunteerStatusCode is changed call object function ======================== '
        ' ---------------------------------------------------------------------------------------------- '
        If blnActivateVolunteer Then
            ' The side effects run only after both checks, so a rejected move leaves the status
            ' date and the service history unchanged.
            ActivateThisVolunteer()
        End If

        If blnInactivateVolunteer Then
            InactivateThisVolunteer()
        End If
    End Sub

    ''' <summary>
    ''' The base defaults run first, so the application date set below replaces any base default.
    ''' </summary>
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        'Issue Number: 425
        'ApplicationDate defaults to current server date.
        Me.ApplicationDate = AppUtil.App.ServerDateTime.Date
    End Sub
    ''' <summary>   Create MANAGER/VOLUNTEER Relationship from volunteer side to manager. </summary>
    ''' <param name="ManagerMasterCustomerId">  Manager Master Customer Id. </param>
    ''' <param name="ManagerSubCustomerId">     Manager Sub Customer Id. </param>
    '''
    ''' <returns>   Return True or False based on creation of relationship.
    ''' </returns>
    Public Overrides Function CreateVolunteerManagerRelationship(ManagerMasterCustomerId As String, ManagerSubCustomerId As Integer) As Boolean
        ' The parent must be a customer. Without one the method returns False and creates nothing.
        Dim blnCreatedRelationship As Boolean
        Dim objThisCustomer As ICustomer = Nothing
        If TypeOf Me.ParentObject Is ICustomer Then objThisCustomer = CType(Me.ParentObject, ICustomer)
        If objThisCustomer Is Nothing Then Return False
        For Each objRelationship As ICustomerRelationship In objThisCustomer.Relationships
            If (objRelationship.ReciprocalCodeString.ToUpper = "MANAGER") _
                AndAlso (objRelationship.RelationshipTypeString.ToUpper = "VOLUNTEER") _
                AndAlso (objRelationship.RelationshipCodeString.ToUpper = "VOLUNTEER") Then
                ' An unsaved matching link is removed outright, and the loop exits at once so it
                ' stops enumerating the collection it just changed. A saved link is kept and
                ' end-dated today so its history is preserved.
                If objRelationship.ObjectState = Enumerations.BusinessObjectState.new_state Then
                    objThisCustomer.Relationships.Remove(objRelationship)
                    Exit For
                Else
                    objRelationship.EndDate = AppUtil.App.ServerDateTime.Date
                End If
            End If
        Next
        ' The result is True only when CreateRelationship returns an object; the earlier links
        ' have already been removed or ended even if creation fails.
        blnCreatedRelationship = objThisCustomer.CreateRelationship(ManagerMasterCustomerId, ManagerSubCustomerId, "VOLUNTEER", "VOLUNTEER", "MANAGER") IsNot Nothing
        Return blnCreatedRelationship
    End Function
#End Region


#Region "Properties"

    ''' <summary>   Override for the VolunteerExperienceCode property that checks for an experience code change
    '''             and sets the experience update date accordingly. </summary>
    ''' <value> The volunteer experience code. </value>
    Public Overrides Property VolunteerExperienceCode As Core.ICode
        Get
            Return MyBase.VolunteerExperienceCode
        End Get
        Set
            ' The experience date is stamped only when the code really changes, ignoring case. For
            ' example, setting "expert" over "EXPERT" keeps the old date.
            If Not Common.StringsEqual(value.Code.ToUpper, MyBase.VolunteerExperienceCodeString.ToUpper) Then
                ExperienceUpdateDate = AppUtil.App.ServerDateTime.Date
            End If
            MyBase.VolunteerExperienceCode = value
        End Set
    End Property

    ''' <summary>   The Total number of active volunteers. </summary>
    Public ReadOnly Property TotalVolunteers() As Long
        Get
            ' Counts CUS_VOLUNTEER rows with status ACTIVE through the application's query
            ' executor.
            Dim objRowCountRequest As New RowCountRequest("TotalVolunteersCount")
            objRowCountRequest.Tables.Add("CUS_VOLUNTEER", "CUS_VOLUNTEER")
            objRowCountRequest.QueryParameters.Add("CUS_VOLUNTEER", "VOLUNTEER_STATUS_CODE", "VOLUNTEER_STATUS_CODE",
                                                   "ACTIVE")
            Dim objResult As IQueryResult = AppUtil.App.Execute(objRowCountRequest)

            Dim mLongTotalVolunteer As Long
            ' A failed query or an empty result gives 0 instead of an error.
            If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 Then
                mLongTotalVolunteer = CType(objResult.DataSet.Tables(0).Rows(0)(0), Long)
            End If
            Return mLongTotalVolunteer
        End Get
    End Property

    ''' <summary>   The Total number of member volunteers. </summary>
    Public ReadOnly Property TotalMemberVolunteers() As Long
        Get
            Dim longTotalMemberVolunteers As Long
            Dim objRowCountRequest As New RowCountRequest("TotalMemberVolunteersCount")
            ' CUS_VOLUNTEER is joined to CUSTOMER on both the master and the sub customer id, and
            ' only ACTIVE volunteer rows are counted.
            objRowCountRequest.Tables.Add("CUS_VOLUNTEER", "CUS_VOLUNTEER")
            objRowCountRequest.Tables.Add("CUSTOMER", "CUSTOMER")
            Dim objTableJoin As New TableJoin("CV_C", "CUSTOMER", "CUS_VOLUNTEER")
            objTableJoin.ColumnJoins.Add("master_customer_id", "master_customer_id")
            objTableJoin.ColumnJoins.Add("sub_customer_id", "sub_customer_id")
            objRowCountRequest.TableJoins.Add(objTableJoin)
            objRowCountRequest.QueryParameters.Add("CUS_VOLUNTEER", "VOLUNTEER_STATUS_CODE", "VOLUNTEER_STATUS_CODE",
                                                   "ACTIVE")
            Dim objResult As IQueryResult = AppUtil.App.Execute(objRowCountRequest)

            If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 Then
                longTotalMemberVolunteers = CType(objResult.DataSet.Tables(0).Rows(0)(0), Long)
            End If
            Return longTotalMemberVolunteers
        End Get
    End Property


    ''' <summary>   The Total number of non-member volunteers. </summary>
    Public ReadOnly Property TotalNonMemberVolunteers() As Long
        Get
            Dim longTotalNonMemberVolunteers As Long
            ' Builds the same joined ACTIVE count as TotalMemberVolunteers, with the same request
            ' name and no further filter.
            Dim objRowCountRequest As New RowCountRequest("TotalMemberVolunteersCount")
            objRowCountRequest.Tables.Add("CUS_VOLUNTEER", "CUS_VOLUNTEER")
            objRowCountRequest.Tables.Add("CUSTOMER", "CUSTOMER")
            Dim objTableJoin As New TableJoin("CV_C", "CUSTOMER", "CUS_VOLUNTEER")
            objTableJoin.ColumnJoins.Add("master_customer_id", "master_customer_id")
            objTableJoin.ColumnJoins.Add("sub_customer_id", "sub_customer_id")
            objRowCountRequest.TableJoins.Add(objTableJoin)
            objRowCountRequest.QueryParameters.Add("CUS_VOLUNTEER", "VOLUNTEER_STATUS_CODE", "VOLUNTEER_STATUS_CODE",
                                                   "ACTIVE")
            Dim objResult As IQueryResult = AppUtil.App.Execute(objRowCountRequest)

            If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 Then
                longTotalNonMemberVolunteers = CType(objResult.DataSet.Tables(0).Rows(0)(0), Long)
            End If
            Return longTotalNonMemberVolunteers
        End Get
    End Property

    ''' <summary>   The total number of Active events. </summary>
    Public ReadOnly Property TotalVolunteerEvents() As Long
        Get
            ' An event counts only if it is ACTIVE and today falls between its begin and end
            ' dates, both inclusive. For example, an event that began three days ago and ends
            ' tomorrow counts, while one that ended yesterday does not.
            Dim objRowCountRequest As New RowCountRequest("TotalVolunteerEventsCount")
            objRowCountRequest.Tables.Add("VOL_EVENT", "VOL_EVENT")
            objRowCountRequest.QueryParameters.Add("VOL_EVENT", "EVENT_STATUS_CODE", "EVENT_STATUS_CODE", "ACTIVE")


            objRowCountRequest.QueryParameters.Add("VOL_EVENT", "EVENT_BEGIN_DATE", "EVENT_BEGIN_DATE",
                                                   AppUtil.App.ServerDateTime.Date, ParameterDirection.Input,
                                                   QueryOperatorType.LessThanOrEqual)
            objRowCountRequest.QueryParameters.Add("VOL_EVENT", "EVENT_END_DATE", "EVENT_END_DATE",
                                                   AppUtil.App.ServerDateTime.Date, ParameterDirection.Input,
                                                   QueryOperatorType.GreaterThanOrEqual)

            ' The extra where-expression requires the event end date to be set and on or after the
            ' current date, passed as the p_current_date parameter in short date text.
            Dim objSelColTableJoin As New SelectedColumn("VOL_EVENT", "event_end_date")
            Dim objNullCheck As New SqlUnaryLogicalExpression(SqlUnaryLogicalOperators.IS_NOT_NULL, objSelColTableJoin)
            Dim objParamItem As IParameterItem
            objParamItem = New ParameterItem("", "", "p_current_date", AppUtil.App.ServerDateTime.Date.ToShortDateString)
            objRowCountRequest.QueryParameters.Add(objParamItem)
            Dim objeBIggerThenCurrentdate As New SqlBinaryLogicalExpression(SqlBinaryLogicalOperators.GREATER_THAN_OR_EQUAL_TO, objSelColTableJoin, objParamItem.ConstructParameterExpression())
            Dim objPrimaryLogicalExpr As New SqlBinaryLogicalExpression(SqlBinaryLogicalOperators.AND_LOGICAL, objeBIggerThenCurrentdate, objNullCheck)
            objRowCountRequest.WhereExpressions.Add(objPrimaryLogicalExpr)

            Dim objResult As IQueryResult = AppUtil.App.Execute(objRowCountRequest)

            Dim mLongTotalVolunteerEvents As Long
            If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 Then
                mLongTotalVolunteerEvents = CType(objResult.DataSet.Tables(0).Rows(0)(0), Long)
            End If
            Return mLongTotalVolunteerEvents
        End Get
    End Property

    ''' <summary>   Gets the name (Last, First) of the manager assigned to the volunteer.  It is implemented this way
    '''             since each volunteer has at most only one manager. </summary>
    ''' <value> The name of the manager. </value>
    Public Overrides ReadOnly Property ManagerName As String
        Get
            ' Stays empty when the customer has no current manager link.
            Dim strResult As String = ""

            ' The parent object is cast directly to a customer, so this getter assumes the
            ' volunteer sits under a customer.
            For Each objRelationship As ICustomerRelationship In DirectCast(Me.ParentObject, ICustomer).Relationships
                If (objRelationship.ReciprocalCodeString.ToUpper = "MANAGER") _
                AndAlso (objRelationship.RelationshipTypeString.ToUpper = "VOLUNTEER") _
                AndAlso (objRelationship.RelationshipCodeString.ToUpper = "VOLUNTEER") Then
                    ' A link counts if it began on or before today and has no end date or an end
                    ' date after today. If several match, the last one in the collection supplies
                    ' the name.
                    If objRelationship.BeginDate <= AppUtil.App.ServerDateTime.Date Then
                        ' A link ending today is already treated as inactive; DateTime.MinValue
                        ' means the link is open-ended.
                        If objRelationship.EndDate <> DateTime.MinValue AndAlso objRelationship.EndDate <= AppUtil.App.ServerDateTime.Date Then
                            Continue For
                        End If
                        strResult = objRelationship.RelatedName
                    End If
                End If
            Next

            Return strResult
        End Get
    End Property

#End Region

#Region "Service History Support"

    ' ---------------------------------------------------------------------------------------------- '
    ' ==== Qualities in the Vol History table are duplicated here so they can be run by you as  ==== '
    ' ==== a volunteer.  When you edit one, the code handles the linkage to the real vol history ==== '
    ' ==== record.   (See also CustomerVolunteerServiceHistory.CreateDuplicateOnBO)              ==== '
    ' ---------------------------------------------------------------------------------------------- '

    ''' <summary>Gets or sets the comments of the Latest Service History Record/Termination Record.</summary>
    ''' <value>The termination comments.</value>
    Public Overrides Property TerminationComments As String
        Get
            ' The first get runs the lookup and caches it for both termination properties.
            If Not _CurrentVolHistoryFetched Then
                _CurrentVolHistory = FindLatestServiceHistoryRecord()
                _CurrentVolHistoryFetched = True
            End If
            If _CurrentVolHistory IsNot Nothing Then
                Return _CurrentVolHistory.Comments
            Else
                Return MyBase.TerminationComments
            End If
        End Get
        Set
            ' The setter does not run the lookup itself. It writes to the history record only if a
            ' getter or ActivateThisVolunteer has already loaded it; otherwise it writes the base
            ' property.
            If _CurrentVolHistory IsNot Nothing Then
                _CurrentVolHistory.Comments = Value
            Else
                MyBase.TerminationComments = Value
            End If
        End Set
    End Property

    ''' <summary> Gets or sets the Date of the Latest Service History Record/Termination Date. </summary>
    Public Overrides Property TerminationDate As Date
        Get
            If Not _CurrentVolHistoryFetched Then
                _CurrentVolHistory = FindLatestServiceHistoryRecord()
                _CurrentVolHistoryFetched = True
            End If
            If _CurrentVolHistory IsNot Nothing Then
                Return _CurrentVolHistory.ServiceEndDate
            Else
                Return MyBase.TerminationDate
            End If
        End Get
        Set
            ' As with the comments, the date goes to the loaded history record's ServiceEndDate if
            ' there is one, otherwise to the base field.
            If _CurrentVolHistory IsNot Nothing Then
                _CurrentVolHistory.ServiceEndDate = Value
            Else
                MyBase.TerminationDate = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens a record starting today with source VOLUNTEER, unless a new open record is there
    ''' already (a validation before the save opened it). UpdateServiceHistoryRecord later closes
    ''' the record whose end date is still Date.MinValue.
    ''' </summary>
    Private Sub CreateServiceHistoryRecord()
        ' ---------------------------------------------------------------------------------------------- '
        ' ====== Add a Service History Record 'to' the Volunteer to keep track of the status     ===== '
        ' ---------------------------------------------------------------------------------------------- '
        If ServiceHistories.Cast(Of ICustomerVolunteerServiceHistory)().Any(Function(h) h.IsNewObjectFlag AndAlso h.ServiceEndDate = Date.MinValue) Then Exit Sub
        ' AddNew appends the record to ServiceHistories; only the start date and the VOLUNTEER
        ' source code are set here.
        With ServiceHistories.AddNew()
            .ServiceStartDate = AppUtil.App.ServerDateTime.Date
            .VolunteerServiceSourceCode = .VolunteerServiceSourceCode.List("VOLUNTEER").ToCodeObject
        End With
    End Sub

    ''' <summary>
    ''' Stamps the status date, opens a history record and then looks up the latest record again, so
    ''' the termination properties see the current record.
    ''' </summary>
    Private Sub ActivateThisVolunteer()
        'Issue Number: 425
        'Customer Management - Volunteer module - Processing records for Change of initial begin date and service history.
        VolunteerStatusDate = AppUtil.App.ServerDateTime.Date
        ' CreateServiceHistoryRecord skips the add when a new open record already exists, so
        ' repeated validations before one save do not stack records.
        CreateServiceHistoryRecord()
        _CurrentVolHistory = FindLatestServiceHistoryRecord()
        ' The initial begin date is set only on the first activation; later reactivations keep the
        ' original value.
        If VolunteerInitialBeginDate = DateTime.MinValue Then
            VolunteerInitialBeginDate = AppUtil.App.ServerDateTime.Date
        End If
    End Sub

    ''' <summary>
    ''' Stamps the status date and closes the open history record; no new record is created.
    ''' </summary>
    Private Sub InactivateThisVolunteer()
        'Issue Number: 425
        'Customer Management - Volunteer module - Processing records for Change of initial begin date and service history.
        VolunteerStatusDate = AppUtil.App.ServerDateTime.Date
        UpdateServiceHistoryRecord()
    End Sub

    ''' <summary>
    ''' Closes the first record whose ServiceEndDate is still DateTime.MinValue by setting it to
    ''' today; if none is open, nothing changes.
    ''' </summary>
    Private Sub UpdateServiceHistoryRecord()
        ' ---------------------------------------------------------------------------------------------- '
        ' ====== Find and Add a Service End Date to the Service History Record   ===== '
        ' ---------------------------------------------------------------------------------------------- '
        Dim objServiceRecord As IBusinessObject = ServiceHistories.FindObject("ServiceEndDate", Date.MinValue)
        If objServiceRecord IsNot Nothing Then
            DirectCast(objServiceRecord, ICustomerVolunteerServiceHistory).ServiceEndDate = _
                AppUtil.App.ServerDateTime.Date
        End If
    End Sub

    ''' <summary>
    ''' Runs a confirm-then-apply cycle through CannotTerminateIssue: the issue is raised for the
    ''' user to answer, and on a later validation an OK answer applies the termination while any
    ''' other answer reverts the edits.
    ''' </summary>
    Private Sub TerminateThisVolunteer()

        'Issue Number: 426
        'Customer Management - Volunteer module - Processing records for Termination of Volunteer service.

        Dim setOriginalValue As Boolean = True
        ' A termination date of today or earlier while the status text is not exactly TERMINATED
        ' raises the issue. The Contains check keeps an issue already in the list from being
        ' asserted again.
        If TerminationDate <= AppUtil.App.ServerDateTime.Date And VolunteerStatusCodeString <> "TERMINATED" Then
            If Not ValidationIssues.Contains(CannotTerminateIssue.GetKey(Me)) Then
                CannotTerminateIssue.Assert(True, Me)
            End If
        Else
            ' A future termination date is not processed now. The issue is cleared and the
            ' termination fields and status are reverted to their original values.
            If TerminationDate > AppUtil.App.ServerDateTime.Date Then
                CannotTerminateIssue.Assert(False, Me)
                SetOriginalValues()
                Exit Sub
            Else
                ' Past or current date with status TERMINATED: the termination reason is copied
                ' onto the loaded history record and the edits are kept.
                CannotTerminateIssue.Assert(False, Me)
                If _CurrentVolHistory IsNot Nothing Then _CurrentVolHistory.TerminationReasonCode = TerminationReasonCode
                setOriginalValue = False
            End If
        End If


        ' ---------------------------------------------------------------------------------------------- '
        ' ====== Get the issue and either set the original value back or set the status 'correctly'===== '
        ' ---------------------------------------------------------------------------------------------- '
        Dim strIssueKey As String = CannotTerminateIssue.GetKey(Me)
        ' The response handling below runs only if the issue is still in the list and the user has
        ' answered it.
        Dim objIssue As IIssue = ValidationIssues.Item(strIssueKey)
        If objIssue IsNot Nothing Then


            If objIssue.Responded Then
                If objIssue.Response.StandardResponseValue = StandardResponseEnum.OK Then
                    ' On OK the status is forced to TERMINATED. History records starting today or
                    ' later, other than the current one, are removed, and the current record is
                    ' closed with the termination date, reason and comments.
                    Me.VolunteerStatusCode = VolunteerStatusCode.List("TERMINATED").ToCodeObject
                    If _CurrentVolHistory IsNot Nothing Then
                        ' ---------------------------------------------------------------------------------------------- '
                        ' ====== Need to update latest record with updated values  ===== '
                        ' ---------------------------------------------------------------------------------------------- '
                        With _CurrentVolHistory
                            DeleteFutureRecords(.CustomerVolunteerServiceHistoryId)
                            .ServiceEndDate = TerminationDate
                            .TerminationReasonCode = TerminationReasonCode
                            .Comments = TerminationComments
                        End With

                    End If
                Else
                    ' Any other answer reverts the termination fields and the status to their
                    ' original values.
                    SetOriginalValues()
                End If
                ' ---------------------------------------------------------------------------------------------- '
                ' ====== Assert the issue so we won't be bothered with it again ===== '
                ' ---------------------------------------------------------------------------------------------- '
                CannotTerminateIssue.Assert(False, Me)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Picks the first record in collection order that covers today, meaning it started on or
    ''' before today and is open or ends today or later. If none does, it takes the record with the
    ''' latest end date. It returns Nothing only when there are no records.
    ''' </summary>
    Private Function FindLatestServiceHistoryRecord() As ICustomerVolunteerServiceHistory
        Dim objServiceHistory As ICustomerVolunteerServiceHistory = Nothing
        '424 Spec - 4.10.1.3 Service History Validations

        For Each objSiHistory As ICustomerVolunteerServiceHistory In ServiceHistories
            ' For example, with one record that ended last month and one that began last week and
            ' is still open, the second is returned by this pass.
            If objSiHistory.ServiceStartDate <= AppUtil.App.ServerDateTime.Date Then
                If objSiHistory.ServiceEndDate = DateTime.MinValue OrElse objSiHistory.ServiceEndDate >= AppUtil.App.ServerDateTime.Date Then
                    objServiceHistory = objSiHistory
                    Exit For
                End If
            End If
        Next

        If objServiceHistory Is Nothing Then
            ' Fallback when no record covers today: sorting ServiceEndDate descending puts the
            ' record that ended most recently first.
            Dim objListOfHistory = ServiceHistories.GetSortedList("ServiceEndDate", ListSortDirection.Descending)

            If objListOfHistory.Count > 0 Then
                objServiceHistory = CType(objListOfHistory.Item(0), ICustomerVolunteerServiceHistory)
            End If
        End If
        Return objServiceHistory
    End Function

    ''' <summary>
    ''' Removes every record starting today or later except the one with the given id. The loop runs
    ''' backwards so each RemoveAt leaves the indexes still to be visited unchanged.
    ''' </summary>
    Private Sub DeleteFutureRecords(lngServiceHistoryId As Long)
        For idx As Integer = ServiceHistories.Count - 1 To 0 Step -1
            If ServiceHistories(idx).CustomerVolunteerServiceHistoryId <> lngServiceHistoryId Then
                If ServiceHistories(idx).ServiceStartDate >= AppUtil.App.ServerDateTime.Date Then
                    ServiceHistories.RemoveAt(idx)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Undoes termination edits. Comments and end date come from the loaded history record's
    ''' original values; with no loaded record, the base termination fields are cleared through the
    ''' property setters.
    ''' </summary>
    Private Sub SetOriginalValues()

        'Reset Termination Comments

        If Me._CurrentVolHistory IsNot Nothing Then
            Me._CurrentVolHistory.Comments = CStr(DirectCast(_CurrentVolHistory, IBusinessObject).
                GetOriginalPropertyValue("Comments"))
            Me._CurrentVolHistory.ServiceEndDate = CDate(DirectCast(_CurrentVolHistory, IBusinessObject).
                GetOriginalPropertyValue("ServiceEndDate"))
        Else
            Me.TerminationComments = String.Empty
            Me.TerminationDate = Date.MinValue
        End If

        'Revert Status
        If Me.GetOriginalPropertyValue("VolunteerStatusCode") IsNot Nothing Then
            ' The status and the reason code are each restored from their original code values, or
            ' reset when there was no original value.
            Me.VolunteerStatusCode = VolunteerStatusCode.List.Item(CType(Me.GetOriginalPropertyValue(
            "VolunteerStatusCode"), String)).ToCodeObject()
        Else
            Me.VolunteerStatusCode.ResetCodeValue()
        End If

        'Revert Reason Code
        If Me.GetOriginalPropertyValue("TerminationReasonCode") IsNot Nothing Then
            Me.TerminationReasonCode = TerminationReasonCode.List.Item(CType(Me.GetOriginalPropertyValue(
            "TerminationReasonCode"), String)).ToCodeObject()
        Else
            Me.TerminationReasonCode.ResetCodeValue()
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Evaluation record that adds a check on its evaluation period.
''' </summary>
<Serializable()> _
Public Class [CustomerVolunteerEvaluation]
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerEvaluation


#Region "Constructors"
   
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub


#End Region

#Region "Overrides"
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' The issue is raised only when both dates are set and the begin date is after the end
        ' date. For example, a begin date five days after the end date raises it, and a missing
        ' end date never does.
        EvaluationPeriodDatesIssue.Assert((Me.EvaluationPeriodBeginDate <> DateTime.MinValue AndAlso _
                                           Me.EvaluationPeriodEndDate <> DateTime.MinValue AndAlso _
                                           Me.EvaluationPeriodBeginDate > Me.EvaluationPeriodEndDate), Me)
    End Sub

#End Region

End Class

''' <summary>
''' Job assignment that clears the job when its event changes, checks status moves and job capacity,
''' and stamps its status date.
''' </summary>
<Serializable()> _
Public Class [CustomerVolunteerJobAssignment]
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerJobAssignment

#Region "Constructors"
   
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub


#End Region

#Region "Overrides"

    Public Overrides Property VolEventId As Long
        Get
            Return MyBase.VolEventId
        End Get
        Set(value As Long)
            ' The job code is cleared only when the event really changes. It is cleared because
            ' the old job belongs to the old event, and the change notification lets listeners see
            ' the empty job code.
            Dim originalValue = MyBase.VolEventId
            MyBase.VolEventId = value
            If value <> originalValue Then
                MyBase.JobCode = "" 'Set Nothing String,Hence previous jobcode will not set after reset to nothing.
                Me.NotifyPropertyChanged("JobCode")
            End If
        End Set
    End Property

    Public Overrides Property AssignmentStatusCode As Core.ICode
        Get
            Return MyBase.AssignmentStatusCode
        End Get
        Set(value As Core.ICode)
            ' Only saved assignments are checked. From an original status of REQUESTED, moves to
            ' anything but ASSIGNED, CONFIRMED or DECLINED raise the issue. The value is still
            ' assigned afterwards.
            If Me.ObjectState = Enumerations.BusinessObjectState.existing_state Then
                CannotChangeAssignmentStatusIssue.Assert(
                       ((CStr(Me.GetOriginalPropertyValue("AssignmentStatusCode")) = "REQUESTED") AndAlso (Not Common.StringInArr(value.Code, {"ASSIGNED", "CONFIRMED", "DECLINED"}))), Me)
            End If
            MyBase.AssignmentStatusCode = value
            ' The status date is stamped on every set, even when the same code is set again.
            Me.AssignmentStatusDate = AppUtil.App.ServerDateTime.Date
        End Set
    End Property
    ''' <summary>   Override the Customer Label Name Property. </summary>
    Public Overrides ReadOnly Property CustomerLabelName() As String
        Get
            Dim strCustomerName As String = String.Empty
            ' Falls back to an empty string when the related customer is not loaded.
            If CustomerInfo IsNot Nothing Then
                strCustomerName = CustomerInfo.LastFirstName
            End If
            Return strCustomerName
        End Get
    End Property

    Public Overrides ReadOnly Property AssignmentStatusDateString As String
        Get
            ' The "d" format gives the short date pattern of the current culture.
            Return AssignmentStatusDate.ToString("d")
        End Get
    End Property

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' A newly built row gets today as its status date.
        Me.AssignmentStatusDate = AppUtil.App.ServerDateTime.Date
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()

        ' True when the event or the job is missing; the capacity check below is skipped in that
        ' case.
        Dim blnEtcNullIssue As Boolean = Not ((EventInfo IsNot Nothing) AndAlso (JobInfo IsNot Nothing))
        InvalidPropertyEnteredIssue.Assert(EventInfo Is Nothing, Me, "Event")
        ' A job error is raised only when an event exists, a job code was entered, and that code
        ' does not resolve to a job.
        InvalidPropertyEnteredIssue.Assert((EventInfo IsNot Nothing) AndAlso Not Common.StringsEqual(JobCode, "") AndAlso (JobInfo Is Nothing), Me, "Job")
        Dim blnCannotUpdateVolClass As Boolean
        If (Not blnEtcNullIssue AndAlso (Common.StringInArr(AssignmentStatusCodeString, New String() {"ASSIGNED", "CONFIRMED"}))) Then
            ' The +1 counts this assignment. For example, with capacity 5, 3 assigned and 2
            ' confirmed, 3+1+2=6 exceeds 5 and raises the issue; with 1 confirmed, 3+1+1=5 passes.
            blnCannotUpdateVolClass = ((JobInfo.VolunteersAssignedQuantity + 1 + JobInfo.VolunteersConfirmedQuantity) > JobInfo.VolunteersQuantity)
        End If

        CannotUpdateVoluteerQuantityIssue.Assert _
            (blnCannotUpdateVolClass, Me, _
             "The sum of Confirmed Volunteer and Assigned Volunteer can not be greator than Volunteer Quantity for Job Code." & _
             Me.JobCode)
    End Sub

#End Region

End Class

''' <summary>
''' Qualification activity that stamps its dates, keeps the status date and the subcode read-only as
''' needed, and copies code descriptions.
''' </summary>
<Serializable()> _
Public Class [CustomerVolunteerQualifActivity]
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerQualifActivity

#Region "Constructors"
   
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub


#End Region

#Region "Overrides"

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' New rows start with today as their effective date and status date before the read-only
        ' flags are applied.
        Me.EffectiveDate = AppUtil.App.ServerDateTime.Date
        Me.QualificationStatusDate = AppUtil.App.ServerDateTime.Date

        SetReadOnly()
    End Sub

    Public Overrides Sub Validate()

        MyBase.Validate()

        ' The issue is raised only when both dates are set and the effective date is after the end
        ' date.
        QualEndDateIssue.Assert((Me.EndDate <> DateTime.MinValue AndAlso Me.EffectiveDate <> DateTime.MinValue AndAlso _
                                 Me.EffectiveDate > Me.EndDate), Me)
    End Sub

    Public Overrides Sub OnFillComplete()
        ' ---------------------------------------------------------------------------------------------- '
        ' ====== Need to do the same thing OnFillComplete as we do on BUO so Status will be read only===== '
        ' ---------------------------------------------------------------------------------------------- '
        MyBase.OnFillComplete()

        ' Loaded rows get the same read-only flags as new rows, so the subcode lock follows the
        ' loaded activity code.
        SetReadOnly()

    End Sub

    Public Overrides Property QualificationStatusCode As Core.ICode
        Get
            Return MyBase.QualificationStatusCode
        End Get
        Set(value As Core.ICode)
            MyBase.QualificationStatusCode = value

            ' The status date is unlocked only for this write and locked again straight after, so
            ' it stays read-only as SetReadOnly leaves it.
            Me.[ReadOnly]("QualificationStatusDate") = False

            Me.QualificationStatusDate = AppUtil.App.ServerDateTime.Date()

            Me.[ReadOnly]("QualificationStatusDate") = True
        End Set
    End Property

    Public Overrides Property QualificationActivityCode As Core.ICode
        Get
            Return MyBase.QualificationActivityCode
        End Get
        Set(value As Core.ICode)
            MyBase.QualificationActivityCode = value

            ' The activity description follows the chosen code. The subcode can be edited only
            ' once an activity code is chosen: an empty code locks it.
            Me.QualificationActivityDescription = value.Description
            Me.[ReadOnly]("QualificationActivitySubcode") = (value.Code.Length = 0)
        End Set
    End Property

    Public Overrides Property QualificationActivitySubcode As Core.ICode
        Get
            Return MyBase.QualificationActivitySubcode
        End Get
        Set(value As Core.ICode)
            MyBase.QualificationActivitySubcode = value
            ' Setting a subcode replaces the description with the subcode's, so whichever code was
            ' set last supplies the description.
            Me.QualificationActivityDescription = value.Description
        End Set
    End Property

    Private Sub SetReadOnly()
        Me.[ReadOnly]("QualificationStatusDate") = True
        ' The status date is always locked; the subcode is locked while the activity code string
        ' is empty.
        Me.[ReadOnly]("QualificationActivitySubcode") = (QualificationActivityCodeString.Length = 0)
    End Sub

#End Region

End Class
End Namespace

' Adds behavior to a fund-raising event master record and to the event details it owns. The
' location is held either as a customer id or as free text. Each of the two setters clears the
' other through the base properties, refreshes ImageUrl from the location customer's primary web
' communication, and copies the location onto details that have none. For an unsaved event,
' changing EventTypeCode replaces the old type's auto-created sub-event details with those of the
' new type, using the cached FND/EVENT_TYPE application subcodes; AddNewWalk depends on this.
' Other members talk to the database directly: a stored procedure copies the event, an update
' marks a team captain, and the task lists are filled once and then kept.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingEventMaster
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventMaster

        ''' <summary>
        ''' Each task list is loaded on its first read and kept for the life of the object, so task
        ''' changes made afterwards are not seen through it.
        ''' </summary>
        Private _CompletedTasks As IFundRaisingEventTasksViewList
        Private _IncompleteTasks As IFundRaisingEventTasksViewList
        Private _UnAssignedTasks As IFundRaisingEventTasksViewList

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub Validate()

            MyBase.Validate()
            ' Base validation runs first. The location master and sub customer id properties are
            ' then passed to the shared customer validator.
            CALNENIX.API.Base.CustomerInfo.CustomerValidator.Assert(Me, "LocationMasterCustomerId", "LocationSubCustomerId", "", "", True)

        End Sub

        ''' <summary>
        ''' Updates FND_EVENT_REGISTRANT directly rather than through a business object. The row is
        ''' flagged as captain, its team-captain id is set to its own id, and it is stamped with the
        ''' operator alias and server time. Returns True when SaveData gives back a result set and
        ''' False when it returns Nothing.
        ''' </summary>
        Public Overrides Function MakeCaptain(ByVal RegistrantID As Long) As Boolean

            Dim bReturn As Boolean
            Dim objUpdateRequest As UpdateRequest = Nothing
            Dim objRequestSet As RequestSet = New RequestSet()

            Dim resultSet As CALNENIX.Interfaces.IResultSet = Nothing
            If (Not String.IsNullOrEmpty(RegistrantID)) Then
                objUpdateRequest = New UpdateRequest
                objUpdateRequest.TableName = "FND_EVENT_REGISTRANT"
                objUpdateRequest.AddColumn("TEAM_CAPTAIN_FLAG", Common.Functions.QuoteString("Y"))
                objUpdateRequest.AddColumn("TEAM_CAPTAIN_REGISTRANT_ID", CStr(RegistrantID))
                objUpdateRequest.AddColumn("MODOPER", Common.Functions.QuoteString(AddModOperatorAlias))
                objUpdateRequest.AddColumn("MODDATE", Common.Functions.QuoteString(Common.Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                objUpdateRequest.AddCondition(String.Format("FND_EVENT_REGISTRANT_ID='{0}'", RegistrantID))

                objRequestSet.Add(objUpdateRequest)
                resultSet = [Global].SaveData(objRequestSet)
                bReturn = resultSet Is Nothing = False
            End If

            Return bReturn
        End Function

        ''' <summary>
        ''' Only an unsaved event with no WALK detail gets a new one; in every other case Nothing is
        ''' returned. The detail is added before EventTypeCode switches to WALK. Because the object
        ''' is new, that switch removes the previous type's sub-events and adds WALK's, and the
        ''' returned detail then gets walk defaults.
        ''' </summary>
        Public Overrides Function AddNewWalk() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
            Dim objDetailEvent As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail = Nothing
            If (IsNewObjectFlag) Then
                If (FundRaisingWalkDetail Is Nothing) Then
                    objDetailEvent = Details.AddNew()
                    EventTypeCode = EventTypeCode.List.Item("WALK").ToCodeObject()
                    objDetailEvent.MakeDefaultForWalk("WALK")
                End If
            End If
            Return objDetailEvent
        End Function

        Protected Overrides Sub BuildRow()

            MyBase.BuildRow()
            ' ImageUrl is set when the row is built, so a new event starts with the location's web
            ' address or about:Blank.
            SetUrl()

        End Sub

        ''' <summary>
        ''' Every read runs a new customer query for a CHAPTER record with record type S in the
        ''' event's primary search group. Exactly one match gives "group-label": for example, group
        ''' "NE" with label "Northeast" returns "NE-Northeast". No match, or several matches, gives
        ''' "".
        ''' </summary>
        Public Overrides ReadOnly Property PrimarySearchGroupLabelName As String
            Get
                Dim Chapter As CALNENIX.API.CustomerInfo.ICustomers = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "Customers")
                With Chapter
                    .Filter.Add("PrimarySearchGroup", PrimarySearchGroup)
                    .Filter.Add("RecordType", "S")
                    .Filter.Add("CustomerClassCode", "CHAPTER")
                    .Fill()
                End With

                If Not Chapter Is Nothing AndAlso Chapter.Count = 1 Then
                    Return Chapter.Item(0).PrimarySearchGroup + "-" + Chapter.Item(0).LabelName
                Else
                    Return ""
                End If
            End Get

        End Property

        Public Overrides Property LocationMasterCustomerId As String
            Get
                Return MyBase.LocationMasterCustomerId
            End Get
            Set(ByVal value As String)
                ' Nothing happens unless the id really changes. A non-empty id clears the
                ' free-text name through MyBase, which bypasses the LocationName setter that would
                ' clear the id again. An empty id leaves the stored name in place. Details without
                ' a location then receive the id and sub id.
                Dim strPreviousLocationMasterCustomerId As String = MyBase.LocationMasterCustomerId
                If Not StringsEqual(strPreviousLocationMasterCustomerId, value) Then
                    MyBase.LocationMasterCustomerId = value
                    If MyBase.LocationMasterCustomerId.Length > 0 Then
                        MyBase.LocationName = String.Empty
                    End If
                    SetUrl()
                    AssignLocationToAutoGeneratedEvents(True)
                End If
            End Set
        End Property

        Public Overrides Property LocationName As String
            Get
                Dim strLocationName As String
                strLocationName = MyBase.LocationName
                If Not String.IsNullOrEmpty(LocationMasterCustomerId) Then
                    ' The customer's label replaces the stored name whenever a location id is
                    ' present and its customer is found.
                    If LocationCustomer IsNot Nothing Then
                        strLocationName = LocationCustomer.LabelName
                    End If
                End If
                Return strLocationName
            End Get
            Set(ByVal value As String)
                ' Free text replaces the customer location. The id and sub id are cleared through
                ' MyBase so the id setter's side effects do not run. The URL is then recomputed,
                ' and details without a location receive the name.
                MyBase.LocationName = value
                MyBase.LocationMasterCustomerId = String.Empty
                MyBase.LocationSubCustomerId = 0
                SetUrl()
                AssignLocationToAutoGeneratedEvents(False)
            End Set
        End Property

        ''' <summary>
        ''' An empty string means the copy may go ahead; any other value explains why it may not.
        ''' </summary>
        Public Overrides Function ValidateEventBeforeCopy() As String
            Dim ErrorMessage As String = String.Empty
            If CopyEventName.Length = 0 Then ErrorMessage = "Event name cannot be empty"
            Return ErrorMessage
        End Function

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' After a load, ApprovedFlag becomes read-only exactly when it is True. An approved
            ' event therefore cannot be unapproved through this object, while an unapproved one
            ' can still be approved.
            [ReadOnly]("ApprovedFlag") = ApprovedFlag
        End Sub

        Public Overrides Property CopyFiscalyearList As Core.ICodeList
            Get
                ' The choices always come from FiscalYearCode's list. A value given to the setter
                ' is stored in the base but is never read back here.
                Return MyBase.FiscalYearCode.List
            End Get
            Set(value As Core.ICodeList)
                MyBase.CopyFiscalyearList = value
            End Set
        End Property

        ''' <summary>
        ''' Every detail except WALK needs a start date other than the default Date and a venue that
        ''' is not the empty string; the first detail that fails returns False. An event with no
        ''' details, or with only a WALK detail, counts as complete.
        ''' </summary>
        Public Overrides Function IsSetupComplete() As Boolean
            Dim bFalg As Boolean = True

            For Each objEventDetail As IFundRaisingEventDetail In Details
                If Not String.Equals(objEventDetail.EventTypeSubcode.Code, "WALK") Then

                    If (Date.Compare(objEventDetail.StartDate, Nothing) = 0 OrElse String.Equals(objEventDetail.Venue, String.Empty)) Then
                        bFalg = False
                        Exit For
                    End If
                End If
            Next

            Return bFalg
        End Function

        Public Overrides ReadOnly Property ApprovalTitle As String
            Get
                ' An unapproved event's title keeps its leading space; an approved event gets an
                ' empty title.
                If Not (ApprovedFlag) Then
                    Return " Walk not approved"
                End If

                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property FundRaisingWalkDetail As IFundRaisingEventDetail
            Get
                Return Me.Details.FindObject("EventTypeSubCode", "WALK")
            End Get
        End Property

        Public Overrides ReadOnly Property CompletedTasks() As IFundRaisingEventTasksViewList
            Get
                If (_CompletedTasks Is Nothing) Then
                    _CompletedTasks = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTasksViewList")
                    If Not _CompletedTasks Is Nothing Then
                        _CompletedTasks.Filter.Add("EventId", FundRaisingEventMasterId)
                        _CompletedTasks.Filter.Add("CompletedFlag", "Y")
                        _CompletedTasks.Fill(False, True, False)
                    End If
                End If
                Return _CompletedTasks
            End Get
        End Property

        Public Overrides ReadOnly Property IncompleteTasks() As IFundRaisingEventTasksViewList
            Get
                If (_IncompleteTasks Is Nothing) Then
                    _IncompleteTasks = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTasksViewList")
                    If Not _IncompleteTasks Is Nothing Then
                        _IncompleteTasks.Filter.Add("EventId", FundRaisingEventMasterId)
                        _IncompleteTasks.Filter.Add("CompletedFlag", "N")
                        _IncompleteTasks.Fill(False, True, False)
                    End If
                End If
                Return _IncompleteTasks
            End Get
        End Property

        Public Overrides ReadOnly Property UnAssignedTasks() As IFundRaisingEventTasksViewList
            Get
                If (_UnAssignedTasks Is Nothing) Then
                    _UnAssignedTasks = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTasksViewList")
                    If Not _UnAssignedTasks Is Nothing Then
                        ' This list uses a raw SQL filter that treats a null or empty assigned
                        ' customer id as unassigned.
                        _UnAssignedTasks.Filter.Add(New FilterItem(String.Format(" EVENT_ID = '{0}' AND ISNULL(ASSIGNED_MASTER_CUSTOMER_ID,'') = '' ", FundRaisingEventMasterId)))
                        _UnAssignedTasks.Fill(False, True, False)
                    End If
                End If
                Return _UnAssignedTasks
            End Get
        End Property

        Public Overrides Property EventTypeCode() As Core.ICode
            Get
                Return MyBase.EventTypeCode
            End Get
            Set(ByVal value As Core.ICode)
                ' The old code string is captured before the assignment because RemoveSubEvents
                ' needs it after the base value has changed. Sub-events are swapped only for
                ' unsaved events, so a saved event keeps its details when its type changes. The
                ' container is told the list changed in both cases.
                Dim oldEventTypeCodeString As String = MyBase.EventTypeCodeString
                MyBase.EventTypeCode = value
                If (Me.IsNewObjectFlag) Then
                    RemoveSubEvents(oldEventTypeCodeString)
                    AddSubEvents()
                End If
                If (Me.Container IsNot Nothing) Then
                    DirectCast(Me.Container, CALNENIX.API.Core.BusinessObjectCollection).RaiseListChanged()
                End If
            End Set
        End Property

        Public Overrides Function CopyEvent() As Long
            Dim iIdentifier As Integer
            Dim lCopiedEventID As Long
            Dim oQueryResult As CALNENIX.SqlObjects.IQueryResult
            Dim sErrorMessage As String = String.Empty
            Dim oSproc As SqlObjects.IStoredProcedureRequest = Nothing

            oQueryResult = Nothing

            ' The copy is done by usp_CopyEvent, and the output parameters are passed with their
            ' initial values. The new event id is read from the second column of the first row of
            ' the first result table, not from those parameters. It stays 0 when the call fails or
            ' returns no rows.
            oSproc = New CALNENIX.SqlObjects.StoredProcedureRequest("usp_CopyEvent")
            With oSproc.InvocationParameters
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPY_EVENTID", Me.FundRaisingEventMasterId, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPY_AS_EVENT_NAME", Me.CopyEventName, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPY_FOR_FISCAL_YEAR", Me.CopyFiscalyear, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPIED_EVENT_START_DATE", Me.CopyEventDate, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPIED_EVENT_END_DATE", Me.CopyEventEndDate, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPIED_BY_USER", Me.AddModOperatorAlias, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_TBDFLAG", Me.CopyTBDFlag, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@ip_COPYQUESTIONIARE", Me.CopyDemographics, ParameterDirection.Input))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@op_COPIED_EVENTID", lCopiedEventID, ParameterDirection.Output))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@op_ERRORNO", iIdentifier, ParameterDirection.Output))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@op_ERRORMESSAGE", sErrorMessage, ParameterDirection.Output))
            End With
            oQueryResult = [Global].App.Execute(New CALNENIX.SqlObjects.QueryRequest(oSproc, Nothing))
            If oQueryResult.Success Then
                If oQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                    lCopiedEventID = oQueryResult.DataSet.Tables(0).Rows(0).Item(1)
                End If
            End If
            Return lCopiedEventID
        End Function

        Public Overrides ReadOnly Property HasAuctionEvents As Boolean
            Get
                ' True when any detail has the AUCTION subcode; an event with no details gives
                ' False.
                If (Details.Count > 0) Then
                    If (Details.FindObject("EventTypeSubcode", "AUCTION") Is Nothing) = False Then
                        Return True
                    End If
                End If
                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property HasAuctionItems As Boolean
            Get
                Return (AuctionItems.Count > 0)
            End Get
        End Property


        ''' <summary>
        ''' Empty when StartDate is the default Date; otherwise it is the abbreviated month, a
        ''' two-digit day and a four-digit year. The time property below uses a 12-hour clock with
        ''' AM/PM.
        ''' </summary>
        Public Overrides ReadOnly Property FormattedStartDate() As String
            Get
                Dim strFormattedStartDate As String = String.Empty
                If (Me.StartDate <> Nothing) Then
                    strFormattedStartDate = Me.StartDate.ToString("MMM dd, yyyy")
                End If
                Return strFormattedStartDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormattedStartTime() As String
            Get
                Dim strFormattedStartTime As String = String.Empty
                If (Me.StartDate <> Nothing) Then
                    strFormattedStartTime = Me.StartDate.ToString("hh:mm tt")
                End If
                Return strFormattedStartTime
            End Get
        End Property

        ''' <summary>
        ''' Same empty-on-default-date rule and formats as the start date, applied to EndDate.
        ''' </summary>
        Public Overrides ReadOnly Property FormattedEndDate() As String
            Get
                Dim strFormattedEndDate As String = String.Empty
                If (Me.EndDate <> Nothing) Then
                    strFormattedEndDate = Me.EndDate.ToString("MMM dd, yyyy")
                End If
                Return strFormattedEndDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormattedEndTime() As String
            Get
                Dim strFormattedEndTime As String = String.Empty
                If (Me.EndDate <> Nothing) Then
                    strFormattedEndTime = Me.EndDate.ToString("hh:mm tt")
                End If
                Return strFormattedEndTime
            End Get
        End Property

#Region "Private Methods"

        ''' <summary>
        ''' Fallback value for ImageUrl when no primary web communication is found.
        ''' </summary>
        Private Function GetDefaultURL() As String
            Return "about:Blank"
        End Function

        ''' <summary>
        ''' ImageUrl takes the FormattedPhoneAddress of the location customer's communication that
        ''' has type WEB and PrimaryFlag True. With no location customer, no communications or no
        ''' match, it becomes about:Blank.
        ''' </summary>
        Private Sub SetUrl()
            Dim objCommunicationName As ICustomerCommunication
            Dim listDictSearchCriteria As New System.Collections.Specialized.ListDictionary
            Dim strUrl As String = GetDefaultURL()

            If Not LocationCustomer Is Nothing Then
                If Not LocationCustomer.Communications Is Nothing Then
                    listDictSearchCriteria.Add("CommTypeCode", "WEB")
                    listDictSearchCriteria.Add("PrimaryFlag", True)
                    objCommunicationName = CType(LocationCustomer.Communications.FindObject(listDictSearchCriteria), ICustomerCommunication)
                    If Not objCommunicationName Is Nothing Then
                        strUrl = objCommunicationName.FormattedPhoneAddress
                    End If
                End If
            End If

            ImageUrl = strUrl
        End Sub

        Private Sub RemoveSubEvents(ByVal strCode As String)

            'Remove any previous sub events added for this code
            If Not String.IsNullOrEmpty(strCode) Then
                Dim objAppSubcodes As CALNENIX.API.ApplicationInfo.IApplicationSubcodes
                Dim objAppSubcode As CALNENIX.API.ApplicationInfo.IApplicationSubcode
                Dim objDetailEvent As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail = Nothing
                Dim objDetailEvents() As CALNENIX.API.Core.IBusinessObject = Nothing
                Dim listDictSearchCriteria As New System.Collections.Specialized.ListDictionary

                ' Only active subcodes with Option1 = "Y" count as auto-created sub-events, the
                ' same filter AddSubEvents uses, so the removal mirrors what was added. Each one
                ' is found in Details by its subcode.
                objAppSubcodes = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("FND", "EVENT_TYPE", strCode)
                listDictSearchCriteria.Add(Key:="Option1", Value:="Y")
                listDictSearchCriteria.Add(Key:="ActiveFlag", Value:=True)
                objDetailEvents = objAppSubcodes.FindAll(listDictSearchCriteria)
                If (objDetailEvents IsNot Nothing) Then
                    For Each objAppSubcode In objDetailEvents
                        objDetailEvent = Me.Details.FindObject("EventTypeSubcode", objAppSubcode.Subcode)
                        Me.Details.Remove(objDetailEvent)
                    Next
                End If
            End If
        End Sub

        Private Sub AddSubEvents()
            Dim objAppSubcodes As CALNENIX.API.ApplicationInfo.IApplicationSubcodes = Nothing
            Dim objAppSubcode As CALNENIX.API.ApplicationInfo.IApplicationSubcode
            Dim objDetailEvent As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail = Nothing
            Dim objDetailEvents() As CALNENIX.API.Core.IBusinessObject

            Dim listDictSearchCriteria As New System.Collections.Specialized.ListDictionary
            ' Adds one detail for each active Option1 = "Y" subcode of the current type, using the
            ' subcode's description as both name and description.
            objAppSubcodes = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("FND", "EVENT_TYPE", Me.EventTypeCodeString)
            listDictSearchCriteria.Add(Key:="Option1", Value:="Y")
            listDictSearchCriteria.Add(Key:="ActiveFlag", Value:=True)
            objDetailEvents = objAppSubcodes.FindAll(listDictSearchCriteria)
            For Each objAppSubcode In objDetailEvents
                objDetailEvent = Me.Details.AddNew()
                objDetailEvent.EventTypeSubcode.Code = objAppSubcode.Subcode
                objDetailEvent.EventName = objAppSubcode.Description
                objDetailEvent.EventDescription = objAppSubcode.Description
                ' NationalFlag is read-only on insert. The restriction is lifted on the schema
                ' reached through the first detail only for this assignment, then restored.
                ' Details always holds at least the detail just added, so Item(0) exists.
                Details.Item(0).Schema.PropertyInfoList.Item("NationalFlag").IsReadOnly.OnInsert = False
                objDetailEvent.NationalFlag = True
                Details.Item(0).Schema.PropertyInfoList.Item("NationalFlag").IsReadOnly.OnInsert = True
            Next
        End Sub

        ''' <summary>
        ''' A detail counts as having no location only when its id is blank after trimming and its
        ''' name is null or empty; any detail with either keeps its own. True copies the master's id
        ''' and sub id, and False copies its name.
        ''' </summary>
        Private Sub AssignLocationToAutoGeneratedEvents(ByVal boolIsLocationId As Boolean)

            If Not Details Is Nothing Then
                If Details.Count > 0 Then
                    Dim objDetails As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
                    For Each objDetails In Details
                        If objDetails.LocationMasterCustomerId.Trim.Length = 0 AndAlso String.IsNullOrEmpty(objDetails.LocationName) Then
                            If boolIsLocationId Then
                                objDetails.LocationMasterCustomerId = LocationMasterCustomerId
                                objDetails.LocationSubCustomerId = LocationSubCustomerId
                            Else
                                objDetails.LocationName = LocationName
                            End If
                        End If
                    Next
                End If
            End If

        End Sub

#End Region
    End Class

End Namespace

' Represents one fundraising event detail (a sub-event under an event master) and layers business
' rules over the generated base class. It keeps dependent fields in step: NationalFlag, TBDFlag
' and the registration flag decide which fields are read-only; a location is either a linked
' customer or free text; and time strings are merged into the StartDate and CheckInDate values.
' BuildRow (new rows) and OnFillComplete (loaded rows) both set the read-only states and create
' the list of committee ids held in _NullifyCommitteeIdInTask. Validate asserts the cross-field
' rules and, only when no issues remain, runs one batch of updates for the ids queued in that
' list. Team assignment, committee generation and walk defaults add child rows to the forecast,
' team-link and committee collections, while several read-only properties fill child collections
' lazily or run a SELECT each time they are read.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports System.Collections.Specialized
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Common

Namespace FundRaisingInfo
    <Serializable()>
    Public Class [FundRaisingEventDetail]
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventDetail

#Region " Business Methods "
        ''' <summary>
        ''' Lazily filled product collections for this detail, split by display type: TEXTBOX,
        ''' CHECKBOX, and every other display type. Each one is filled on its first read and then
        ''' returned as-is until the object is recreated.
        ''' </summary>
        Private _TextboxTypeEventProducts As IFundRaisingEventProducts
        Private _CheckboxTypeEventProducts As IFundRaisingEventProducts
        Private _OtherEventProducts As IFundRaisingEventProducts
        ''' <summary>
        ''' Committee ids whose tasks on this detail should lose their committee link. It is created
        ''' in BuildRow and OnFillComplete, filled by callers through NullifyCommitteeIdInTask, and
        ''' consumed by Validate.
        ''' </summary>
        Private _NullifyCommitteeIdInTask As ArrayList

        ''' <summary>
        ''' Used both as an event type code and as a subcode, and compared against the master's
        ''' event type to tell walk events apart.
        ''' </summary>
        Private Const CONST_STR_WALK As String = "WALK"
        Private Const CONST_STR_STATUS_CODE As String = "ACTIVE"
        ''' <summary>
        ''' Query template whose {0} takes a comma-separated list of quoted auction type codes. For
        ''' example, with {0} = 'LIVE','SILENT', those two codes get Select = 1 and every other FND
        ''' AUCTION_TYPE_CODE row gets 0.
        ''' </summary>
        Private _sAuctionTypeSQL As String = "SELECT CAST(CASE WHEN CODE IN ({0}) THEN 1 ELSE 0 END AS BIT) [Select], CODE As [Auction Type], DESCR [Description] FROM APP_CODE WHERE TYPE = 'AUCTION_TYPE_CODE' AND SUBSYSTEM='FND'"
        Private _oTax1CategoryCode As ICode
        Private _oTax2CategoryCode As ICode
        Private _oEventCode As ICode
        Private _oMapCategoryCodeList As ICodeList
        ''' <summary>
        ''' Starts True so that the first read of AuctionItemDefaults refills it with the custom
        ''' filter. OnFillComplete sets it back to True for non-walk events.
        ''' </summary>
        Private bRefillAuctionItemDefaults As Boolean = True
        Private _oDefaultAuctionItemDefault As IFundRaisingAuctionItemDefaults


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
            ' The condition is True only when TBDFlag is off and CheckInDate is later than
            ' StartDate. For example, check-in at 10:00 with start at 09:00 gives True; with TBD
            ' on it is always False.
            StartTimeCannotbeLessThenCheckInTime.Assert(If(TBDFlag OrElse CheckInDate <= StartDate, False, True), Me)
            CustomerInfo.CustomerValidator.Assert(Me, "LocationMasterCustomerId", "LocationSubCustomerId", "", "", True)
            ' `And` evaluates both sides, so the list must already exist, which means BuildRow or
            ' OnFillComplete must have run first. The NULL updates are sent only when the object
            ' is otherwise free of validation issues.
            If _NullifyCommitteeIdInTask.Count > 0 And Me.ValidationIssues.Count = 0 Then
                UpdateCommitteeIDForTasks()
            End If
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Nationally defined events keep their name and type fixed. The NationalFlag setter
            ' reapplies the same two locks whenever the flag changes.
            Me.[ReadOnly]("EventName") = NationalFlag
            Me.[ReadOnly]("EventTypeCode") = NationalFlag
            ' Walk events lock their date/time fields while TBD is set. Every other type instead
            ' applies the registration rules and re-arms the auction-defaults refill.
            If String.Equals(Me.EventTypeCode.Code, CONST_STR_WALK) Then
                Call SetStartDateFields(TBDFlag)
            Else
                Call SetRequiresRegistrant(RequiresRegistrationFlag)
                bRefillAuctionItemDefaults = True
            End If
            ' Any committee ids queued before the fill are dropped, so a reload starts with
            ' nothing pending.
            _NullifyCommitteeIdInTask = New ArrayList
        End Sub

        Public Overrides Sub AddDefaultMaps()
            Dim dvData As IFundRaisingEventDefaultMaps
            Dim hFilter As ListDictionary
            Dim oMap As IFundRaisingEventProductMap
            Dim dBiz As IFundRaisingEventDefaultMap
            ' The default-map rows are chosen by this detail's event type and, when the parent is
            ' an event master, also by the master's type as FunctionTypeCode.
            dvData = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventDefaultMaps"), IFundRaisingEventDefaultMaps)
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingEventMaster Then
                dvData.Filter.Add("FunctionTypeCode", CType(Me.ParentObject, IFundRaisingEventMaster).EventTypeCodeString)
            End If

            dvData.Filter.Add("EventTypeCode", EventTypeCodeString)
            dvData.Fill()


            If dvData.Count > 0 Then

                For Each dBiz In dvData
                    hFilter = New ListDictionary
                    oMap = Nothing
                    hFilter.Add("MapCategoryCode", dBiz.MapCategoryCodeString)
                    hFilter.Add("MapTypeCode", dBiz.MapTypeCodeString)
                    ' A product map is matched on the category/type pair. For example, a default
                    ' of FOOD/MEAL is skipped when a FOOD/MEAL map already exists, so repeated
                    ' calls add no duplicates.
                    oMap = CType(ProductMaps.FindObject(hFilter), IFundRaisingEventProductMap)
                    If oMap Is Nothing Then
                        oMap = ProductMaps.AddNew()
                        'Addressing Sar# 23132
                        oMap.MapCategoryCode.Code = dBiz.MapCategoryCodeString
                        oMap.MapTypeCode.Code = dBiz.MapTypeCodeString
                        oMap.MapDescription = dBiz.MapDescription
                        oMap.ProductId = dBiz.ProductId
                    End If
                Next
            End If

        End Sub
        ''' <summary>
        ''' Links each listed team to this event, with a status code, a TEAM forecast and, where the
        ''' team has a linked constituent, a COMPANY forecast. Returns True when at least one id
        ''' matched exactly one team. The link variable is never reset in the loop, so one match
        ''' anywhere is enough.
        ''' </summary>
        Public Overrides Function AssignTeamToEvent(ByVal TeamIDs As String) As Boolean

            Dim sTeamIds() As String
            Dim oEventTeamLink As IFundRaisingEventTeamLink
            Dim oEventForecast As IFundRaisingEventForecast
            Dim dvTeam As IFundRaisingEventTeams
            Dim oTeam As IFundRaisingEventTeam
            Dim iTeamId As Long
            Dim bTeamExist, bRecExist As Boolean

            ' Returns False for a null or empty string without touching any collection.
            If TeamIDs Is Nothing OrElse TeamIDs = String.Empty Then Return False

            dvTeam = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeams"), IFundRaisingEventTeams)
            oEventTeamLink = Nothing
            oEventForecast = Nothing
            oTeam = Nothing

            ' For example, "12,,15" gives "12", "", "15"; the empty piece is skipped by the check
            ' below. A non-numeric piece makes the conversion to Long throw.
            sTeamIds = TeamIDs.Split(New Char() {","c})
            dvTeam = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeams"), IFundRaisingEventTeams)
            For Each strTeamId As String In sTeamIds
                If strTeamId IsNot Nothing AndAlso strTeamId <> String.Empty Then
                    '*** Checking whether the team already link to this event or not  ***
                    iTeamId = CType(strTeamId, Long)
                    ' The filter is reset for each id so that each fill returns at most the one
                    ' team with that id. Ids that do not match exactly one team are silently
                    ' ignored.
                    dvTeam.Filter.Reset()
                    dvTeam.Filter.Add("FundRaisingEventTeamId", CType(iTeamId, String))
                    dvTeam.Fill(True, True, False)
                    If dvTeam.Count = 1 Then

                        oTeam = CType(dvTeam(0), IFundRaisingEventTeam)
                        oEventTeamLink = Me.FundEventTeamLinks.AddNew
                        oEventTeamLink.FundRaisingEventTeamId = iTeamId
                        oEventTeamLink.TeamName = oTeam.TeamName
                        oEventTeamLink.TeamMessage = oTeam.Comments
                        oEventTeamLink.ConstituentMasterCustomerId = oTeam.ConstituentMasterCustomerId
                        oEventTeamLink.ConstituentSubCustomerId = oTeam.ConstituentSubCustomerId
                        oEventTeamLink.LinkedConstituentName = oTeam.LinkedConstituentName
                        'RSK-1581 - Starts
                        bTeamExist = IsTeamLinkExists(iTeamId)
                        bRecExist = IsTeamExistsInPreviousWalk(iTeamId)
                        ' A team with no link row at all is NEW. A team linked before is RETURNING
                        ' if it was linked to the previous walk (PreviousWalkId), otherwise
                        ' LAPSED_RETURNING.
                        If bTeamExist = False Then
                            oEventTeamLink.LinkedTeamStatusCode = oEventTeamLink.LinkedTeamStatusCode.List("NEW").ToCodeObject
                        ElseIf bRecExist = True Then
                            oEventTeamLink.LinkedTeamStatusCode = oEventTeamLink.LinkedTeamStatusCode.List("RETURNING").ToCodeObject
                        ElseIf bRecExist = False Then
                            oEventTeamLink.LinkedTeamStatusCode = oEventTeamLink.LinkedTeamStatusCode.List("LAPSED_RETURNING").ToCodeObject
                        Else
                            oEventTeamLink.LinkedTeamStatusCode = oEventTeamLink.LinkedTeamStatusCode.List("LAPSED").ToCodeObject
                        End If
                        'RSK-1581 - Ends

                        Call InsertCompanyForecastingRecord(oTeam)

                        ' Each new link also gets its own TEAM forecast, tied to the same event
                        ' master as this detail.
                        oEventForecast = oEventTeamLink.EventTeamForecast.AddNew
                        oEventForecast.ForecastTypeCode = oEventForecast.ForecastTypeCode.List("TEAM").ToCodeObject
                        oEventForecast.FundRaisingEventMasterId = MyBase.FundRaisingEventMasterId
                    End If
                End If
            Next
            Return Not oEventTeamLink Is Nothing
        End Function
        ''' <summary>
        ''' Any type other than WALK only marks the subcode USER_DEFINED; both paths end by setting
        ''' status ACTIVE with the server date. Codes are set through `.Code` on the base objects,
        ''' so the override setters of EventTypeCode and EventTypeSubcode (auction default,
        ''' committee generation) do not run here.
        ''' </summary>
        Public Overrides Sub MakeDefaultForWalk(ByVal Type As String)
            If Type = CONST_STR_WALK Then
                MyBase.EventTypeCode.Code = CONST_STR_WALK
                MyBase.EventTypeSubcode.Code = CONST_STR_WALK
                ' CInt throws OverflowException if the detail id exceeds the Int32 range.
                MyBase.SortOrder = CInt(MyBase.FundRaisingEventDetailId)
                MyBase.RequiresRegistrationFlag = False
                MyBase.CheckInDate = [Global].App.ServerDateTime.Date
                MyBase.StartDate = [Global].App.ServerDateTime.Date
                ' The country defaults to the current organization's default country from the
                ' application data cache.
                MyBase.CountryCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
                Call SetDefaultsForIndividualForecasting()
            Else
                MyBase.EventTypeSubcode.Code = "USER_DEFINED"
            End If
            MyBase.EventStatusCode.Code = CONST_STR_STATUS_CODE
            MyBase.EventStatusDate = [Global].App.ServerDateTime.Date
        End Sub

        ''' <summary>
        ''' Builds the Row.
        ''' </summary>
        ''' <remarks>
        ''' Assigned defaults value for Active Flag,Event Category Code,Event Status Code,Event Status Date
        ''' </remarks>
        Protected Overrides Sub BuildRow()

            ' Runs when a new row is built. The read-only locks and the fresh committee-id list
            ' mirror OnFillComplete, so new and loaded objects start in the same state.
            MyBase.BuildRow()
            Me.[ReadOnly]("EventName") = NationalFlag
            Me.[ReadOnly]("EventTypeCode") = NationalFlag
            _NullifyCommitteeIdInTask = New ArrayList
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingEventMaster Then
                DefaultLocation(CType(Me.ParentObject, IFundRaisingEventMaster))
                SetDefaultsValues()
                ' With registration off, capacity is unlocked, set to 0, and then locked again and
                ' made not required by SetRequiresRegistrant.
                If MyBase.RequiresRegistrationFlag = False Then
                    MyBase.[ReadOnly]("RegistrantCapacity") = MyBase.RequiresRegistrationFlag
                    MyBase.RegistrantCapacity = 0
                End If
                Call SetRequiresRegistrant(MyBase.RequiresRegistrationFlag)
            End If

        End Sub

        ''' <summary>
        ''' Copies the walk's name, venue, location, dates and fiscal year onto the parent master.
        ''' It does nothing when the parent is not an event master.
        ''' </summary>
        Public Overrides Sub UpdateEventMasterForWalk()
            Dim oEventMaster As IFundRaisingEventMaster = Nothing
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingEventMaster Then
                oEventMaster = CType(Me.ParentObject, IFundRaisingEventMaster)
                oEventMaster.FunctionName = EventName
                oEventMaster.LongDescription = EventName
                oEventMaster.LocationName = Venue
                oEventMaster.LocationMasterCustomerId = LocationMasterCustomerId
                oEventMaster.LocationSubCustomerId = LocationSubCustomerId
                oEventMaster.StartDate = StartDate
                oEventMaster.EndDate = EndDate
                oEventMaster.FiscalYearCode.Code = FiscalYearCodeString
            End If
        End Sub

        ''' <summary>
        ''' To update commiteeID as null when it is the last one record of a event            
        ''' </summary>  
        Private Sub UpdateCommitteeIDForTasks()
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet
            Dim oUpdateRequest As CALNENIX.DataAccess.UpdateRequest = Nothing
            oRequestSet = New CALNENIX.DataAccess.RequestSet
            ' One UPDATE per queued id, all sent together in a single SaveData call. For example,
            ' ids 7 and 9 on detail 100 give the conditions FND_EVENT_COMMITTEE_ID=7 AND
            ' FND_EVENT_DETAIL_ID=100 and FND_EVENT_COMMITTEE_ID=9 AND FND_EVENT_DETAIL_ID=100.
            ' Each element of the ArrayList must convert to Long.
            For Each iCommitteeId As Long In _NullifyCommitteeIdInTask
                oUpdateRequest = New CALNENIX.DataAccess.UpdateRequest
                oUpdateRequest.TableName = "FND_EVENT_TASK"
                oUpdateRequest.AddColumn("FND_EVENT_COMMITTEE_ID", "NULL", False)
                oUpdateRequest.AddColumn("MODOPER", Common.Functions.QuoteString(Me.AddModOperatorAlias))
                oUpdateRequest.AddColumn("MODDATE", Common.Functions.QuoteString(Common.Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                oUpdateRequest.AddCondition(String.Format("FND_EVENT_COMMITTEE_ID={0} AND FND_EVENT_DETAIL_ID={1}", iCommitteeId, Me.FundRaisingEventDetailId))
                oRequestSet.Add(oUpdateRequest)
            Next
            [Global].SaveData(oRequestSet)
        End Sub


        ''' <summary>
        ''' To check whether the linked team already link to an event or not            
        ''' </summary>  
        Private Function IsTeamLinkExists(ByVal TeamID As Long) As Boolean
            ' Looks only at FND_EVENT_TEAM_ID in FND_EVENT_TEAM_LINK, so a link to any event
            ' counts, not just this one.
            Return FundRaisingCommon.IsRecordExist(String.Empty, String.Empty, "FND_EVENT_TEAM_LINK", "FND_EVENT_TEAM_ID", TeamID.ToString, False)
        End Function
        ''' <summary>
        ''' To check whether the team was linked to the previous walk or not            
        ''' </summary>  
        Private Function IsTeamExistsInPreviousWalk(ByVal TeamId As Long) As Boolean
            Dim hKey As New Hashtable
            ' PreviousWalkId runs its own query each time it is read and is 0 when no previous
            ' walk was imported. In that case the lookup searches detail id 0.
            hKey.Add("FND_EVENT_DETAIL_ID", Me.PreviousWalkId)
            hKey.Add("FND_EVENT_TEAM_ID", TeamId)
            Return FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", hKey, Nothing)
        End Function

#Region "CustomValidators"
        Private Function IsStateValid() As Boolean
            ' With no country set, the state is rejected, so the State setter keeps the old value.
            ' Countries that do not validate states accept any value; otherwise the state must
            ' appear in that country's States list.
            If Me.CountryCodeString.Length > 0 Then
                If CachedApplicationData.ApplicationDataCache.Country(CountryCode.Code).ValidateStateFlag = False Then Return True
                Return Not CachedApplicationData.ApplicationDataCache.Country(CountryCode.Code).States.FindObject("StateCode", MyBase.State) Is Nothing
            Else
                Return False
            End If
        End Function
        Private Function IsCityValid() As Boolean
            ' Only USA addresses whose country validates postal codes are checked. The city then
            ' needs at least one row in the CityInfo postal-code collection.
            If Not Utilities.StringsEqual(CountryCodeString.ToUpper, "USA") Then Return True
            If CachedApplicationData.ApplicationDataCache.Country(CountryCode.Code).ValidatePostalCodeFlag = False Then Return True
            Dim oData As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes = CityInfo
            Return oData.Count > 0
        End Function
        Private Function IsPostalCodeValid(ByVal Postal As String) As Boolean
            If Not Utilities.StringsEqual(CountryCodeString.ToUpper, "USA") Then Return True
            If CachedApplicationData.ApplicationDataCache.Country(CountryCode.Code).ValidatePostalCodeFlag = False Then Return True
            Dim data As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
            ' A hyphenated code is checked by its first five characters: "12345-6789" looks up
            ' "12345". A hyphenated value shorter than 5 characters fails at once, and a value
            ' without a hyphen is looked up whole.
            If Postal.Contains("-") Then
                If Postal.Length < 5 Then Return False
                data = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
                With data
                    .Filter.Add("PostalCode", Postal.Substring(0, 5))
                    .Fill()
                End With

            Else
                data = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
                data.Filter.Add("PostalCode", Postal)
                data.Fill()
            End If
            Return data.Count > 0
        End Function
#End Region


        Private Sub AddDefaultAutionType()
            ' Adds a single default auction item default row only when none exists yet.
            If DefaultAuctionItemDefault Is Nothing Then
                CType(Me.Children("DefaultAuctionItemDefault"), IFundRaisingDefaultAuctionItemDefaultViewList).AddNew()
            End If
        End Sub

        ''' <summary>
        ''' Writes a temporary different value to Comments and then writes back the saved text, so
        ''' the comment ends as it began; any effect comes from the two intermediate property
        ''' writes.
        ''' </summary>
        Private Sub DoChangeAction()
            Dim sComment As String = MyBase.Comments
            If sComment.Length > 0 Then
                MyBase.Comments = String.Empty
            Else
                MyBase.Comments = "Comments"
            End If
            MyBase.Comments = sComment
        End Sub
        ''' <summary>
        ''' Locks (True) or unlocks (False) the start date, start time and check-in time together.
        ''' It is driven by TBDFlag.
        ''' </summary>
        Private Sub SetStartDateFields(ByVal state As Boolean)
            Me.[ReadOnly]("StartDate") = state
            Me.[ReadOnly]("StartTime") = state
            Me.[ReadOnly]("CheckInTime") = state
        End Sub

        Private Sub SetDefaultsValues()
            'RQ-3615 - Fix for the Sar #24035 - Starts
            MyBase.ActiveFlag = True
            'RQ-3615 - Fix for the Sar #24035 - Ends
            MyBase.EventStatusCode.Code = CONST_STR_STATUS_CODE
            MyBase.EventStatusDate = [Global].App.ServerDateTime.Date
        End Sub

        ''' <summary>
        ''' Registration on means capacity is editable and required; registration off means it is
        ''' read-only and optional.
        ''' </summary>
        Private Sub SetRequiresRegistrant(ByVal bRequiresRegistrant As Boolean)
            MyBase.[ReadOnly]("RegistrantCapacity") = Not bRequiresRegistrant
            CType(MyBase.Schema, IPropertyInfoList).Item("RegistrantCapacity").IsRequired = bRequiresRegistrant

        End Sub

        Private Sub DefaultLocation(ByVal oFNDEventMaster As IFundRaisingEventMaster)
            ' The master's location is copied only when the master has a location customer id.
            If Not String.Equals((oFNDEventMaster.LocationMasterCustomerId), String.Empty) Then
                LocationMasterCustomerId = oFNDEventMaster.LocationMasterCustomerId
                LocationSubCustomerId = oFNDEventMaster.LocationSubCustomerId
            End If
        End Sub
        Private Sub SetDefaultsForIndividualForecasting()
            Dim oEventForecast As IFundRaisingEventForecast = Nothing
            'Checking whether individual forecasting record exist or not
            If Me.EventForecasts.FindObject("ForecastTypeCode", "INDIVIDUAL") Is Nothing Then
                oEventForecast = MyBase.EventForecasts.AddNew
                oEventForecast.FundRaisingEventMasterId = MyBase.FundRaisingEventMasterId
                oEventForecast.ForecastTypeCode = oEventForecast.ForecastTypeCode.List("INDIVIDUAL").ToCodeObject
            End If
        End Sub
        Private Sub RefillAuctionItemDefaults()
            ' Reloads the auction item defaults for this detail, leaving out the row whose
            ' category and type are both DEFAULT. For example, 'DEFAULT|DEFAULT' is excluded while
            ' 'FOOD|DEFAULT' stays.
            If MyBase.AuctionItemDefaults Is Nothing Then Exit Sub
            MyBase.AuctionItemDefaults.Filter.Reset()
            MyBase.AuctionItemDefaults.Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId.ToString())
            MyBase.AuctionItemDefaults.Filter.Add(New FilterItem(" (CAST(MAP_CATEGORY_CODE AS VARCHAR) + '|' + CAST(MAP_TYPE_CODE AS VARCHAR) <> 'DEFAULT|DEFAULT') "))
            MyBase.AuctionItemDefaults.Fill(False, True, False)
        End Sub

        Private Sub SubAutoGenerateCommitee()
            Dim sApplayTo As String = String.Empty
            Dim sEventTypeCode As String = String.Empty
            Dim oAppCode As CALNENIX.API.ApplicationInfo.IApplicationCode = Nothing

            ' Committees are generated when this subcode is WALK, or when the master exists and is
            ' not a walk. The EVENT_TYPE code's Option1 supplies the identifier matched against
            ' committee classes, and an empty Option1 adds nothing.
            If Utilities.StringsEqual(Me.EventTypeSubcode.Code, CONST_STR_WALK) OrElse (Not Me.EventMaster Is Nothing AndAlso Not Utilities.StringsEqual(Me.EventMaster.EventTypeCode.Code, CONST_STR_WALK)) Then
                oAppCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "EVENT_TYPE", Me.EventTypeCode.Code)
                If Not oAppCode Is Nothing Then
                    sApplayTo = oAppCode.Option1
                End If
                sEventTypeCode = Me.EventTypeCode.Code
            End If
            If Not String.IsNullOrEmpty(sApplayTo) Then
                Call AddCommitees(sApplayTo, sEventTypeCode)
            End If
        End Sub
        Private Sub AddCommitees(ByVal IdentifierType As String, ByVal CommitteeType As String)
            Dim data As CALNENIX.API.ApplicationInfo.IApplicationCodes
            Dim commitee As IFundRaisingEventCommittee
            commitee = Nothing
            data = CachedApplicationData.ApplicationDataCache.ApplicationCodes("FND", "COMMITTEE_CLASS")

            'BUG#42322: To avoid duplicate committee addition
            Me.EventCommittees.RemoveAll()

            If Not Me.EventCommittees Is Nothing AndAlso data.Count > 0 Then
                For Each oCode As CALNENIX.API.ApplicationInfo.IApplicationCode In data
                    ' Only classes with Option2 "Y" (any case) whose Option1 contains the
                    ' identifier as a substring are used. For example, identifier "W" matches an
                    ' Option1 of "W,G".
                    If oCode.Option2.ToUpper = "Y" AndAlso oCode.Option1.IndexOf(IdentifierType) >= 0 Then
                        commitee = EventCommittees.AddNew()
                        With commitee
                            ' For example, the name "Spring Walk" with the class description
                            ' "Planning" gives the committee name "Spring Walk Planning".
                            .CommitteeName = EventName & " " & oCode.Description
                            .CommitteeClass = .CommitteeClass.List(oCode.Code).ToCodeObject()
                            .CommitteeTypeCode = .CommitteeTypeCode.List(CommitteeType).ToCodeObject()
                            .CommitteeStatusCode = .CommitteeStatusCode.List(CONST_STR_STATUS_CODE).ToCodeObject()
                            ' NationalFlag is read-only on insert, so that lock is lifted just
                            ' long enough to set the flag and then restored.
                            CType(.Schema, IPropertyInfoList).Item("NationalFlag").IsReadOnly.OnInsert = False
                            .NationalFlag = True
                            CType(.Schema, IPropertyInfoList).Item("NationalFlag").IsReadOnly.OnInsert = True
                        End With
                    End If
                Next
            End If
        End Sub

        Private Sub InsertCompanyForecastingRecord(ByVal oTeam As IFundRaisingEventTeam)
            Dim oEventForecast As IFundRaisingEventForecast = Nothing
            Dim oKeys As New ListDictionary

            ' Teams without a linked constituent get no COMPANY forecast. Several teams from the
            ' same constituent share one forecast, because the lookup keys on customer ids and
            ' this detail.
            If Not oTeam.LinkedConstituentInfo Is Nothing Then
                With oKeys
                    .Add("MasterCustomerId", oTeam.ConstituentMasterCustomerId)
                    .Add("SubCustomerID", oTeam.ConstituentSubCustomerId)
                    .Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
                End With
                'RSK-1581
                oEventForecast = CType(Me.EventForecasts.FindObject(oKeys), IFundRaisingEventForecast)
                If oEventForecast Is Nothing Then
                    oEventForecast = Me.EventForecasts.AddNew()
                    oEventForecast.MasterCustomerId = oTeam.ConstituentMasterCustomerId
                    oEventForecast.SubCustomerId = oTeam.ConstituentSubCustomerId
                    oEventForecast.FundRaisingEventDetailId = MyBase.FundRaisingEventDetailId
                    ' The team id is explicitly nulled because this forecast belongs to the
                    ' constituent, not to a team.
                    oEventForecast.SetNull("FundRaisingEventTeamId")
                    oEventForecast.ForecastTypeCode = oEventForecast.ForecastTypeCode.List("COMPANY").ToCodeObject
                    oEventForecast.FundRaisingEventMasterId = MyBase.FundRaisingEventMasterId
                End If
            End If

        End Sub

        'Business Logic to get the ID of the auto created forecast for 'INDIVIDUAL'
        Private Function GetIndividualForecasting() As Long


            ' Returns 0 when the query fails or finds no INDIVIDUAL forecast for this detail. The
            ' query runs on every read of IndividualForecastId.
            Dim id As Long = 0
            Dim result As SqlObjects.IQueryResult

            Dim oRequest As SqlObjects.ISelectRequest

            oRequest = New SqlObjects.SelectRequest("FND_EVENT_FORECAST")
            With oRequest
                .Tables.Add("FND_EVENT_FORECAST")
                .Tables("FND_EVENT_FORECAST").ResultColumns.Add("FND_EVENT_FORECASTING_ID")

                .MaxRows = 1

                .Parameters.Add(New SqlObjects.ParameterItem("FND_EVENT_FORECAST", "FND_EVENT_DETAIL_ID", "p_FND_EVENT_DETAIL_ID", MyBase.FundRaisingEventDetailId))
                .Parameters.Add(New SqlObjects.ParameterItem("FND_EVENT_FORECAST", "FORECAST_TYPE_CODE", "p_FORECAST_TYPE_CODE", "INDIVIDUAL"))

                'execute the request
                result = [Global].App.Execute(oRequest)

                If result.Success AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then
                    id = CType(result.DataSet.Tables(0).Rows(0)("FND_EVENT_FORECASTING_ID"), Long)

                End If

            End With
            Return id
        End Function

#End Region

#Region " Business Properties "
        ''' <summary>
        ''' Callers queue committee ids here; Validate turns them into NULL updates on
        ''' FND_EVENT_TASK for this detail.
        ''' </summary>
        Public Overrides Property NullifyCommitteeIdInTask() As ArrayList
            Get
                Return _NullifyCommitteeIdInTask
            End Get
            Set(ByVal value As ArrayList)
                _NullifyCommitteeIdInTask = value
            End Set
        End Property
        Public Overrides Property NationalFlag() As Boolean
            Get
                Return MyBase.NationalFlag
            End Get
            Set(ByVal value As Boolean)
                ' Reapplies the name and type locks so that they always follow the current flag
                ' value.
                MyBase.NationalFlag = value
                Me.[ReadOnly]("EventName") = NationalFlag
                Me.[ReadOnly]("EventTypeCode") = NationalFlag
            End Set
        End Property
        Public Overrides Property EventTypeCode() As ICode
            Get
                Return MyBase.EventTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.EventTypeCode = value
                ' A new AUCTION sub-event under a GALA master gets a default auction item default
                ' row. The check for an existing row prevents a second one.
                If Not EventMaster Is Nothing AndAlso Utilities.StringsEqual(EventMaster.EventTypeCode.Code, "GALA") AndAlso EventTypeCode.Code = "AUCTION" Then
                    AddDefaultAutionType()
                End If
            End Set
        End Property
        Public Overrides Property LocationMasterCustomerId() As String
            Get
                Return MyBase.LocationMasterCustomerId
            End Get
            Set(ByVal value As String)
                Dim sCustId As String = MyBase.LocationMasterCustomerId
                ' The base value and the name are touched only on a real change. A non-empty
                ' customer id clears the free-text LocationName, so a linked customer and a typed
                ' name do not coexist.
                If Not Utilities.StringsEqual(sCustId, value) Then
                    MyBase.LocationMasterCustomerId = value
                    If MyBase.LocationMasterCustomerId.Length > 0 Then MyBase.LocationName = String.Empty
                End If
            End Set
        End Property
        Public Overrides Property LocationName() As String
            Get
                Dim sName As String = MyBase.LocationName
                ' When a location customer is linked, its label name is shown instead of the
                ' stored text.
                If LocationMasterCustomerId.Length > 0 AndAlso Not LocationCustomer Is Nothing Then
                    sName = LocationCustomer.LabelName
                End If
                Return sName
            End Get
            Set(ByVal value As String)
                ' Typing a free-text name drops the customer link (id empty, sub id 0). The base
                ' setters are used so that the override above does not run.
                MyBase.LocationName = value
                MyBase.LocationMasterCustomerId = String.Empty
                MyBase.LocationSubCustomerId = 0
            End Set
        End Property
        Public Overrides Property EventStatusCode() As ICode
            Get
                Return MyBase.EventStatusCode
            End Get
            Set(ByVal value As ICode)
                MyBase.EventStatusCode = value
                ' Every status change stamps the status date with the server's current date.
                MyBase.EventStatusDate = [Global].App.ServerDateTime.Date
            End Set
        End Property

        Public Overrides ReadOnly Property NumofRegistrants() As Long
            Get
                Dim items As IBusinessObject() = Nothing
                ' Counts only registrants whose status is ACTIVE.
                items = MyBase.EventRegistrants.FindAll("RegistrantStatusCode", CONST_STR_STATUS_CODE)
                Return items.Length
            End Get
        End Property
        Public Overrides Property StartTime() As String
            Get
                ' Returns an empty string while the start date is unset (MinValue), for example
                ' after TBD is turned on.
                If MyBase.StartDate = Date.MinValue Then Return String.Empty
                Return FormatDateTime(CDate(MyBase.StartDate.TimeOfDay.ToString()), DateFormat.LongTime).ToString()
            End Get
            Set(ByVal value As String)
                ' The given text is joined to StartDate's short date and must parse as a date. For
                ' example, "9:30 AM" turns the stored date into that day at 09:30, and invalid
                ' text raises InvalidTime and changes nothing. Only StartDate is written, so
                ' CheckInDate is not copied here.
                InvalidTime.Assert(Not Common.Functions.IsDate(FormatDateTime(MyBase.StartDate, DateFormat.ShortDate) & " " & value), Me)
                If Common.Functions.IsDate(FormatDateTime(MyBase.StartDate, DateFormat.ShortDate) & " " & value) Then
                    MyBase.StartDate = CDate(FormatDateTime(CDate(FormatDateTime(MyBase.StartDate, DateFormat.ShortDate) & " " & value), DateFormat.GeneralDate))
                End If
            End Set
        End Property

        Public Overrides Property RequiresRegistrationFlag() As Boolean
            Get
                Return MyBase.RequiresRegistrationFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.RequiresRegistrationFlag = value
                ' Turning registration off unlocks capacity to reset it to 0;
                ' SetRequiresRegistrant then applies the final lock and required state.
                If value = False Then
                    MyBase.[ReadOnly]("RegistrantCapacity") = False
                    MyBase.RegistrantCapacity = 0
                End If
                Call SetRequiresRegistrant(value)
            End Set
        End Property
        Public Overrides ReadOnly Property DistancMeasure() As String
            Get
                Return MyBase.Distance.ToString()
            End Get
        End Property
        Public Overrides Property TBDFlag() As Boolean
            Get
                Return MyBase.TBDFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.TBDFlag = value
                ' Turning TBD on clears both dates to MinValue and the base time strings to
                ' midnight before locking the fields. Turning it off only unlocks them, and the
                ' dates stay as they are.
                If value = True Then
                    MyBase.StartDate = Date.MinValue
                    MyBase.CheckInDate = Date.MinValue
                    MyBase.StartTime = FormatDateTime(CDate(Date.MinValue.TimeOfDay.ToString()), DateFormat.LongTime).ToString()
                    MyBase.CheckInTime = FormatDateTime(CDate(Date.MinValue.TimeOfDay.ToString()), DateFormat.LongTime).ToString()
                End If
                Call SetStartDateFields(value)
            End Set
        End Property

        Public Overrides Property CheckInTime() As String
            Get
                ' The emptiness test uses StartDate, so check-in time also shows empty whenever
                ' the start date is unset.
                If MyBase.StartDate = Date.MinValue Then Return String.Empty
                Return FormatDateTime(CDate(MyBase.CheckInDate.TimeOfDay.ToString()), DateFormat.LongTime).ToString()
            End Get
            Set(ByVal value As String)
                ' Same merge as StartTime, but applied to CheckInDate's day. For example, "8:00
                ' AM" sets check-in to 08:00 on that date.
                InvalidTime.Assert(Not Common.Functions.IsDate(FormatDateTime(MyBase.CheckInDate, DateFormat.ShortDate) & " " & value), Me)
                If Common.Functions.IsDate(FormatDateTime(MyBase.CheckInDate, DateFormat.ShortDate) & " " & value) Then
                    MyBase.CheckInDate = CDate(FormatDateTime(CDate(FormatDateTime(MyBase.CheckInDate, DateFormat.ShortDate) & " " & value), DateFormat.GeneralDate))
                End If
            End Set
        End Property
        Public Overrides ReadOnly Property EventCodeCodeList() As ICodeList
            Get
                Dim oCode As CALNENIX.API.ApplicationInfo.IApplicationCode = Nothing
                ' The lookup is built once from the master's EVENT_TYPE Option1 and cached. While
                ' no master or code exists, an empty list is returned and the lookup is retried on
                ' the next read.
                If _oEventCode Is Nothing AndAlso Not Me.EventMaster Is Nothing Then
                    oCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "EVENT_TYPE", EventMaster.EventTypeCode.Code)
                    If Not oCode Is Nothing Then _oEventCode = New EventCodeLookUp(Me, oCode.Option1)
                End If
                If _oEventCode Is Nothing Then Return New CodeList
                Return _oEventCode.List
            End Get
        End Property
        Public Overrides Property EventName() As String
            Get
                Return MyBase.EventName
            End Get
            Set(ByVal value As String)
                MyBase.EventName = value
                ' Under a walk master, or with no parent, the description always follows the name;
                ' otherwise the name only fills an empty description.
                If Me.ParentObject Is Nothing OrElse Utilities.StringsEqual(EventMaster.EventTypeCode.Code, CONST_STR_WALK) Then
                    MyBase.EventDescription = value
                ElseIf String.IsNullOrEmpty(MyBase.EventDescription) Then
                    MyBase.EventDescription = value
                End If
            End Set
        End Property
        Public Overrides Property EventTypeSubcode() As ICode
            Get
                Return MyBase.EventTypeSubcode
            End Get
            Set(ByVal value As ICode)
                MyBase.EventTypeSubcode = value
                ' Only new objects regenerate committees when the subcode changes, and existing
                ' committees are replaced.
                If Me.IsNewObjectFlag Then Call SubAutoGenerateCommitee()

            End Set
        End Property

        Public Overrides ReadOnly Property AssoicatedMapCategoryCodeList() As ICodeList
            Get
                ' Rebuilt on every read from the current ProductMaps, one entry per map.
                _oMapCategoryCodeList = New CodeList
                For Each oMap As IFundRaisingEventProductMap In ProductMaps
                    _oMapCategoryCodeList.Add(oMap.MapCategoryCode.Code, oMap.MapCategoryCode.Description)
                Next
                Return _oMapCategoryCodeList
            End Get
        End Property
        Public Overrides Property City() As String
            Get
                Return MyBase.City
            End Get
            Set(ByVal value As String)
                Dim sCity As String = MyBase.City
                ' The new value is kept only if it passes IsCityValid; otherwise the previous city
                ' is restored without raising an issue.
                MyBase.City = value
                If Not IsCityValid() Then
                    MyBase.City = sCity
                End If
            End Set
        End Property
        Public Overrides Property State() As String
            Get
                Return MyBase.State
            End Get
            Set(ByVal value As String)
                Dim sState As String = MyBase.State
                ' An invalid state, or any state while no country is set, is reverted silently to
                ' the old value.
                MyBase.State = value
                If Not IsStateValid() Then
                    MyBase.State = sState
                End If

            End Set
        End Property
        Public Overrides Property StartDate() As Date
            Get
                Return MyBase.StartDate
            End Get
            Set(ByVal value As Date)
                ' Setting the start date also moves the check-in date to the same value, so
                ' callers that need a different check-in must set it afterwards.
                MyBase.StartDate = value
                MyBase.CheckInDate = value
            End Set
        End Property

        Public Overrides Property PostalCode() As String
            Get
                Return MyBase.PostalCode
            End Get
            Set(ByVal value As String)
                ' A blank value is always accepted; anything else must pass IsPostalCodeValid. A
                ' rejected value raises InvalidPropertyValue and leaves the old code in place.
                Dim bInvalid As Boolean = If(value.Trim = "" OrElse IsPostalCodeValid(value), False, True)
                Me.ValidationIssues.Assert(bInvalid, New Validation.InvalidPropertyValue(Me, "PostalCode"))
                If Not bInvalid Then MyBase.PostalCode = value
            End Set
        End Property

        Public Overrides ReadOnly Property AuctionItemDefaults() As IFundRaisingAuctionItemDefaults
            Get
                ' The custom refill runs once per arming of the flag; later reads return the
                ' collection as it is.
                If bRefillAuctionItemDefaults Then

                    RefillAuctionItemDefaults()
                    bRefillAuctionItemDefaults = False
                End If
                Return MyBase.AuctionItemDefaults
            End Get
        End Property

        Public Overrides ReadOnly Property IndividualForecastId() As Long
            Get
                Return GetIndividualForecasting()
            End Get
        End Property

        Public Overrides ReadOnly Property PreviousWalkId() As Long
            Get
                Dim iPreviousWalkId As Long = 0
                Dim oResult As SqlObjects.IQueryResult

                Dim oSelectRequest As CALNENIX.SqlObjects.ISelectRequest
                oSelectRequest = New SqlObjects.SelectRequest("FND_EVENT_FORECAST")
                With oSelectRequest
                    .Tables.Add("FND_EVENT_FORECAST")

                    .Tables("FND_EVENT_FORECAST").ResultColumns.Add("IMPORTED_WALK_EVENT_DETAIL_ID")

                    .MaxRows = 1

                    .Parameters.Add(New SqlObjects.ParameterItem("FND_EVENT_FORECAST", "FND_EVENT_DETAIL_ID", "p_FND_EVENT_DETAIL_ID", MyBase.FundRaisingEventDetailId))
                    .Parameters.Add(New SqlObjects.ParameterItem("FND_EVENT_FORECAST", "FORECAST_TYPE_CODE", "p_FORECAST_TYPE_CODE", "INDIVIDUAL"))
                End With

                'execute the request
                oResult = [Global].App.Execute(oSelectRequest)
                ' Exactly one row is required. 0 is returned when the query fails, no row is found
                ' or the imported walk id is DBNull.
                If oResult.Success AndAlso Not oResult.DataSet Is Nothing AndAlso oResult.DataSet.Tables.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows.Count = 1 Then
                    If Not IsDBNull(oResult.DataSet.Tables(0).Rows(0)("IMPORTED_WALK_EVENT_DETAIL_ID")) Then
                        iPreviousWalkId = CLng(oResult.DataSet.Tables(0).Rows(0)("IMPORTED_WALK_EVENT_DETAIL_ID"))
                    End If
                End If
                Return iPreviousWalkId
            End Get
        End Property

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim sMessage As String = String.Format("Are you sure you want to delete the record?")
                Dim inputResponse As Validation.IIssue
                CanDelete = MyBase.CanDelete
                ' The base result is replaced here. The expression is False only for a saved
                ' record with NationalFlag set, so new records and saved non-national ones pass
                ' this step.
                CanDelete = If(Not Me.IsNewObjectFlag AndAlso (Me.IsNewObjectFlag OrElse NationalFlag), False, True)
                AutoGenerateSubEventCannotBeDeleted.Assert(Not CanDelete, Me)
                AutoGenerateSubEventCannotBeDeleted.Assert(False, Me)
                If CanDelete Then
                    ' Deletion also needs the user's answer: True only if the confirmation issue's
                    ' selected response equals the standard Yes value. The issue is removed
                    ' afterwards so that the next check asks again.
                    DeleteEvent.Assert(True, Me, sMessage)
                    inputResponse = Me.ValidationIssues(DeleteEvent.GetKey(Me))
                    CanDelete = If(inputResponse IsNot Nothing AndAlso inputResponse.Responses.SelectedResponse IsNot Nothing AndAlso inputResponse.Responses.SelectedResponse.Value = inputResponse.Responses(Validation.StandardResponseEnum.Yes).Value, True, False)

                    If inputResponse IsNot Nothing Then
                        Me.ValidationIssues.Remove(inputResponse)
                    End If
                End If

                If CanDelete Then
                    ' Once deletion is confirmed, the default auction item default child rows are
                    ' removed as well.
                    If Not DefaultAuctionItemDefault Is Nothing Then
                        CType(Me.Children("DefaultAuctionItemDefault"), IFundRaisingDefaultAuctionItemDefaultViewList).RemoveAll()
                    End If
                End If

            End Get
        End Property

        Public Overrides ReadOnly Property TextboxTypeEventProducts() As IFundRaisingEventProducts
            Get
                If _TextboxTypeEventProducts Is Nothing Then

                    ' Filled once on first read and kept in the field, so later product changes
                    ' for this detail do not show until the object is recreated.
                    _TextboxTypeEventProducts = CType(GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventProducts"), IFundRaisingEventProducts)
                    If Not _TextboxTypeEventProducts Is Nothing Then
                        _TextboxTypeEventProducts.Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId.ToString)
                        _TextboxTypeEventProducts.Filter.Add("DisplayTypeCode", "TEXTBOX")
                        _TextboxTypeEventProducts.Fill(False, True, False)
                    End If

                End If
                Return _TextboxTypeEventProducts
            End Get
        End Property

        Public Overrides ReadOnly Property CheckboxTypeEventProducts() As IFundRaisingEventProducts
            Get
                If _CheckboxTypeEventProducts Is Nothing Then

                    _CheckboxTypeEventProducts = CType(GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventProducts"), IFundRaisingEventProducts)
                    If Not _CheckboxTypeEventProducts Is Nothing Then
                        _CheckboxTypeEventProducts.Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId.ToString)
                        _CheckboxTypeEventProducts.Filter.Add("DisplayTypeCode", "CHECKBOX")
                        _CheckboxTypeEventProducts.Fill(False, True, False)
                    End If

                End If
                Return _CheckboxTypeEventProducts
            End Get
        End Property

        Public Overrides ReadOnly Property OtherEventProducts() As IFundRaisingEventProducts
            Get
                If _OtherEventProducts Is Nothing Then

                    _OtherEventProducts = CType(GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventProducts"), IFundRaisingEventProducts)
                    If Not _OtherEventProducts Is Nothing Then
                        _OtherEventProducts.Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId.ToString)
                        ' Takes every display type other than TEXTBOX and CHECKBOX, so the three
                        ' product collections do not overlap.
                        _OtherEventProducts.Filter.Add(New FilterItem(String.Format("DISPLAY_TYPE_CODE Not In ('{0}','{1}')", "TEXTBOX", "CHECKBOX")))

                        _OtherEventProducts.Fill(False, True, False)
                    End If
                End If
                Return _OtherEventProducts
            End Get
        End Property
#End Region

    End Class

End Namespace

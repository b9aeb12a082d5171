Imports System.Text
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Common.Utilities
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace MeetingInfo
''' <summary>
''' Business rules on top of the generated meeting product: facility, room and configuration
''' schedules, capacity and ticket checks, date rules, the inventory and master-block flags, and the
''' ACS staging job. Sessions (type S) take many values from their parent meeting. Most overrides
''' store the value through MyBase and then apply side effects.
''' </summary>
<Serializable()>
Public Class MeetingProduct
    Inherits CALNENIX.API.Generated.MeetingInfo.MeetingProduct
#Region "New"

    ' This is the suggested implementation for serialization constructor,
    ' as specified in: ms-help://MS.VSCC.v90/MS.MSDNQTR.v90.en/cpconConstructorDesignGuidelines/html/659eed31-6785-447a-be9c-f145b9128146.htm
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                   context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ' This is the suggested implementation for default constructor,
    ' as specified in :ms-help://MS.VSCC.v90/MS.MSDNQTR.v90.en/cpconConstructorDesignGuidelines/html/659eed31-6785-447a-be9c-f145b9128146.htm
    Public Sub New()
        MyBase.New()
    End Sub

    ' This is the suggested implementation for default constructor,
    ' as specified in :ms-help://MS.VSCC.v90/MS.MSDNQTR.v90.en/cpconConstructorDesignGuidelines/html/659eed31-6785-447a-be9c-f145b9128146.htm
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ' This is the suggested implementation for default constructor,
    ' as specified in :ms-help://MS.VSCC.v90/MS.MSDNQTR.v90.en/cpconConstructorDesignGuidelines/html/659eed31-6785-447a-be9c-f145b9128146.htm
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ' This is the suggested implementation for default constructor,
    ' as specified in :ms-help://MS.VSCC.v90/MS.MSDNQTR.v90.en/cpconConstructorDesignGuidelines/html/659eed31-6785-447a-be9c-f145b9128146.htm
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Processing records for ACS"
    ''' <summary>
    ''' This function will process current TRS_JOB for ACS. 
    ''' </summary>
    ''' <returns> will return boolean value </returns>
    ''' <remarks> </remarks>
    Public Overrides Function ProcessRecordsForACS() As Boolean
        ' Returns False when there is no registrant query text, when no MAILER_ID is set, or when
        ' the key line procedure fails.
        Dim blnSuccess As Boolean = False
        If (GetRegistrantsForACS.Length > 0) Then
            If (GetInterfaceParameterFlagforACS()) Then
                'Process Records
                'Populates TRS_PROCESSEDRECORD_FOR_ACS
                InsertProcessedRecordsIntoStagingTable()

                'Processes Current Job to apply latest Key Line Id to all records.
                '[Get Min Key Line id- Sort it based on date updated- assign that Id]
                blnSuccess = CheckAndProcessCurrentKeyLineId()

                'Delete all the records from TRS_PROCESSEDRECORD_FOR_ACS
                DeleteRecordsIntoStagingTable()
            End If
        End If

        Return blnSuccess
    End Function

    ''' <summary>
    ''' This function will check for parameters MAILER_ID and return the boolean value.
    ''' </summary>
    ''' <returns>This will return true if parameter MAILER_ID has value else false.</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetInterfaceParameterFlagforACS() As Boolean
        Dim strSql As StringBuilder = New StringBuilder
        Dim objDataSet As DataSet = New DataSet
        Dim objGetDataRequest As SimpleRequest
        Dim blnReturnValue As Boolean = False

        With strSql
            ' True only when at least one ACS MAILER_ID row has a value that is neither null nor
            ' empty.
            .Append("SELECT COUNT(1) FROM APP_INTERFACE_PARAMETER  WHERE INTERFACE = 'ACS' AND PARAMETER_NAME = 'MAILER_ID' ")
            .Append("AND NOT ( PARAMETER_VALUE IS NULL OR PARAMETER_VALUE = '' ) ")
        End With

        objGetDataRequest = New SimpleRequest("InterfaceParameter", strSql.ToString())
        objDataSet = ReturnDataTableQuery(objGetDataRequest)
        If (Not objDataSet Is Nothing AndAlso Not objDataSet.Tables Is Nothing AndAlso objDataSet.Tables(0).Rows.Count > 0 AndAlso
            CInt(objDataSet.Tables(0).Rows(0)(0)) > 0) Then
            ' If parameter value exists then true is returned.
            blnReturnValue = True
        End If

        If (Not objDataSet Is Nothing) Then
            objDataSet.Clear()
            objDataSet.Dispose()
            objDataSet = Nothing
        End If
        objGetDataRequest = Nothing
        strSql = Nothing

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' This function will Insert records into Staging table 'TRS_PROCESSEDRECORD_FOR_ACS'.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub InsertProcessedRecordsIntoStagingTable()
        Dim strSql As StringBuilder = New StringBuilder
        Dim objDataSet As DataSet = New DataSet
        Dim objGetDataRequest As SimpleRequest

        'Get job Id
        _nextJobId = GetNextId()

        'replace ~~ with current job id  
        GetRegistrantsForACS = GetRegistrantsForACS.Replace("~~", _nextJobId)
        strSql.Append(GetRegistrantsForACS)

        objGetDataRequest = New SimpleRequest("TRS_PROCESSEDRECORD_FOR_ACS", strSql.ToString())
        objDataSet = ReturnDataTableQuery(objGetDataRequest)

        If (Not objDataSet Is Nothing) Then
            objDataSet.Clear()
            objDataSet.Dispose()
            objDataSet = Nothing
        End If
        objGetDataRequest = Nothing
        strSql = Nothing
    End Sub


    ''' <summary>
    ''' This function will Process current Job ID and update data to applied Key Line ID
    ''' </summary>
    ''' <returns>This will return boolean value if values updated successfully or not.</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckAndProcessCurrentKeyLineId() As Boolean
        ' Initialize variables and arrays.
        Dim SQLStoredProcedureRequest As IStoredProcedureRequest = Nothing
        Dim SQLQueryRequest As IQueryRequest = Nothing
        Dim SQLQueryResult As IQueryResult = Nothing
        Dim output As Integer
        Dim strError As String = String.Empty

        'pass input parameters and return value of output parameter
        SQLStoredProcedureRequest = New StoredProcedureRequest("usp_MinAvailableAddressDetailKeyLineID")
        With SQLStoredProcedureRequest.InvocationParameters
            .Add(New StoredProcedureParameterItem("@ip_trsJobId", _nextJobId, ParameterDirection.Input))
            ' Only Success decides the result. The error code and message outputs are not read.
            .Add(New StoredProcedureParameterItem("@ip_mode", "PROD", ParameterDirection.Input))
            .Add(New StoredProcedureParameterItem("@pn_Err_Code", output, ParameterDirection.Output))
            .Add(New StoredProcedureParameterItem("@pv_Err_Msg", strError, ParameterDirection.Output))
        End With

        'execute query method
        SQLQueryRequest = New QueryRequest(SQLStoredProcedureRequest)
        SQLQueryResult = [Global].App.Execute(SQLQueryRequest)

        'check main stored procedure success
        If (SQLQueryResult.Success = False) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' This function will get the next TRS_JOB_ID.
    ''' </summary>
    ''' <returns>The new job id, or an empty string if none was returned.</returns>
    Public Shared Function GetNextId() As String
        Dim strNewId As String = String.Empty
        Dim objQueryResult As IQueryResult
        Dim objStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("GetNextID")

        With objStoredProcedureRequest.InvocationParameters
            .Add(New StoredProcedureParameterItem("pstrTable", "TRS_JOB", ParameterDirection.Input))
            .Add(New StoredProcedureParameterItem("pstrColumn", "TRS_JOB_ID", ParameterDirection.Input))
            .Add(New StoredProcedureParameterItem("pstrUser", "ADMIN", ParameterDirection.Input))
            .Add(New StoredProcedureParameterItem("NewId", strNewId, ParameterDirection.Output))
        End With

        objQueryResult = [Global].App.Execute(New QueryRequest(objStoredProcedureRequest))

        ' The id is read from the second column of the first result row, not from the output
        ' parameter. Any failure gives an empty string.
        If objQueryResult.Success AndAlso
            objQueryResult.DataSet.Tables(0).Rows.Count > 0 AndAlso
            objQueryResult.DataSet.Tables(0).Columns.Count > 1 AndAlso
            objQueryResult.DataSet.Tables(0).Rows(0)(1) IsNot DBNull.Value Then
            strNewId = objQueryResult.DataSet.Tables(0).Rows(0)(1).ToString()
        End If

        Return strNewId
    End Function

    ''' <summary>
    ''' This function will Delete records from staging table 'TRS_PROCESSEDRECORD_FOR_ACS'
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub DeleteRecordsIntoStagingTable()
        Dim strSql As StringBuilder = New StringBuilder
        Dim objDataSet As DataSet = New DataSet
        Dim objGetDataRequest As SimpleRequest

        'Prepare Get Request to Execute. 
        strSql.AppendFormat(" DELETE FROM TRS_PROCESSEDRECORD_FOR_ACS WHERE TRS_JOB_ID = {0} ", _nextJobId)
        objGetDataRequest = New SimpleRequest("TRS_PROCESSEDRECORD_FOR_ACS", strSql.ToString())

        'Get Data from DB.
        objDataSet = ReturnDataTableQuery(objGetDataRequest)
    End Sub
#End Region

    ''' <summary>
    ''' Adds a location for the current facility to the parent's locations, owned by the parent or
    ''' by the session's parent. PrimaryLocationFlag starts False and is set later by
    ''' ManagePrimaryLocationFlag.
    ''' </summary>
    Private Sub AddPrimaryLocation()
        If Not ProductInfo Is Nothing Then
            If ProductInfo.IsParentProduct OrElse Not ProductInfo.ParentProductInfo Is Nothing Then
                Dim objProductLocation = ParentProductLocations.AddNew()
                With objProductLocation
                    .MasterCustomerId = FacilityMasterCustomer
                    .SubCustomerId = FacilitySubCustomer
                    'BR-13221, Setting PrimaryLocationFlag to false for single day/multiday 
                    .PrimaryLocationFlag = False
                    .Location = FacilityLocation
                End With
            End If
        End If
    End Sub

    Private Sub UpdatePrimaryLocation()
        If Not ProductInfo Is Nothing Then
            If ProductInfo.IsParentProduct OrElse Not ProductInfo.ParentProductInfo Is Nothing Then
                Dim objProductLocation = GetExistingParentProductLocations()
                If Not objProductLocation Is Nothing Then
                    With objProductLocation
                        .MasterCustomerId = FacilityMasterCustomer
                        .SubCustomerId = FacilitySubCustomer
                        .PrimaryLocationFlag = ProductInfo.IsParentProduct
                        'BR-13221, Setting PrimaryLocationFlag to false for single day/multiday
                        .PrimaryLocationFlag = False
                        .Location = FacilityLocation
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Add or remove session is outside of meeting dates issues.
    ''' used for both start and end date
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="PropertyCaption"></param>
    ''' <remarks></remarks>
    Private Sub AddRemoveSessionIsOutsideMeetingDatesIssue(ByVal Value As Date,
                                    ByVal PropertyCaption As String)
        Dim bol As Boolean = False
        Dim objCheckProduct As API.ProductInfo.IProduct
        If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProduct Then
            objCheckProduct = CType(Me.ParentObject, CALNENIX.API.ProductInfo.IProduct)
        Else
            objCheckProduct = Me.ProductInfo
        End If

        If Not objCheckProduct Is Nothing AndAlso StringsEqual(objCheckProduct.ProductTypeCodeString, "S") Then
            Dim intA As Integer
            ' Only a new session being copied skips the check. Any other session is compared
            ' against the parent meeting's dates.
            If Not Me.IsNewObjectFlag OrElse
                    Not objCheckProduct.IsProductBeingCopied Then
                intA = 0
            Else
                intA = 1
            End If
            If intA = 0 AndAlso Not objCheckProduct.ParentProductInfo Is Nothing AndAlso Not objCheckProduct.ParentProductInfo.MeetingProduct Is Nothing Then
                Dim intB As Integer
                ' Start is checked only against the parent's start, and end only against the
                ' parent's end.
                If StringsEqual(PropertyCaption, "Start Date") AndAlso Value < objCheckProduct.ParentProductInfo.MeetingProduct.StartDate Then
                    intB = 1
                ElseIf StringsEqual(PropertyCaption, "End Date") AndAlso Value > objCheckProduct.ParentProductInfo.MeetingProduct.EndDate Then
                    intB = 1
                Else
                    intB = 0
                End If
                bol = intB <> 0
            End If
        End If
        ' Asserting with False withdraws the issue, which happens for any product that is not a
        ' session.
        SessionIsOutsideMeetingDatesIssue.Assert(bol, Me, PropertyCaption)
    End Sub
    Private Sub CreateRoomAndConfigurationSchedule(ByVal strFacilityMasterCustomer As String,
        ByVal intFacilitySubCustomer As Int32, ByVal strRoomId As String, ByVal strConfig As String)
        ' Plain creation: rows are always added, never looked up by an old room.
        CreateAndUpdateRoomAndConfigurationSchedule(strFacilityMasterCustomer, intFacilitySubCustomer, strRoomId, strConfig, False, "")
    End Sub
    Private Sub CreateAndUpdateRoomAndConfigurationSchedule(ByVal strFacilityMasterCustomer As String,
        ByVal intFacilitySubCustomer As Int32, ByVal strRoomId As String, ByVal strConfig As String, ByVal IsUpdate As Boolean, strOldRoomId As String)
        Dim dtScheduleEnd As Date
        Dim dtScheduleStart As Date
        dtScheduleStart = Me.StartDate
        Dim dtComparationDate As Date
        dtComparationDate = Me.StartDate
        Dim ObjCollectionDetail As IMeetingRoomScheduleDetail = Nothing
        Dim ObjCollection As IMeetingRoomScheduleMaster = Nothing

        ' Each pass makes one row for one calendar day. The comparison date becomes that day at
        ' the session's end time, and the row runs from that day's start time to its end time.
        ' With start day 1 09:00, end day 3 17:00 and MultiDayFlag set, the passes give day 1, day
        ' 2 and day 3 rows, each 09:00 to 17:00. The loop stops once the comparison date reaches
        ' day 3 17:00. A start on or after the end gives no row at all.
        While dtComparationDate < Me.EndDate

            ' Date and time are joined as text and parsed back with Convert.ToDateTime, so the
            ' current culture both formats and parses the value. Both sides have to use the same
            ' culture for the round trip to hold.
            dtComparationDate = Convert.ToDateTime(dtScheduleStart.Date.ToShortDateString() & " " & Me.EndDate.ToLongTimeString())
            dtScheduleStart = Convert.ToDateTime(dtComparationDate.ToShortDateString() & " " & Me.StartDate.ToLongTimeString())
            dtScheduleEnd = Convert.ToDateTime(dtScheduleStart.ToShortDateString() & " " & Me.EndDate.ToLongTimeString())
            ' Under master block the rows go to RoomScheduleDetails, which are also keyed by
            ' ParentProductID. Otherwise they go to RoomScheduleMasters.
            If EnforceMasterBlockFlag = True Then
                ' In update mode each day first looks for a row still on the old room and rewrites
                ' it. A new row is added only when none is found, so existing rows are reused
                ' rather than duplicated.
                If IsUpdate Then
                    Dim objFinderDetail As ListDictionary = New ListDictionary
                    objFinderDetail.Add("FacilityMasterCustomer", strFacilityMasterCustomer)
                    objFinderDetail.Add("FacilitySubCustomer", intFacilitySubCustomer)
                    objFinderDetail.Add("ProductId", ProductId)
                    objFinderDetail.Add("ParentProductID", ParentProductID)
                    objFinderDetail.Add("FacilityRoomId", strOldRoomId)
                    ObjCollectionDetail = CType(Me.RoomScheduleDetails.FindObject(objFinderDetail), IMeetingRoomScheduleDetail)
                    If ObjCollectionDetail Is Nothing Then
                        ObjCollectionDetail = Me.RoomScheduleDetails.AddNew()
                    End If
                Else
                    ObjCollectionDetail = Me.RoomScheduleDetails.AddNew()
                End If
                If Not ObjCollectionDetail Is Nothing Then
                    With ObjCollectionDetail
                        .FacilityMasterCustomer = strFacilityMasterCustomer
                        .FacilitySubCustomer = intFacilitySubCustomer
                        .ProductId = ProductId
                        .ParentProductID = ParentProductID
                        .StartDate = dtScheduleStart
                        .EndDate = dtScheduleEnd
                        .FacilityRoomId.Code = strRoomId
                        .ConfigurationCode.Code = strConfig
                    End With
                End If
            Else
                If IsUpdate Then
                    Dim objFinder As ListDictionary = New ListDictionary
                    objFinder.Add("FacilityMasterCustomer", strFacilityMasterCustomer)
                    objFinder.Add("FacilitySubCustomer", intFacilitySubCustomer)
                    objFinder.Add("ProductId", ProductId)
                    objFinder.Add("FacilityRoomId", strOldRoomId)
                    ObjCollection = CType(Me.RoomScheduleMasters.FindObject(objFinder), IMeetingRoomScheduleMaster)
                    If ObjCollection Is Nothing Then
                        ObjCollection = Me.RoomScheduleMasters.AddNew()
                    End If
                Else
                    ObjCollection = Me.RoomScheduleMasters.AddNew()
                End If
                If Not ObjCollection Is Nothing Then
                    With ObjCollection
                        .FacilityMasterCustomer = strFacilityMasterCustomer
                        .FacilitySubCustomer = intFacilitySubCustomer
                        .ProductId = ProductId
                        .StartDate = dtScheduleStart
                        .EndDate = dtScheduleEnd
                        .FacilityRoomID.Code = strRoomId
                        .ConfigurationCode.Code = strConfig
                    End With
                End If

            End If

            ' Only a multi-day product moves to the next day. For a one-day session the first pass
            ' already sets the comparison date equal to EndDate, which ends the loop.
            If MultiDayFlag Then dtScheduleStart = dtScheduleStart.AddDays(1)
        End While

    End Sub
    Private Function FacilityExists() As Boolean
        Dim booResult As Boolean = False
        Dim objProductLocation As IMeetingProductLocation
        Dim strMasterCustomerId As String, intSubCustomerId As Integer
        For Each objProductLocation In ParentProductLocations

            strMasterCustomerId = objProductLocation.MasterCustomerId
            intSubCustomerId = objProductLocation.SubCustomerId
            ' OrElse binds looser than AndAlso, so any location that is Dirty or newly created
            ' counts as a match whatever its customer. A pending location is then updated instead
            ' of a second one being added. GetExistingParentProductLocations returns that same
            ' pending location first.
            If (objProductLocation.ObjectState <> BusinessObjectState.Deleted AndAlso
               strMasterCustomerId = FacilityMasterCustomer AndAlso
                intSubCustomerId = FacilitySubCustomer) OrElse
               objProductLocation.ObjectState = BusinessObjectState.Dirty OrElse
               objProductLocation.ObjectState = BusinessObjectState.Create Then
                booResult = True
                Exit For
            End If
        Next
        Return booResult
    End Function

    Private Function GetExistingParentProductLocations() As IMeetingProductLocation

        ' Pending (Dirty or Create) locations win over a lookup by customer key. This is the
        ' location FacilityExists reports as existing.
        For Each objProductLocation As IMeetingProductLocation In ParentProductLocations
            If objProductLocation.ObjectState = BusinessObjectState.Dirty OrElse
                objProductLocation.ObjectState = BusinessObjectState.Create Then
                Return objProductLocation
            End If
        Next

        Dim filter As New Collections.Specialized.ListDictionary()
        filter.Add("MasterCustomerId", FacilityMasterCustomer)
        filter.Add("SubCustomerId", FacilitySubCustomer)
        Dim ProductLocation As IMeetingProductLocation = CType(ParentProductLocations.FindObject(filter), IMeetingProductLocation)
        Return ProductLocation

    End Function

    Private Sub ManageMeetingProductLocations()
        Dim isReplaced As Boolean
        'Determine if MeetingProductLocations need to be managed
        ' if the childproduct already exists and an existing room already exsists with the same room schedule details then do nothing
        ' Else remove all the existing room schedules with old room configuration and add new configuration

        If EnforceMasterBlockFlag Then
            ' These two issues apply only without master block, so they are withdrawn here.
            ConfigurationCodeRequiredIssue.Assert(False, Me)
            AutomaticallyCreateRoomAndConfigurationScheduleIssue.Assert(False, Me)
            ' Under master block, only sessions whose room or configuration changed are
            ' rescheduled. The flag is cleared afterwards so the next validation does not repeat
            ' the work.
            If _IsRoomOrConfigChanged AndAlso StringsEqual(ProductInfo.ProductTypeCodeString, "S") Then
                Dim strFacilityMasterCustomer As String = FacilityMasterCustomer
                Dim intFacilitySubCustomer As Integer = FacilitySubCustomer
                Dim strFacilityRoomId = FacilityRoom
                Dim strconfig = FacilityRoomConfiguration
                Dim objPrimaryRoomScheduleDetail = MyPrimaryRoomScheduleDetail()
                Dim PrimaryRoomDetail As Tuple(Of String, String) = Nothing
                If Not objPrimaryRoomScheduleDetail Is Nothing Then

                    'Check if the MeetingProduct has the same Room Schedule Master or need to change the configuaration.
                    PrimaryRoomDetail = GetPrimaryRoomAndConfigration()
                    Dim bolParam As Integer
                    ' The old room's schedules are removed only when the primary has a room and
                    ' both the new room and the new configuration are empty. Any other combination
                    ' rewrites the old room's rows to the new values.
                    If PrimaryRoomDetail.Item1.Length > 0 AndAlso strFacilityRoomId.Length = 0 AndAlso strconfig.Length = 0 Then
                        bolParam = 1
                    Else
                        bolParam = 0
                    End If
                    If bolParam = 1 Then
                        RemoveExistingRoomsFromFacility(PrimaryRoomDetail.Item1, strFacilityMasterCustomer, intFacilitySubCustomer)
                    Else
                        isReplaced = True
                    End If

                End If
                ' PrimaryRoomDetail is read here only when isReplaced is set, and isReplaced is
                ' only set after PrimaryRoomDetail has been filled.
                If isReplaced Then
                    CreateAndUpdateRoomAndConfigurationSchedule(strFacilityMasterCustomer, intFacilitySubCustomer,
                                                      strFacilityRoomId, strconfig, True, PrimaryRoomDetail.Item1)
                Else
                    If Not String.IsNullOrEmpty(strFacilityRoomId) Then
                        CreateRoomAndConfigurationSchedule(strFacilityMasterCustomer, intFacilitySubCustomer,
                                                          strFacilityRoomId, strconfig)
                    End If
                End If
                ' Cleared so the same change is not applied again on the next Validate.
                _IsRoomOrConfigChanged = False
            End If
        Else
            'Determine if a Room &Configuration Schedule should be created
            'If the record is new and the record has a configuration and room defined then do the following:
            'If the issue already exists in ValidationIssues collection then dont reassert.  If it is not
            'in the issue collection then assert it.
            If Me.SourceRow.RowState = DataRowState.Added AndAlso MultiDayFlag AndAlso
                FacilityRoom.Trim <> String.Empty AndAlso FacilityRoomConfiguration.Trim <> String.Empty Then
                If Not ValidationIssues.Contains(AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(Me)) Then
                    AutomaticallyCreateRoomAndConfigurationScheduleIssue.Assert(True, Me)
                End If
            Else
                AutomaticallyCreateRoomAndConfigurationScheduleIssue.Assert(False, Me)
            End If

            ' A room with no configuration needs one before saving.
            ConfigurationCodeRequiredIssue.Assert(Not EnforceMasterBlockFlag AndAlso
                FacilityRoom.Trim.Length > 0 AndAlso
                FacilityRoomConfiguration.Trim.Length = 0, Me)

            'Before determining if RoomSchedule(Master or Detail) should be created, first make sure that a RoomSchedule(Master or Detail) is not deferred
            'until afterwards
            If ValidationIssues.IndexOf(CannotCreateRoomScheduleIssue.GetKey(Me)) >= 0 AndAlso
                (Not ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responded OrElse
                 ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responses.SelectedResponse.Value =
                 ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responses(Validation.StandardResponseEnum.No).Value) Then
                CannotCreateRoomScheduleIssue.Assert(False, Me, New String(4) {"", Nothing, Nothing, Nothing, Nothing})   'Reset the issue if the issue has been deferred
            End If

            ' Schedules are created automatically only after a Yes on the automatic-creation
            ' issue.
            If ValidationIssues.IndexOf(AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(Me)) >= 0 Then
                If ValidationIssues.Item(AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(Me)).Responded Then
                    If ValidationIssues.Item(AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(Me)).Responses.SelectedResponse.Value =
                          ValidationIssues.Item(AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(Me)).Responses(Validation.StandardResponseEnum.Yes).Value Then
                        CreateRoomAndConfigurationSchedule(FacilityMasterCustomer, FacilitySubCustomer, FacilityRoom, FacilityRoomConfiguration)
                    End If
                End If
            Else
                'Determine if MeetingProduct has the same Room Schedule Master or need change Configuration.
                If ValidationIssues.IndexOf(CannotCreateRoomScheduleIssue.GetKey(Me)) < 0 AndAlso _IsRoomOrConfigChanged AndAlso Not EnforceMasterBlockFlag AndAlso
                    FacilityMasterCustomer.Length > 0 AndAlso Not RoomScheduleConflicts() Then
                    Dim strFacilityMasterCustomer As String = FacilityMasterCustomer
                    Dim intFacilitySubCustomer As Integer = FacilitySubCustomer
                    Dim strFacilityRoomId = FacilityRoom
                    Dim strconfig = FacilityRoomConfiguration
                    Dim objPrimaryRoomScheduleMaster = MyPrimaryRoomScheduleMaster()
                    Dim PrimaryRoomDetail As Tuple(Of String, String) = Nothing
                    If Not objPrimaryRoomScheduleMaster Is Nothing Then
                        PrimaryRoomDetail = GetPrimaryRoomAndConfigration()
                        Dim bolParam As Integer
                        If PrimaryRoomDetail.Item1.Length > 0 AndAlso strFacilityRoomId.Length = 0 AndAlso strconfig.Length = 0 Then
                            bolParam = 1
                        Else
                            bolParam = 0
                        End If
                        If bolParam = 1 Then
                            RemoveExistingRoomsFromFacility(PrimaryRoomDetail.Item1, strFacilityMasterCustomer, intFacilitySubCustomer)
                        Else
                            isReplaced = True
                        End If
                    End If
                    If isReplaced Then
                        CreateAndUpdateRoomAndConfigurationSchedule(strFacilityMasterCustomer, intFacilitySubCustomer,
                                                         strFacilityRoomId, strconfig, True, PrimaryRoomDetail.Item1)
                    Else
                        If Not String.IsNullOrEmpty(strFacilityRoomId) Then
                            CreateRoomAndConfigurationSchedule(strFacilityMasterCustomer, intFacilitySubCustomer,
                                                         strFacilityRoomId, strconfig)
                        End If
                    End If
                    _IsRoomOrConfigChanged = False
                End If

            End If

            'If the user has responded Yes to the room schedule issue then remove the issue as it no longer applies
            If ValidationIssues.IndexOf(CannotCreateRoomScheduleIssue.GetKey(Me)) >= 0 AndAlso
                ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responded AndAlso
                    ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responses.SelectedResponse.Value =
                        ValidationIssues.Item(CannotCreateRoomScheduleIssue.GetKey(Me)).Responses(Validation.StandardResponseEnum.Yes).Value Then
                CannotCreateRoomScheduleIssue.Assert(False, Me, New String(4) {"", Nothing, Nothing, Nothing, Nothing})
            End If
        End If
    End Sub

    Private Sub PropogateNewFacilityToSession()
        For Each objProduct As CALNENIX.API.ProductInfo.IProduct In ProductInfo.SubProductsWithParent
            If Not objProduct.MeetingProduct Is Nothing AndAlso objProduct.ProductId <> ProductId Then
                ' A session follows the parent's new facility in two cases. Either it still had
                ' the parent's original master and sub customer, or both the parent's original
                ' facility and the session's facility were blank. Sessions with a facility of
                ' their own are left alone.
                If objProduct.ProductTypeCodeString = "S" Then
                    'if primary customer cust and sub both exists and matches original facility then we update
                    If Me.SourceRow("facility_mast_cust", DataRowVersion.Original).ToString().Length > 0 AndAlso
                    Me.SourceRow("facility_sub_cust", DataRowVersion.Original).ToString().Length > 0 AndAlso
                    objProduct.MeetingProduct.FacilityMasterCustomer = Me.SourceRow("facility_mast_cust", DataRowVersion.Original) AndAlso
                    objProduct.MeetingProduct.FacilitySubCustomer = Me.SourceRow("facility_sub_cust", DataRowVersion.Original) Then
                        '   or if original primary customer is blank and current new session facility is blank then update too
                    ElseIf Me.SourceRow("facility_mast_cust", DataRowVersion.Original).ToString().Length = 0 AndAlso
                        objProduct.MeetingProduct.FacilityMasterCustomer.Length = 0 Then
                    Else
                        Continue For
                    End If

                    objProduct.MeetingProduct.FacilityMasterCustomer = FacilityMasterCustomer
                    objProduct.MeetingProduct.FacilitySubCustomer = FacilitySubCustomer
                End If
            End If
        Next
    End Sub

    Private Sub ManagePrimaryLocationFlag()

        ' A parent whose facility changed passes it to its sessions first.
        If ProductInfo.IsParentProduct AndAlso Me.SourceRow.RowState = DataRowState.Modified Then
            If (GetOriginalPropertyValue("FacilityMasterCustomer") Is Nothing AndAlso FacilityMasterCustomer.Length > 0) OrElse
            (GetOriginalPropertyValue("FacilityMasterCustomer") IsNot Nothing AndAlso
                    Not StringsEqual(CStr(GetOriginalPropertyValue("FacilityMasterCustomer")), FacilityMasterCustomer)) Then
                If SessionExists() Then
                    PropogateNewFacilityToSession()
                End If

            End If

        End If

        ' Afterwards exactly the locations matching the current facility are flagged primary, and
        ' all others are unflagged. Locations with no product or no meeting product are skipped.
        For Each objProductLocation As IMeetingProductLocation In ParentProductLocations
            'to protect again any null references
            If Not objProductLocation.ProductInfo Is Nothing AndAlso
            Not objProductLocation.ProductInfo.MeetingProduct Is Nothing Then
                ' if a valid MeetingProductLocation and the the primary location flag 
                ' is not true then set it to true
                If objProductLocation.MasterCustomerId = FacilityMasterCustomer _
                   AndAlso objProductLocation.SubCustomerId = FacilitySubCustomer Then
                    If Not objProductLocation.PrimaryLocationFlag Then
                        objProductLocation.PrimaryLocationFlag = True
                    End If
                Else
                    ' if not a valid MeetingProductLocation and the the primary location flag is true
                    ' then set it to false
                    If objProductLocation.PrimaryLocationFlag Then
                        objProductLocation.PrimaryLocationFlag = False
                    End If
                End If
            End If
        Next

    End Sub
    'BR-16079
    Private Function MaxTicketsUsedInOrders(ByVal nProductID As Integer, ByVal nMaxTickets As Integer) As Integer
        Dim Sql As New StringBuilder
        Dim DataSet As New DataSet
        Dim objGetDataRequest As SimpleRequest
        Dim Maxtickets As Integer = 0

        ' Takes the largest requested quantity and the largest order quantity over this product's
        ' order lines whose status code is not 'C', then returns the greater of the two. With
        ' maxima of 4 requested and 6 ordered it returns 6. No lines gives 0 through isnull.
        Sql.Append(" select isnull(max(requested_qty),0) Requested , isnull(max(order_qty), 0) Assigned ")
        Sql.Append(" from order_detail ")
        Sql.Append(" where product_id = ")
        Sql.Append(nProductID.ToString)
        Sql.Append(" and line_status_code <> ")
        Sql.Append(CALNENIX.Common.Functions.QuoteString("C"))

        objGetDataRequest = New SimpleRequest("MaxTickets", Sql.ToString)
        DataSet = ReturnDataTableQuery(objGetDataRequest)

        With DataSet
            If .Tables.Count > 0 AndAlso
                .Tables(0).Rows.Count > 0 Then

                If .Tables(0).Rows(0)("Requested") = .Tables(0).Rows(0)("Assigned") Then
                    Maxtickets = .Tables(0).Rows(0)("Assigned")
                Else
                    If .Tables(0).Rows(0)("Requested") > .Tables(0).Rows(0)("Assigned") Then
                        Maxtickets = .Tables(0).Rows(0)("Requested")
                    Else
                        Maxtickets = .Tables(0).Rows(0)("Assigned")
                    End If
                End If

                If Maxtickets <= 0 Then Maxtickets = 0

            End If
        End With

        If (Not DataSet Is Nothing) Then
            DataSet.Clear()
            DataSet.Dispose()
            DataSet = Nothing
        End If
        objGetDataRequest = Nothing
        Sql = Nothing
        Return Maxtickets

    End Function
    ''' <summary>
    ''' Returns the unpacked DataSet of the GetData call.
    ''' </summary>
    Private Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet
        Dim objResultSet As CALNENIX.Interfaces.IResultSet
        Dim objRequestSet As CALNENIX.DataAccess.RequestSet = New CALNENIX.DataAccess.RequestSet
        objResultSet = [Global].App.GetData(pSelectRequest)
        Dim ds As DataSet = objResultSet.Unpack
        If Not objRequestSet Is Nothing Then
            objRequestSet.Clear()
            objRequestSet = Nothing
        End If
        objResultSet = Nothing
        Return ds
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal; O'Neil becomes
    ''' O''Neil. Nothing gives an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As Object) As String
        If value Is Nothing Then Return String.Empty
        Return value.ToString().Replace("'", "''")
    End Function

    Private Function SessionExists() As Boolean
        Dim objProducts As API.ProductInfo.IProducts = ProductInfo().SubProductsWithParent
        ' Refills SubProductsWithParent before counting, so sessions added in memory are seen.
        ProductInfo.Children("SubProductsWithParent").Fill(False, True, False)
        ' The collection includes the parent itself, so at least two entries are needed before any
        ' session can exist. Only parents can return True.
        If ProductInfo.IsParentProduct AndAlso ProductInfo.SubProductsWithParent.Count > 1 Then
            For Each product As CALNENIX.API.ProductInfo.IProduct In ProductInfo.SubProductsWithParent
                If product.ProductId <> Me.ProductId AndAlso product.ProductTypeCodeString = "S" Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ' In case the Modular Product is SessionType=MultiDay, then the StartDate and EndDate values must be set outside the Set block.
    'because the valid values are set before validation is complete.
    'based on the business rules for the product.

    Private Sub SetValidValues()
        Dim propObjt As CALNENIX.API.ProductInfo.IProduct = Nothing
        If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProduct Then
            propObjt = CType(Me.ParentObject, CALNENIX.API.ProductInfo.IProduct)
        Else
            propObjt = Me.ProductInfo
        End If

        With propObjt
            ' Child products that are not sessions always take the parent's dates. Writing through
            ' MyBase skips the overridden setters, so refund dates and MultiDayFlag are not
            ' recomputed here.
            If Not .IsParentProduct AndAlso Not StringsEqual(.ProductTypeCodeString, "S") Then
                If Not .ParentProductInfo Is Nothing AndAlso Not .ParentProductInfo.MeetingProduct Is Nothing Then
                    If Not MyBase.StartDate = .ParentProductInfo.MeetingProduct.StartDate Then
                        MyBase.StartDate = .ParentProductInfo.MeetingProduct.StartDate
                    End If
                    If Not MyBase.EndDate = .ParentProductInfo.MeetingProduct.EndDate Then
                        MyBase.EndDate = .ParentProductInfo.MeetingProduct.EndDate
                    End If
                End If
            End If

            ' Meeting products are never renewable.
            If .RenewableFlag Then .RenewableFlag = False

            ' Tolerances, repeated event and session track apply only to sessions and are cleared
            ' for every other type.
            If Not StringsEqual(.ProductTypeCodeString, "S") Then

                If .MeetingProduct.ToleranceAfter <> 0 Then
                    .MeetingProduct.ToleranceAfter = 0
                End If

                If .MeetingProduct.ToleranceBefore <> 0 Then
                    .MeetingProduct.ToleranceBefore = 0
                End If

                If MyBase.RepeatedEventId.Length > 0 Then
                    MyBase.RepeatedEventId = String.Empty
                End If

                If MyBase.SessionTrackCodeString.Length > 0 Then
                    MyBase.SessionTrackCode.Code = String.Empty
                End If
            End If

            ' BADGE, F and EXAMPROD products carry no facility, sit as zero-length on the parent's
            ' start date and have capacity 0. These go through the Me setters, so the date
            ' setters' side effects do run.
            If StringsEqual(.ProductTypeCodeString, "BADGE") OrElse StringsEqual(.ProductTypeCodeString, "F") OrElse StringsEqual(.ProductTypeCodeString, "EXAMPROD") Then
                If MyBase.FacilityMasterCustomer.Length > 0 Then
                    MyBase.FacilityMasterCustomer = ""
                End If
                Me.MultiDayFlag = False
                If Not Me.ProductInfo Is Nothing AndAlso
                    Not Me.ProductInfo.ParentProductInfo Is Nothing AndAlso
                    Not Me.ProductInfo.ParentProductInfo.MeetingProduct Is Nothing Then
                    Me.StartDate = Me.ProductInfo.ParentProductInfo.MeetingProduct.StartDate
                    Me.EndDate = Me.StartDate
                    Me.LastRefundDate = Me.ProductInfo.ParentProductInfo.MeetingProduct.LastRefundDate
                    Me.LastRegistrationDate = Me.ProductInfo.ParentProductInfo.MeetingProduct.LastRegistrationDate
                    Me.Capacity = 0
                End If
            End If

            ' The same issue is asserted under each date's caption so both fields can show it.
            StartAndEndDatesIssue.Assert(MyBase.StartDate > MyBase.EndDate, Me, "StartDate")
            StartAndEndDatesIssue.Assert(MyBase.EndDate < MyBase.StartDate, Me, "EndDate")

            If Not MyBase.MultiDayFlag Then
                ' Without MultiDayFlag, start and end on different days raise
                ' NotAMultiDayProductIssue.
                NotAMultiDayProductIssue.Assert(Not (MyBase.StartDate.Date = MyBase.EndDate.Date), Me)
            Else
                NotAMultiDayProductIssue.Assert(False, Me)
            End If

        End With

        ' The limited-seats threshold comes from the organization unit only for new records.
        If Me.IsNewObjectFlag Then

            If Not Me.ProductInfo.OrganizationUnit Is Nothing AndAlso
                (StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") OrElse
                 StringsEqual(Me.ProductInfo.ProductTypeCodeString, "S") OrElse
                 StringsEqual(Me.ProductInfo.ProductTypeCodeString, "COURSE") OrElse
                 StringsEqual(Me.ProductInfo.ProductTypeCodeString, "EXAMPROCT")) Then
                Me.LimitedSeatsThreshold = Me.ProductInfo.OrganizationUnit.DefaultMeetingLimitedSeatsThreshold
            End If
        End If

    End Sub

    Private Function ValidateFacility() As Boolean
        Dim IsFacilityValidationSuccess As Boolean = True


        If ValidationIssues.Count > 0 AndAlso ValidationIssues.Item(ChangePrimaryFacilityIssue.GetKey(Me)) IsNot Nothing Then
            ' A primary facility issue that was never answered is withdrawn before the check below
            ' runs again.
            If ValidationIssues.Item(ChangePrimaryFacilityIssue.GetKey(Me)).Responded = False OrElse
             ValidationIssues.Item(ChangePrimaryFacilityIssue.GetKey(Me)).Responses.SelectedResponse Is Nothing Then
                ChangePrimaryFacilityIssue.Assert(False, Me)
            End If
        End If

        If Me.ProductInfo.IsParentProduct AndAlso Me.SourceRow.RowState <> DataRowState.Added AndAlso
         Me.SourceRow.RowState <> DataRowState.Deleted AndAlso
         FacilityMasterCustomer.Length > 0 AndAlso
         Not IsDBNull(Me.SourceRow("facility_mast_cust", DataRowVersion.Original)) AndAlso
         Me.SourceRow("facility_mast_cust", DataRowVersion.Original) <> FacilityMasterCustomer AndAlso
         SessionExists() Then

            ' The issue is asserted only when it is not already present, and then the result is
            ' False.
            If ValidationIssues.Count = 0 OrElse
             ValidationIssues.Item(ChangePrimaryFacilityIssue.GetKey(Me)) Is Nothing Then
                ChangePrimaryFacilityIssue.Assert(True, Me)
                IsFacilityValidationSuccess = False
            End If
        End If

        Return IsFacilityValidationSuccess

    End Function

    Private Function PrimayLocationAllRoomScheduleMasters() As IMeetingRoomScheduleMasters

        Dim RoomScheduleMasters As IMeetingRoomScheduleMasters = Nothing

        If FacilityMasterCustomer.Length > 0 Then
            If FacilitySubCustomer.ToString.Length > 0 Then
                RoomScheduleMasters = CType(GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters"), IMeetingRoomScheduleMasters)
                With RoomScheduleMasters
                    .Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
                    .Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
                    'get all the room schdule masters for both parent and session
                    .FillMode = 4
                    .Fill()
                End With
            End If
        End If
        Return RoomScheduleMasters
    End Function

    Private Function RoomScheduleConflicts() As Boolean
        Dim conflicted As Boolean = False
        Dim incomingRoomInfo(4) As String
        Dim proposedSetupStartsAt As Date
        Dim proposedBreakdownEndsAt As Date

        Dim primaryMeetingProductLocations As IMeetingRoomScheduleMasters = PrimayLocationAllRoomScheduleMasters()
        ' Rows deleted in this dataset but not yet saved are dropped from the database result so
        ' they no longer block the room.
        Dim deletedRows As DataTable = Me.Container.Dataset.Tables("MTG_ROOM_SCHEDULE_MASTER").GetChanges(DataRowState.Deleted)

        If Not deletedRows Is Nothing Then
            If deletedRows.Rows.Count > 0 Then
                For i As Integer = 0 To deletedRows.Rows.Count - 1
                    primaryMeetingProductLocations.Remove(CType(primaryMeetingProductLocations.FindObject("MeetingRoomScheduleMasterId", CLng(deletedRows.Rows(i)("MTG_ROOM_SCHEDULE_MASTER_ID", DataRowVersion.Original))), IMeetingRoomScheduleMaster))
                Next
            End If
        End If

        ' Skipped while a room conflict issue is already pending. The loop stops at the first
        ' conflict.
        If Me.ValidationIssues.IndexOf(CannotCreateRoomScheduleIssue.GetKey(Me)) < 0 AndAlso Not primaryMeetingProductLocations Is Nothing AndAlso primaryMeetingProductLocations.Count > 0 Then

            For Each loopRoomSchedule As IMeetingRoomScheduleMaster In primaryMeetingProductLocations

                If loopRoomSchedule.FacilityRoomIDString = FacilityRoom Then
                    ' The existing booking's window is widened: its start moves earlier by its
                    ' SetupTime minutes, and its end moves later by its BreakdownTime minutes.
                    proposedSetupStartsAt = DateAdd(DateInterval.Minute, -loopRoomSchedule.SetupTime, loopRoomSchedule.StartDate)
                    proposedBreakdownEndsAt = DateAdd(DateInterval.Minute, loopRoomSchedule.BreakdownTime, loopRoomSchedule.EndDate)

                    ' Two half-open spans overlap when either one starts inside the other, so
                    ' back-to-back bookings pass. A window of 10:00 to 12:00 and a session of
                    ' 12:00 to 13:00 do not conflict: 12:00 is not before 12:00, and 10:00 is not
                    ' at or after 12:00.
                    If ((Me.StartDate >= proposedSetupStartsAt AndAlso Me.StartDate < proposedBreakdownEndsAt) OrElse (proposedSetupStartsAt >= StartDate AndAlso proposedSetupStartsAt < EndDate)) Then
                        'This is just to give us the values needed to Assert this issue
                        incomingRoomInfo(0) = loopRoomSchedule.FacilityRoomIDString
                        ' Fills the first four of five slots. The same five-slot shape is passed
                        ' whenever this issue is reset.
                        incomingRoomInfo(1) = loopRoomSchedule.ProductInfo.ShortName
                        incomingRoomInfo(2) = loopRoomSchedule.StartDate.ToString
                        incomingRoomInfo(3) = loopRoomSchedule.EndDate.ToString
                        CannotCreateRoomScheduleIssue.Assert(True, Me, incomingRoomInfo)
                        conflicted = True
                        Exit For
                    End If
                End If
            Next
        End If

        Return conflicted
    End Function

    Private Function MyPrimaryRoomScheduleMaster() As IMeetingRoomScheduleMaster


        Dim SortProperty(1) As ISortPropertyInfo

        ' Lowest id first, then earliest end date. The first entry counts as the primary schedule.
        SortProperty(0) = New SortPropertyInfo("MeetingRoomScheduleMasterId", SortDirection.Ascending)
        SortProperty(1) = New SortPropertyInfo("EndDate", SortDirection.Ascending)
        'Set the schedule returned to the product schedule order


        If (Me.EnforceMasterBlockFlag) Then
            'If EnforceMasterBlockFlag is true, Then get the room and configuraion from Primary Meeting Product Locaton's Schedule Master
            'First Find the Primary Meeting Product Location.
            Dim aFinder As New Collections.Specialized.ListDictionary
            'Get the Primary Product Location which just equals current facilitymastercustomer and facilitysubcustomer.
            aFinder.Add("MasterCustomerId", Me.FacilityMasterCustomer)
            aFinder.Add("SubCustomerId", Me.FacilitySubCustomer)
            If Not Me.ParentProductLocations Is Nothing Then
                Dim MeetingProductLocation As IMeetingProductLocation = CType(Me.ParentProductLocations.FindObject(aFinder), IMeetingProductLocation)
                If Not MeetingProductLocation Is Nothing Then
                    If Not MeetingProductLocation.RoomScheduleMasters Is Nothing AndAlso MeetingProductLocation.RoomScheduleMasters.Count > 0 Then
                        'then get the room and configration from PrimaryMeetingProductLocation's RoomScheduleMasters
                        Dim roomSchedules = MeetingProductLocation.RoomScheduleMasters.GetSortedList(SortProperty)
                        'Because when EnforceMasterBlock flag is true, The Primary Meeting Product Location's Room Schedule Master just has only one record.
                        Return CType(roomSchedules(0), IMeetingRoomScheduleMaster)
                    End If
                End If
            End If
        Else
            If Not Me.RoomScheduleMasters Is Nothing Then
                Dim roomSchedules = Me.RoomScheduleMasters.GetSortedList(SortProperty)

                'loop for finding the only office location if we can find it.
                For Each item As IMeetingRoomScheduleMaster In roomSchedules
                    If StringsEqual(Me.FacilityMasterCustomer, item.FacilityMasterCustomer) AndAlso Me.FacilitySubCustomer = item.FacilitySubCustomer Then
                        Return item
                    End If
                Next
            End If
        End If

        'if can not find the only office location then return nothing.
        Return Nothing

    End Function

    Private Function MyPrimaryRoomScheduleDetail() As IMeetingRoomScheduleDetail

        Dim RoomScheduleDetail As IMeetingRoomScheduleDetail = Nothing
        Dim SortProperty(1) As ISortPropertyInfo

        SortProperty(0) = New SortPropertyInfo("MeetingRoomScheduleDetailId", SortDirection.Ascending)
        SortProperty(1) = New SortPropertyInfo("EndDate", SortDirection.Ascending)

        Dim objFinder As New Collections.Specialized.ListDictionary

        'Get the Primary Product Location which just equals current facilitymastercustomer and facilitysubcustomer.
        objFinder.Add("MasterCustomerId", Me.FacilityMasterCustomer)
        objFinder.Add("SubCustomerId", Me.FacilitySubCustomer)

        If Not Me.ParentProductLocations Is Nothing Then
            Dim meetingProductLocation As IMeetingProductLocation = CType(Me.ParentProductLocations.FindObject(objFinder), IMeetingProductLocation)
            If Not meetingProductLocation Is Nothing AndAlso Not meetingProductLocation.RoomScheduleDetails Is Nothing Then
                If meetingProductLocation.RoomScheduleDetails.Count > 0 Then
                    'then get the room and configration from PrimaryMeetingProductLocation's RoomScheduleDetails
                    Dim roomSchedules = meetingProductLocation.RoomScheduleDetails.GetSortedList(SortProperty)
                    'Because when EnforceMasterBlock flag is true, The Primary Meeting Product Location's Room Schedule Detail just has only one record.
                    Return CType(roomSchedules(0), IMeetingRoomScheduleDetail)
                Else
                    'When Creating a session then the Room Schedule Details can not be write to PrimaryMeetingProductLocation
                    If Not RoomScheduleDetails Is Nothing And RoomScheduleDetails.Count > 0 Then
                        Dim roomSchedules = Me.RoomScheduleDetails.GetSortedList(SortProperty)

                        'loop for finding the only office location if we can find it.
                        For Each item As IMeetingRoomScheduleDetail In roomSchedules
                            If StringsEqual(Me.FacilityMasterCustomer, item.FacilityMasterCustomer) AndAlso Me.FacilitySubCustomer = item.FacilitySubCustomer Then
                                Return item
                            End If
                        Next

                    End If
                End If
            End If
        End If

        'if can not find the only office location then return nothing.
        Return Nothing

    End Function
    Public Sub RemoveRoomMaster(ByVal Hashcode As String)
        Dim RoomScheduleMaster As IMeetingRoomScheduleMaster = Nothing
        Dim found As Boolean = False
        For Each RoomScheduleMaster In RoomScheduleMasters
            If RoomScheduleMaster.ObjectState <> BusinessObjectState.Deleted Then
                ' The hash code arrives as text and is converted to Double to compare with
                ' ObjectUniqueId, so non-numeric text throws. Only the first non-deleted match is
                ' removed.
                If RoomScheduleMaster.ObjectUniqueId = CType(Hashcode, Double) Then
                    found = True
                    Exit For
                End If
            End If
        Next
        If found Then
            RoomScheduleMasters.Remove(RoomScheduleMaster)
        End If

    End Sub
    ''' <summary>
    ''' Required follows the argument, while read-only always follows the stored flag.
    ''' </summary>
    Private Sub SetHotelReservationRequiredFields(ByVal boolParam As Boolean)
        MyBase.Required("HotelReservationEventID") = boolParam
        Me.ReadOnly("HotelReservationEventID") = Not MyBase.EnableHotelReservationFlag
        Me.ReadOnly("RegistrantTypeSource") = Not MyBase.EnableHotelReservationFlag
        Me.ReadOnly("DefaultRegistrantTypeSource") = Not MyBase.EnableHotelReservationFlag
    End Sub


#Region "Methods and properties for handling new "
    Private Sub ValidateEnforceInventoryFlag()
        If IsPropertyValueChanged("EnforceInventoryFlag") AndAlso SessionExists() Then
            ' Turning the flag on is blocked when sessions already have actual requirements.
            If MyBase.EnforceInventoryFlag Then
                CannotChangeEnforceInventoryFlag.Assert(HasInventoryAlreadyAssignedForSessions("MTG_REQUIREMENT_ACTUAL"), Me)
            Else
                ' Turning it off while such requirements exist asks once. A No puts the flag back,
                ' and the issue is removed after the answer so the next Validate asks again.
                If (HasInventoryAlreadyAssignedForSessions("MTG_REQUIREMENT_ACTUAL")) Then
                    If Not Me.ValidationIssues.Contains(EnforceInventoryFlagIssue.GetKey(Me)) Then
                        EnforceInventoryFlagIssue.Assert(True, Me)
                    End If
                Else
                    EnforceInventoryFlagIssue.Assert(False, Me)
                End If

                Dim WarningIssue As CALNENIX.API.Core.Validation.IIssue = Me.ValidationIssues.Item(EnforceInventoryFlagIssue.GetKey(Me))

                If Not WarningIssue Is Nothing AndAlso Not WarningIssue.Responses.SelectedResponse Is Nothing Then
                    If WarningIssue.Responses.SelectedResponse.Value = WarningIssue.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.No).Value Then
                        MyBase.EnforceInventoryFlag = True
                    End If
                    Me.ValidationIssues.Remove(WarningIssue)
                End If

            End If
        Else
            CannotChangeEnforceInventoryFlag.Assert(False, Me)
            EnforceInventoryFlagIssue.Assert(False, Me)
        End If
    End Sub

    Private Sub ValidateEnforceMasterBlockFlag()
        If IsPropertyValueChanged("EnforceMasterBlockFlag") AndAlso SessionExists() Then
            ' Same pattern as the inventory flag, but tested against room schedule details and
            ' masters.
            If MyBase.EnforceMasterBlockFlag Then
                CannotChangeEnforceMasterBlockFlag.Assert(HasRoomAlreadyAssignedForSessions("MTG_ROOM_SCHEDULE_DETAIL", "MTG_ROOM_SCHEDULE_MASTER"), Me)
            Else
                If (HasRoomAlreadyAssignedForSessions("MTG_ROOM_SCHEDULE_DETAIL", "MTG_ROOM_SCHEDULE_MASTER")) Then
                    If Not Me.ValidationIssues.Contains(EnforceMasterBlockFlagIssue.GetKey(Me)) Then
                        EnforceMasterBlockFlagIssue.Assert(True, Me)
                    End If
                Else
                    EnforceMasterBlockFlagIssue.Assert(False, Me)
                End If

                Dim WarningIssue As CALNENIX.API.Core.Validation.IIssue = Me.ValidationIssues.Item(EnforceMasterBlockFlagIssue.GetKey(Me))

                If Not WarningIssue Is Nothing AndAlso Not WarningIssue.Responses.SelectedResponse Is Nothing Then
                    If WarningIssue.Responses.SelectedResponse.Value = WarningIssue.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.No).Value Then
                        MyBase.EnforceMasterBlockFlag = True
                    End If
                    Me.ValidationIssues.Remove(WarningIssue)
                End If

            End If
        Else
            CannotChangeEnforceMasterBlockFlag.Assert(False, Me)
            EnforceMasterBlockFlagIssue.Assert(False, Me)
        End If
    End Sub

    Private Function HasInventoryAlreadyAssignedForSessions(ByVal TableNameToCheck As String) As Boolean

        Dim IsEnforceInventoryFlagSet As Boolean


        Dim strExists As String
        Dim objSelectRequest As SimpleRequest
        Dim objResults As CALNENIX.Interfaces.IResultSet
        Dim sql As New Text.StringBuilder

        With sql
            .AppendLine("IF EXISTS")
            .AppendLine("		(")
            .AppendLine("			SELECT	1")
            ' AppendFormat adds no line break. The leading tabs of the next line keep FROM and
            ' WHERE apart. The table name goes in unquoted, and the callers pass fixed names.
            .AppendFormat("			FROM	{0}", TableNameToCheck)
            .AppendLine("			WHERE	PRODUCT_ID IN")
            .AppendLine("								(")
            .AppendLine("									SELECT	PRODUCT_ID")
            .AppendLine("									FROM	PRODUCT")
            ' EscapeSqlLiteral doubles any quote in the parent product code so it stays inside the
            ' literal.
            .AppendFormat("						            WHERE	SUBSYSTEM = 'MTG' AND PRODUCT_TYPE_CODE = 'S' AND PARENT_PRODUCT = '{0}' ", EscapeSqlLiteral(Me.ProductInfo.ParentProduct))
            .AppendLine("								)")
            .AppendLine("		)")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'Y'")
            .AppendLine("END")

            .AppendLine("ELSE")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'N'")
            .AppendLine("END")

        End With
        objSelectRequest = New SimpleRequest("HasInventoryAlreadyAssignedForSessions", sql.ToString)
        objResults = [Global].App.GetData(objSelectRequest)

        Dim dataSet As System.Data.DataSet = objResults.Unpack()
        If dataSet.Tables.Count > 0 Then
            ' Only exactly one row containing 'Y' gives True. Any other row count, a failed
            ' conversion, or no table at all gives False.
            If dataSet.Tables(0).Rows.Count = 1 Then
                Try
                    strExists = CType(dataSet.Tables(0).Rows(0)(0), String)
                    IsEnforceInventoryFlagSet = (strExists.ToUpper = "Y")
                Catch ex As Exception
                    IsEnforceInventoryFlagSet = False
                End Try
            Else
                ' don't know why rows greater than one should return false. Anyways conserving the existing behaviour of 
                'function as the same function is to be used for HasInventoryAlreadyAssignedForSessions
                'and HasRoomAlreadyAssignedToSession
                IsEnforceInventoryFlagSet = False
            End If
        End If

        Return IsEnforceInventoryFlagSet
    End Function
    Private Function HasRoomAlreadyAssignedForSessions(ByVal PrimaryTableNameToCheck As String, ByVal SecondaryTableNameToCheck As String) As Boolean

        Dim Has As Boolean


        Dim strExists As String
        Dim objSelectRequest As SimpleRequest
        Dim objResults As CALNENIX.Interfaces.IResultSet
        Dim sql As New Text.StringBuilder

        With sql
            ' The primary table is checked first and then the secondary one. The answer is 'Y' if
            ' either has a row for the parent's sessions.
            .AppendLine("IF EXISTS")
            .AppendLine("		(")
            .AppendLine("			SELECT	1")
            .AppendFormat("			FROM	{0}", PrimaryTableNameToCheck)
            .AppendLine("			WHERE	PRODUCT_ID IN")
            .AppendLine("								(")
            .AppendLine("									SELECT	PRODUCT_ID")
            .AppendLine("									FROM	PRODUCT")
            .AppendFormat("						            WHERE	SUBSYSTEM = 'MTG' AND PRODUCT_TYPE_CODE = 'S' AND PARENT_PRODUCT = '{0}' ", EscapeSqlLiteral(Me.ProductInfo.ParentProduct))
            .AppendLine("								)")
            .AppendLine("		)")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'Y'")
            .AppendLine("END")
            .AppendLine("ELSE")
            .AppendLine("   BEGIN")
            .AppendLine("       IF EXISTS")
            .AppendLine("		(")
            .AppendLine("			SELECT	1")
            .AppendFormat("			FROM	{0}", SecondaryTableNameToCheck)
            .AppendLine("			WHERE	PRODUCT_ID IN")
            .AppendLine("								(")
            .AppendLine("									SELECT	PRODUCT_ID")
            .AppendLine("									FROM	PRODUCT")
            .AppendFormat("						            WHERE	SUBSYSTEM = 'MTG' AND PRODUCT_TYPE_CODE = 'S' AND PARENT_PRODUCT = '{0}' ", EscapeSqlLiteral(Me.ProductInfo.ParentProduct))
            .AppendLine("								)")
            .AppendLine("		)")
            .AppendLine("           BEGIN")
            .AppendLine("	            SELECT	'Y'")
            .AppendLine("           END")
            .AppendLine("       ELSE")
            .AppendLine("           BEGIN")
            .AppendLine("	            SELECT	'N'")
            .AppendLine("           END")
            .AppendLine("END")

        End With
        objSelectRequest = New SimpleRequest("HasRoomAlreadyAssignedForSessions", sql.ToString)
        objResults = [Global].App.GetData(objSelectRequest)

        Dim dataSet As System.Data.DataSet = objResults.Unpack()
        If dataSet.Tables.Count > 0 Then
            If dataSet.Tables(0).Rows.Count = 1 Then
                Try
                    strExists = CType(dataSet.Tables(0).Rows(0)(0), String)
                    Has = (strExists.ToUpper = "Y")
                Catch ex As Exception
                    Has = False
                End Try
            Else
                ' don't know why rows greater than one should return false. Anyways conserving the existing behaviour of 
                'function as the same function is to be used for HasInventoryAlreadyAssignedForSessions
                'and HasRoomAlreadyAssignedToSession
                Has = False
            End If
        End If

        Return Has
    End Function

    Private Function UpdateEnforceMasterBlockandInventoryFlag() As CALNENIX.Interfaces.IRequestSet
        Dim UpdateMeetingProduct As CALNENIX.Interfaces.IRequest = Nothing

        Dim UpdateEnforceInventoryFlagRequestSet As CALNENIX.Interfaces.IRequestSet = New CALNENIX.DataAccess.RequestSet

        Dim sql As New Text.StringBuilder


        With sql
            ' Each changed flag ends with a comma, and the MODOPER clause always closes the SET
            ' list, so no trailing comma is left. Every update also bumps CONCURRENCY_ID.
            .AppendFormat(" UPDATE {0} ", Me.Schema.TableName)
            .Append("       SET ")


            If IsPropertyValueChanged("EnforceInventoryFlag") Then
                If Me.EnforceInventoryFlag = True Then
                    .AppendLine("   ENFORCE_INVENTORY_FLAG = 'Y', ")
                Else
                    .AppendLine("   ENFORCE_INVENTORY_FLAG = 'N', ")
                End If

            End If


            If IsPropertyValueChanged("EnforceMasterBlockFlag") Then
                If Me.EnforceMasterBlockFlag = True Then
                    .AppendLine("   ENFORCE_MASTER_BLOCK_FLAG = 'Y', ")
                Else
                    .AppendLine("   ENFORCE_MASTER_BLOCK_FLAG = 'N', ")
                End If

            End If

            .AppendFormat("         MODOPER = '{0}', MODDATE = getdate(), CONCURRENCY_ID = CONCURRENCY_ID + 1 ", EscapeSqlLiteral([Global].App.Context.UserId))
            .AppendFormat("	 WHERE	PRODUCT_ID IN ", Me.ProductId)
            .AppendLine("					(")
            .AppendLine("						SELECT	PRODUCT_ID")
            .AppendLine("						FROM	PRODUCT")
            ' The update targets every session of this parent product code, not this row.
            .AppendFormat("						WHERE	SUBSYSTEM = 'MTG' AND PRODUCT_TYPE_CODE = 'S' AND PARENT_PRODUCT = '{0}' ", EscapeSqlLiteral(Me.ProductInfo.ParentProduct))
            .AppendLine("					)")
        End With

        UpdateMeetingProduct = New CALNENIX.DataAccess.SimpleRequest("UpdateMeetingProduct", sql.ToString)
        UpdateEnforceInventoryFlagRequestSet.Add(UpdateMeetingProduct)

        Return UpdateEnforceInventoryFlagRequestSet
    End Function

#End Region


#Region "AttendanceDefaultFlag Property"
    Public Overrides Property AttendanceDefaultFlag() As Boolean
        Get
            Return MyBase.AttendanceDefaultFlag
        End Get
        Set(ByVal value As Boolean)
            Dim issue As Validation.IIssue = Nothing
            Dim prevValue As Boolean = MyBase.AttendanceDefaultFlag
            MyBase.AttendanceDefaultFlag = value
            ' Only parent products ask. A Yes keeps the new value and sets
            ' AttendanceDefaultFlagChanged. Any other state, including no answer yet, restores the
            ' previous value. The issue is removed each time so the next change asks again.
            If prevValue <> MyBase.AttendanceDefaultFlag AndAlso Me.ProductInfo.IsParentProduct Then
                AttendanceDefaultFlagChangeIssue.Assert(True, Me)
                issue = ValidationIssues.Item(AttendanceDefaultFlagChangeIssue.GetKey(Me))
                If Not issue Is Nothing Then
                    If Not issue.Responses.SelectedResponse Is Nothing AndAlso issue.Responses.SelectedResponse.Value = issue.Responses(Validation.StandardResponseEnum.Yes).Value Then
                        ' We want to update DB field.
                        Me.AttendanceDefaultFlagChanged = True
                    Else
                        MyBase.AttendanceDefaultFlag = prevValue
                    End If
                    ValidationIssues.Remove(issue)
                End If
            End If
        End Set
    End Property
#End Region


#Region "Allow Registraions of Others on Group Order Property"
    Public Overrides Property AllowRegistrationOfOthersFlag As Boolean
        Get
            Return MyBase.AllowRegistrationOfOthersFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.AllowRegistrationOfOthersFlag = value
            ' WebDisplayRegistrantContactInfoFlag always takes the same value.
            WebDisplayRegistrantContactInfoFlag = value
        End Set
    End Property
#End Region

#Region "EnableHotelReservation"
    Public Overrides Property EnableHotelReservationFlag As Boolean
        Get
            Return MyBase.EnableHotelReservationFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.EnableHotelReservationFlag = value
            ' Turning the flag off clears the event id and both registrant type sources.
            If value = False Then
                Me.HotelReservationEventID = String.Empty
                RegistrantTypeSource = String.Empty
                DefaultRegistrantTypeSource = String.Empty
            End If

            ' Runs after the base value is stored, because the read-only state is read from
            ' MyBase.EnableHotelReservationFlag.
            SetHotelReservationRequiredFields(value)

            If (value = True) Then
                ' On enable, the source is taken from the PASSKEY interface parameter and replaces
                ' any earlier value.
                RegistrantTypeSource = [Global].InterfaceParameters.GetParamValue("PASSKEY", "HOTEL_RESERVATION_REGISTRANT_TYPE_SOURCE")
            End If
        End Set
    End Property
#End Region

#Region "AddLocation Method"
    ' This variable is used to force fill the MeetingProductLocations collection when a location is added or removed.
    Private _ForceFillLocation As Boolean

    Public Overrides Function AddLocation() As IMeetingProductLocation
        Dim Location As IMeetingProductLocation = Nothing

        ' A location always belongs to the parent: a parent uses its own id and a session uses its
        ' parent's. Returns Nothing for a deleted parent or for a session without a parent.
        If (Not Me.ObjectState = BusinessObjectState.Deleted AndAlso Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.IsParentProduct) OrElse
           (Not Me.ProductInfo Is Nothing AndAlso Not Me.ProductInfo.IsParentProduct AndAlso Not Me.ProductInfo.ParentProductInfo Is Nothing) Then
            Location = Me.AllProductLocations.AddNew
            ' Makes MeetingProductLocations rebuild on its next read.
            _ForceFillLocation = True
            If Me.ProductInfo.IsParentProduct Then
                Location.ProductId = ProductId
            Else
                Location.ProductId = Me.ProductInfo.ParentProductInfo.ProductId
            End If
        End If
        Return Location
    End Function
#End Region
#Region "AllowSessionConflictFlag Property"
    ''' <summary>
    ''' Allow overlapping sessions in the meeting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Property AllowSessionConflictFlag() As Boolean
        Get
            Return MyBase.AllowSessionConflictFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Products of class SOCIAL_EVENT always allow conflicts, and the passed value is
            ' ignored.
            If Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.ProductClassCodeString = "SOCIAL_EVENT" Then
                MyBase.AllowSessionConflictFlag = True
            Else
                MyBase.AllowSessionConflictFlag = Value
            End If
        End Set
    End Property
#End Region

#Region "Availability Note:  This property Asserts an issue in the Capacity property."
    Public Overrides ReadOnly Property AvailableRegistrations() As Integer
        Get
            ' Capacity minus registrations; for example, 50 and 47 give 3.
            Return (MyBase.Capacity - MyBase.Registrations)
        End Get
    End Property
    Public Overrides ReadOnly Property AvailableWaitlistRegistrations() As Integer
        Get
            Return (MyBase.WaitListCapacity - MyBase.WaitListRegistrations)
        End Get
    End Property

#End Region

#Region "DailyFlag Property"
    ''' This property turns off AvailableForDailyRatesFlag property when the DailyFlag is set.
    Public Overrides Property DailyFlag() As Boolean
        Get
            Return MyBase.DailyFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.DailyFlag = value
            ' The two flags are exclusive. The other one is written through MyBase so its
            ' overridden setter is not entered again.
            If MyBase.DailyFlag Then MyBase.AvailableForDailyRatesFlag = False
        End Set
    End Property
#End Region

#Region "AvailableForDailyRatesFlag Property"
    ''' This property turns off DailyFlag property when the AvailableForDailyRatesFlag is set.
    Public Overrides Property AvailableForDailyRatesFlag() As Boolean
        Get
            Return MyBase.AvailableForDailyRatesFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.AvailableForDailyRatesFlag = value
            ' Mirror of DailyFlag: setting this one clears DailyFlag through MyBase.
            If MyBase.AvailableForDailyRatesFlag Then MyBase.DailyFlag = False
        End Set
    End Property
#End Region

#Region "MeetingProduct Schema Property of BuildRow Method"
    Protected Overrides Sub BuildRow()

        MyBase.BuildRow()
        'Initialize the Facility Location Property
        FacilityLocation = ""
        FacilityRoom = ""
        FacilityRoomConfiguration = ""
        _FacilityLabelName = ""
        _FacilityLastName = ""
        _FacilityCustomer = ""
        _IsLocationsFilled = False
        _IsParentLocationFilled = False
        ' New rows default to 07:00 to 08:00 on the server's current day. StartDate is set first,
        ' so the EndDate assignment that follows decides the end.
        StartDate = [Global].App.ServerDateTime.Date.AddHours(7)
        EndDate = [Global].App.ServerDateTime.Date.AddHours(8)

        'this is to make sure for sessions the default
        ' values comes from parent and then can be overriden
        If Not Me.ProductInfo.IsParentProduct Then
            AllowSessionConflictFlag = Me.ProductInfo.ParentProductInfo.MeetingProduct.AllowSessionConflictFlag
            AttendanceDefaultFlag = Me.ProductInfo.ParentProductInfo.MeetingProduct.AttendanceDefaultFlag
        End If

        ' Set Required and ReadOnly Properties for Hotel Reservation fields
        SetHotelReservationRequiredFields(MyBase.EnableHotelReservationFlag)

        'Set MasterID and SubID is the Primary Facility.
        If StringsEqual(Me.ProductInfo.ProductTypeCodeString, "S") AndAlso
            PrimaryLocation IsNot Nothing Then
            ' A new session starts on the parent's primary facility.
            MyBase.FacilityMasterCustomer = PrimaryLocation.MasterCustomerId
            MyBase.FacilitySubCustomer = PrimaryLocation.SubCustomerId
        End If

        If Not Me.ProductInfo Is Nothing Then
            ' MaxTickets is editable only for S, M, COURSE and EXAMPROCT products.
            SetMeetingProductFieldsReadonly(Not StringInArr(Me.ProductInfo.ProductTypeCodeString, "S", "M", "COURSE", "EXAMPROCT"))
        End If

    End Sub
#End Region

#Region "OnFillComplete Method"
    Public Overrides Sub OnFillComplete()
        ' Change notifications are off during the base fill so loaded values do not run change
        ' handlers.
        Me.DisableNotifyPropertyChange = True
        MyBase.OnFillComplete()
        Me.DisableNotifyPropertyChange = False
        'This method should be called when a new object is instantiated and after every fill is complete

        ' Set Required and ReadOnly Properties for Hotel Reservation fields
        SetHotelReservationRequiredFields(MyBase.EnableHotelReservationFlag)

        _IsFacilityFetched = False

        If Not Me.ProductInfo Is Nothing Then
            SetMeetingProductFieldsReadonly(Not StringInArr(Me.ProductInfo.ProductTypeCodeString, "S", "M", "COURSE", "EXAMPROCT"))
        End If

    End Sub

    Private Sub SetMeetingProductFieldsReadonly(ByVal isReadOnly As Boolean)
        Me.ReadOnly("MaxTickets") = isReadOnly

    End Sub

#End Region
#Region "FillFacilityRoomAndConfigration Method And RoomDataSource ConfigDataSource"

    ''' <summary>
    ''' Never returns Nothing. A missing room or configuration comes back as an empty string, and
    ''' callers rely on this when they read Item1.Length.
    ''' </summary>
    Private Function GetPrimaryRoomAndConfigration() As Tuple(Of String, String)
        Dim strPrimaryRoom As String
        Dim strPrimaryConfigration As String
        Dim objPrimaryRoomScheduleMaster As IMeetingRoomScheduleMaster = Nothing
        Dim objPrimaryRoomScheduleDetail As IMeetingRoomScheduleDetail = Nothing

        strPrimaryRoom = String.Empty
        strPrimaryConfigration = String.Empty

        If EnforceMasterBlockFlag Then
            'Get the PrimaryRoomSchedule and Configuration from PrimaryMeetingProductLocation's RoomScheduleDetails
            objPrimaryRoomScheduleDetail = MyPrimaryRoomScheduleDetail()
            If Not objPrimaryRoomScheduleDetail Is Nothing Then
                If Not String.IsNullOrEmpty(objPrimaryRoomScheduleDetail.FacilityRoomIdString) Then
                    'then we can use this record's room and configuration to populate existing property.
                    strPrimaryRoom = objPrimaryRoomScheduleDetail.FacilityRoomIdString
                End If
                If Not String.IsNullOrEmpty(objPrimaryRoomScheduleDetail.ConfigurationCodeString) Then
                    'then we can use this record's room and configuration to populate existing property.
                    strPrimaryConfigration = objPrimaryRoomScheduleDetail.ConfigurationCodeString
                End If
            End If
        Else
            'Get the PrimaryRoomSchedule and Configuration from PrimaryMeetingProductLocation's RoomScheduleMasters
            objPrimaryRoomScheduleMaster = MyPrimaryRoomScheduleMaster()
            'loop for finding the only office location if we can find it.
            If Not objPrimaryRoomScheduleMaster Is Nothing Then
                If Not String.IsNullOrEmpty(objPrimaryRoomScheduleMaster.FacilityRoomIDString) Then
                    'then we can use this record's room and configuration to populate existing property.
                    strPrimaryRoom = objPrimaryRoomScheduleMaster.FacilityRoomIDString
                End If
                If Not String.IsNullOrEmpty(objPrimaryRoomScheduleMaster.ConfigurationCodeString) Then
                    'then we can use this record's room and configuration to populate existing property.
                    strPrimaryConfigration = objPrimaryRoomScheduleMaster.ConfigurationCodeString
                End If
            End If
        End If
        Return Tuple.Create(strPrimaryRoom, strPrimaryConfigration)
    End Function

    ''' <summary>
    ''' Writes the backing fields directly so the setters' side effects do not fire during a read.
    ''' Those side effects are clearing the configuration, marking the object dirty and flagging a
    ''' room change.
    ''' </summary>
    Private Sub FillFacilityRoomAndConfigration()
        Dim PrimaryRoomDetail As Tuple(Of String, String) = GetPrimaryRoomAndConfigration()
        If Not String.IsNullOrEmpty(PrimaryRoomDetail.Item1) Then
            _FacilityRoom = PrimaryRoomDetail.Item1
        Else
            _FacilityRoom = ""
        End If
        If Not String.IsNullOrEmpty(PrimaryRoomDetail.Item2) Then
            _FacilityRoomConfiguration = PrimaryRoomDetail.Item2
        Else
            _FacilityRoomConfiguration = ""
        End If
        _IsFacilityFetched = True
    End Sub

#End Region

#Region "MinRequiredRegistrations Property"

    Public Overrides Property MinRequiredRegistrations As Integer
        Get
            Return MyBase.MinRequiredRegistrations
        End Get
        Set(value As Integer)
            ' A value above capacity raises the issue but is stored anyway.
            MinRequiredRegistrationsIssue.Assert(value > Me.Capacity, Me)
            MyBase.MinRequiredRegistrations = value
        End Set
    End Property
#End Region
#Region "Capacity Property"
    Public Overrides Property Capacity As Integer
        Get
            Return MyBase.Capacity
        End Get
        Set(ByVal value As Integer)
            ' Lowering capacity below current registrations asserts the issue and keeps the old
            ' capacity; the new value is never stored.
            CapacityIsLessThanRegistrationIssue.Assert(value < MyBase.Registrations, Me)
            'If the capacity was lowered then dont allow.
            If value < MyBase.Registrations Then Exit Property

            'If the capacity has been increased and a ActionIfCapacityHasChangedIssue exists then set
            'the FillDate to being empty again.
            MyBase.Capacity = value
            ' When capacity rises above its original value on a modified record, FillDate is
            ' cleared. FillDate is read-only on update, so that flag is lifted for this one
            ' assignment and restored right after.
            If Me.ObjectState = BusinessObjectState.Dirty AndAlso MyBase.FillDate <> Nothing AndAlso Me.SourceRow.Item("Capacity", DataRowVersion.Original) < value Then
                Me.Schema.Item("FillDate").IsReadOnly.OnUpdate = False
                MyBase.FillDate = Nothing
                Me.Schema.Item("FillDate").IsReadOnly.OnUpdate = True
            End If
        End Set
    End Property

#End Region

#Region "EndDate Property"
    Public Overrides Property EndDate() As Date
        Get
            Return MyBase.EndDate
        End Get
        Set(ByVal Value As Date)
            MyBase.EndDate = Value

            ' For a parent, or for a session whose parent has no meeting product, the last refund
            ' and last registration dates follow the end date.
            If (Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.IsParentProduct) OrElse
                (Not Me.ProductInfo.ParentProductInfo Is Nothing AndAlso
                 Me.ProductInfo.ParentProductInfo.MeetingProduct Is Nothing) Then
                MyBase.LastRefundDate = Value
                MyBase.LastRegistrationDate = Value
            End If
            AddRemoveSessionIsOutsideMeetingDatesIssue(Value, "End Date")
            ' DateDiff by day counts calendar-day boundaries, not 24-hour spans. 22:00 on day 1 to
            ' 02:00 on day 2 gives 1 and marks the product multi-day, while 09:00 to 17:00 on one
            ' day gives 0.
            If DateDiff(DateInterval.Day, StartDate, EndDate) <= 0 Then
                If EndDate.Date <= StartDate.Date OrElse DateDiff(DateInterval.Hour, StartDate, EndDate) >= 24 Then
                    MultiDayFlag = False
                    Exit Property
                End If
            End If

            ' If days between Start and End are greater than 0 then it is multi-day. Set MultiDayFlag and exit
            MultiDayFlag = True
        End Set
    End Property
#End Region

#Region "EnforceInventoryFlag Property"
    'local variable to cache value
    Private _enforceInventoryFlag As Nullable(Of Boolean)
    'Source table: MTG_REQUIREMENT_INVENTORY, MTG_REQUIREMENT_ACTUAL
    Protected Function ShouldEnforceInventoryFlag() As Boolean
        Dim ShouldEnforceInventory As Boolean

        Dim strRequirementActual As String
        Dim strRequirementInventory As String
        Dim ResultSet As System.Data.DataSet
        Dim Result As CALNENIX.Interfaces.IResultSet
        Dim SelectRequest As CALNENIX.DataAccess.SimpleRequest = Nothing
        Dim SelectRequestSet As CALNENIX.DataAccess.RequestSet = Nothing

        SelectRequestSet = New CALNENIX.DataAccess.RequestSet

        'Should EnforceInventoryFlag property be editable
        'get the db value for requirement_inventory
        SelectRequest = GetEnforceInventoryFlagSelectRequest("MTG_REQUIREMENT_INVENTORY")
        If Not SelectRequest Is Nothing Then
            ' Both queries travel in one request set. Each result table carries its request's
            ' name, which is how the two tables are found below.
            SelectRequestSet.Add(CType(SelectRequest, CALNENIX.Interfaces.IRequest))
        End If

        'Should EnforceInventoryFlag property be editable
        'Get the db value for requirement_actual
        SelectRequest = Nothing
        SelectRequest = GetEnforceInventoryFlagSelectRequest("MTG_REQUIREMENT_ACTUAL")
        If Not SelectRequest Is Nothing Then
            SelectRequestSet.Add(CType(SelectRequest, CALNENIX.Interfaces.IRequest))
        End If

        'Get the values from the DB
        Result = [Global].App.GetData(CType(SelectRequestSet, CALNENIX.Interfaces.IRequestSet))

        ResultSet = Result.Unpack()
        ShouldEnforceInventory = True

        ' Defaults to True. When both tables return exactly one row, the result is True only if
        ' both say N. A conversion failure also gives True.
        If ResultSet.Tables IsNot Nothing AndAlso _
            ResultSet.Tables.Count = 2 AndAlso _
            ResultSet.Tables("MTG_REQUIREMENT_INVENTORY").Rows.Count = 1 AndAlso _
            ResultSet.Tables("MTG_REQUIREMENT_ACTUAL").Rows.Count = 1 Then
            Try
                'now since we have a specific value of rows for each table
                'we can safely assert whether we need to enforce the inventory flag or not
                strRequirementInventory = CType(ResultSet.Tables("MTG_REQUIREMENT_INVENTORY").Rows(0)(0), String)
                strRequirementActual = CType(ResultSet.Tables("MTG_REQUIREMENT_ACTUAL").Rows(0)(0), String)
                ShouldEnforceInventory = (strRequirementInventory.ToUpper = "N" AndAlso _
                                          strRequirementActual.ToUpper = "N")
            Catch ex As Exception
                ShouldEnforceInventory = True
            End Try
        End If

        Return ShouldEnforceInventory
    End Function

    Private Function GetEnforceInventoryFlagSelectRequest(ByVal TableNameToCheck As String) As SimpleRequest

        Dim sql As New Text.StringBuilder
        Dim objSelectRequest As SimpleRequest = Nothing
        With sql
            .AppendLine("IF EXISTS")
            .AppendLine("		(")
            .AppendLine("			SELECT	1")
            .AppendLine(String.Format("			FROM	{0}", TableNameToCheck))
            .AppendLine("			WHERE	PRODUCT_ID IN")
            .AppendLine("								(")
            .AppendLine("									SELECT	PRODUCT_ID")
            .AppendLine("									FROM	PRODUCT")
            ' Looks at every product sharing this product's parent product code, this product
            ' included.
            .AppendLine("									WHERE	PARENT_PRODUCT IN")
            .AppendLine("															(")
            .AppendLine("																SELECT	PARENT_PRODUCT")
            .AppendLine("																FROM	PRODUCT")
            .AppendLine(String.Format("																WHERE	PRODUCT_ID		=	{0}", Me.ProductId))
            .AppendLine("															)")
            .AppendLine("								)")
            .AppendLine("		)")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'Y'")
            .AppendLine("END")

            .AppendLine("ELSE")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'N'")
            .AppendLine("END")
        End With
        objSelectRequest = New SimpleRequest(TableNameToCheck, sql.ToString)
        Return objSelectRequest
    End Function

    Public Overrides Property EnforceInventoryFlag() As Boolean
        Get
            ' The cached value skips the read-only computation and its queries. The setter clears
            ' the cache.
            If _enforceInventoryFlag.HasValue = True Then
                Return _enforceInventoryFlag.Value
            End If
            Dim IsEmptyRequirementInventory As Boolean = True
            If MyBase.ReadOnly("EnforceInventoryFlag") = False AndAlso Not Me.ObjectState = BusinessObjectState.Create AndAlso
                    Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.IsParentProduct Then
                'the requirement inventory & requirement actual must be empty before setting this property to true

                'now since they are empty we should test the db around whether to set the property read-only or not
                Dim shouldEnforceInventory As Boolean = ((RequirementInventories.Count = 0 AndAlso RequirementActuals.Count = 0) AndAlso _
                            ShouldEnforceInventoryFlag())
                IsEmptyRequirementInventory = shouldEnforceInventory
            End If
            If Me.ProductInfo.IsParentProduct Then
                MyBase.ReadOnly("EnforceInventoryFlag") = Not (IsEmptyRequirementInventory)
            Else
                MyBase.ReadOnly("EnforceInventoryFlag") = True  'For session always readonly=true
            End If
            _enforceInventoryFlag = MyBase.EnforceInventoryFlag
            Return _enforceInventoryFlag.Value
        End Get
        Set(ByVal value As Boolean)

            MyBase.EnforceInventoryFlag = value
            _enforceInventoryFlag = Nothing
        End Set
    End Property
#End Region


#Region "EnforceMasterBlockFlag Property"
    'local variable to cache value
    Private _enforceMasterBlockFlag As Nullable(Of Boolean)

    Protected Function ShouldEnforceMasterBlockFlag(ByVal TableNameToCheck As String) As Boolean
        Dim ShouldEnforceMasterBlock As Boolean
        Dim strExists As String
        Dim objSelectRequest As SimpleRequest
        Dim objResults As CALNENIX.Interfaces.IResultSet
        Dim sql As New Text.StringBuilder

        With sql
            .AppendLine("IF EXISTS")
            .AppendLine("		(")
            .AppendLine("			SELECT	1")
            .AppendLine(String.Format("			FROM	{0}", TableNameToCheck))
            .AppendLine("			WHERE	PRODUCT_ID IN")
            .AppendLine("								(")
            .AppendLine("									SELECT	PRODUCT_ID")
            .AppendLine("									FROM	PRODUCT")
            .AppendLine("									WHERE	PARENT_PRODUCT IN")
            .AppendLine("															(")
            .AppendLine("																SELECT	PARENT_PRODUCT")
            .AppendLine("																FROM	PRODUCT")
            .AppendLine(String.Format("																WHERE	PRODUCT_ID		=	{0}", Me.ProductId))
            ' A product whose PARENT_PRODUCT equals its own PRODUCT_CODE yields no parent code
            ' here.
            .AppendLine("																AND		PARENT_PRODUCT	<>	PRODUCT_CODE")
            .AppendLine("															)")
            .AppendLine("								)")
            .AppendLine("		)")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'Y'")
            .AppendLine("END")
            .AppendLine("ELSE")
            .AppendLine("BEGIN")
            .AppendLine("	SELECT	'N'")
            .AppendLine("END")

        End With

        objSelectRequest = New SimpleRequest("ShouldEnforceMasterBlockFlag", sql.ToString)
        objResults = [Global].App.GetData(objSelectRequest)

        Dim ds As System.Data.DataSet = objResults.Unpack()
        If ds.Tables.Count > 0 Then
            If ds.Tables(0).Rows.Count = 1 Then
                Try
                    strExists = CType(ds.Tables(0).Rows(0)(0), String)
                    ShouldEnforceMasterBlock = (strExists.ToUpper = "Y")
                Catch ex As Exception
                    ShouldEnforceMasterBlock = True
                End Try
            Else
                ShouldEnforceMasterBlock = True
            End If
            ShouldEnforceMasterBlock = True
        End If
        Return ShouldEnforceMasterBlock
    End Function

    Public Overrides Property EnforceMasterBlockFlag() As Boolean

        Get
            ' The getter also sets the read-only state, so the first read after a change
            ' recomputes it.
            If _enforceMasterBlockFlag.HasValue = True Then
                Return _enforceMasterBlockFlag.Value
            End If
            Dim markedinshardreadonly As Boolean = True
            If MyBase.ReadOnly("EnforceMasterBlockFlag") = False AndAlso Not Me.ObjectState = BusinessObjectState.Create AndAlso
            Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.IsParentProduct Then

                Dim roomsEmpty As Boolean = RoomScheduleMasters.Count = 0
                If roomsEmpty Then
                    'First if users want to change enforceMasterBlock from unchecked to checked
                    If ProductInfo.SubProductsWithParent.Count <= 1 Then
                        If MyBase.EnforceMasterBlockFlag Then
                            markedinshardreadonly = ShouldEnforceMasterBlockFlag("MTG_ROOM_SCHEDULE_MASTER")
                        Else
                            markedinshardreadonly = ShouldEnforceMasterBlockFlag("MTG_ROOM_SCHEDULE_DETAIL")
                        End If
                    End If
                End If
            ElseIf Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.ProductTypeCodeString.ToLower() = "s" Then
                'BR-13958, For sessions always readonly=true
                markedinshardreadonly = False
            End If
            Me.ReadOnly("EnforceMasterBlockFlag") = Not (markedinshardreadonly)

            _enforceMasterBlockFlag = MyBase.EnforceMasterBlockFlag
            Return _enforceMasterBlockFlag.Value
        End Get
        Set(ByVal value As Boolean)
            Dim existingInstructorCosting As Boolean
            'get cache value if exits
            If (_enforceMasterBlockFlag.HasValue = True) Then
                existingInstructorCosting = _enforceMasterBlockFlag.Value
            End If
            ' The previous value is the cached one, or False when nothing is cached. Only meeting
            ' products (M) with room schedule masters on the primary location refuse the change.
            If existingInstructorCosting <> value AndAlso
                StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") Then
                Dim PredefieldInventoryExists As Boolean = (Not PrimaryLocation Is Nothing AndAlso
                    Not PrimaryLocation.RoomScheduleMasters Is Nothing AndAlso
                    PrimaryLocation.RoomScheduleMasters.Count > 0)
                PredefinedConferenceRoomInventoryExistsIssue.Assert(PredefieldInventoryExists, Me)

                ' The refused value is never stored. The cache is reset to the old value and a
                ' change notification tells bound controls to read it again.
                If PredefieldInventoryExists Then
                    'Reset EnforceMasterBlocakFlag back
                    _enforceMasterBlockFlag = existingInstructorCosting
                    NotifyPropertyChanged("EnforceMasterBlockFlag")
                    Return
                End If
            End If

            MyBase.EnforceMasterBlockFlag = value
            _enforceMasterBlockFlag = Nothing

            'If the EnforceMasterBlockFlag has changed for this specific property then
            'the datasource for the Room Inventory must be refreshed.
            'And Set FacilityRoom and FacilityRoomconfig to empty string.
            If existingInstructorCosting <> Me.EnforceMasterBlockFlag Then
                _IsFacilityChanged = True
                NotifyPropertyChanged("ConfigDataSource")
                NotifyPropertyChanged("RoomDataSource")
                FacilityRoomConfiguration = ""
                FacilityRoom = ""
                NotifyPropertyChanged("FacilityRoomConfiguration")
                NotifyPropertyChanged("FacilityRoom")
            End If
        End Set
    End Property

#End Region

#Region "FacilityKey Property"
    Private _FacilityKey As String

    Public Overrides ReadOnly Property FacilityKey() As String
        Get
            ' OrElse reads FacilityLabelName only while the key is still empty, and that getter
            ' fills _FacilityKey as a side effect. The key has the form master|sub, for example
            ' ABC|0.
            If Not String.IsNullOrEmpty(Me._FacilityKey) OrElse Not String.IsNullOrEmpty(Me.FacilityLabelName) Then
                Return Me._FacilityKey
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region
#Region "FacilityLabelName Property"
    Private _FacilityLabelName As String = ""
    Private _FacilityLastName As String = ""
    Private _FacilityCustomer As String = ""
    Private _IsLocationsFilled As Boolean

    ''' <summary>
    ''' Gets the Facility's LabelName for themanySession and Associated Products grid.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' Will only return a value if IsProductSeminar was set by the ProductClass code of the current product
    ''' </remarks>
    Public Overrides ReadOnly Property FacilityLabelName() As String
        Get
            Dim customers As CALNENIX.API.CustomerInfo.ICustomers

            If Me.FacilityMasterCustomer.Length > 0 Then
                If Me.FacilitySubCustomer.ToString.Length > 0 Then

                    'See if PrimaryLocatoin's CustomerId is the same as the facilityMASTERCustomerID and the CustomerSubId is Equal to the FacilitySubCustomerID.
                    If Not PrimaryLocation Is Nothing AndAlso
                       PrimaryLocation.MasterCustomerId = Me.FacilityMasterCustomer AndAlso
                       PrimaryLocation.SubCustomerId = Me.FacilitySubCustomer Then
                        _FacilityLabelName = PrimaryLocation.Customer.LabelName
                        _FacilityLastName = PrimaryLocation.Customer.LastName
                        _FacilityCustomer = Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString
                        _FacilityKey = Me.FacilityMasterCustomer.ToString & "|" & Me.FacilitySubCustomer.ToString()
                        Return _FacilityLabelName
                    End If

                    'Testing to see if the cached customer's masterCustomer and Subcustomer.
                    'If has been changed then the cached customer should be reloaded.
                    If _FacilityCustomer <> (Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString) Then
                        _FacilityCustomer = (Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString)
                        _FacilityKey = Me.FacilityMasterCustomer.ToString & "|" & Me.FacilitySubCustomer.ToString()
                        customers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
                        customers.Fill(Me.FacilityMasterCustomer, Me.FacilitySubCustomer)

                        If customers.Count = 1 Then
                            _FacilityLabelName = customers.Item(0).LabelName
                            _FacilityLastName = customers.Item(0).LastName
                        End If

                        CType(customers, IDisposable).Dispose()
                        customers = Nothing
                    End If
                    Return _FacilityLabelName
                End If
            End If
            'If an invalid Facility is encountered then set the FacilityLabelName and FacilityLastName to empty
            _FacilityLabelName = ""
            _FacilityLastName = ""
            _FacilityCustomer = ""

            Return _FacilityLabelName
        End Get
    End Property
#End Region
#Region "FacilityLastName Property"
    ''' <summary>
    ''' Gets the Facility's LastName for themanySession and Associated Products grid.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' Will only return a value if IsProductSeminar was set by the ProductClass code of the current product
    ''' </remarks>
    Public Overrides ReadOnly Property FacilityLastName() As String
        Get
            Dim objCustomers As CALNENIX.API.CustomerInfo.ICustomers
            If Me.FacilityMasterCustomer.Length > 0 Then
                If Me.FacilitySubCustomer.ToString.Length > 0 Then

                    'See if PrimaryLocatoin's CustomerId is the same as the facilityMASTERCustomerID and the CustomerSubId is Equal to the FacilitySubCustomerID.
                    If Not PrimaryLocation Is Nothing AndAlso
                       PrimaryLocation.MasterCustomerId = Me.FacilityMasterCustomer AndAlso
                       PrimaryLocation.SubCustomerId = Me.FacilitySubCustomer Then
                        _FacilityLabelName = PrimaryLocation.Customer.LabelName
                        _FacilityLastName = PrimaryLocation.Customer.LastName
                        _FacilityCustomer = Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString

                        Return _FacilityLastName
                    End If

                    'Testing to see if the cached customer's masterCustomer and Subcustomer.
                    'If has been changed then the cached customer should be reloaded.
                    If _FacilityCustomer <> (Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString) Then
                        _FacilityCustomer = (Me.FacilityMasterCustomer & Me.FacilitySubCustomer.ToString)
                        objCustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
                        objCustomers.Fill(Me.FacilityMasterCustomer, Me.FacilitySubCustomer)
                        If objCustomers.Count = 1 Then
                            _FacilityLabelName = objCustomers.Item(0).LabelName
                            _FacilityLastName = objCustomers.Item(0).LastName
                        End If
                        CType(objCustomers, IDisposable).Dispose()
                        objCustomers = Nothing
                    End If
                    Return _FacilityLastName
                End If
            End If

            'If an invalid Facility is encountered then set the FacilityLabelName and FacilityLastName to empty
            _FacilityLabelName = ""
            _FacilityLastName = ""
            _FacilityCustomer = ""

            Return _FacilityLastName

        End Get

    End Property
#End Region
#Region "FacilityLocation Property"
    Public Overrides Property FacilityLocation() As String
        Get
            Dim strLocation As String = ""
            ' Bug#8321 Facility Location of primary facility (first added) is incorrectly populated with text "True" in database
            If Not MyBase.FacilityLocation Is Nothing AndAlso MyBase.FacilityLocation = "True" Then MyBase.FacilityLocation = ""

            'BR-12328, Code path : WorkFlows\Meetings\productDetail.xwf
            If Me.FacilityMasterCustomer.Length > 0 Then
                'get location from the primary location else just return the Base FacilityLocation property
                'which would cause the location be set at the primary location level
                If Not MyBase.FacilityLocation Is Nothing AndAlso MyBase.FacilityLocation.Length > 0 Then
                    strLocation = MyBase.FacilityLocation
                ElseIf Not PrimaryLocation Is Nothing AndAlso Not PrimaryLocation.ObjectState = BusinessObjectState.Deleted Then
                    strLocation = PrimaryLocation.Location
                End If
            Else
                'if for any reason PrimaryLocation is not accessible then just return the Location property
                'value
                If Not Location Is Nothing AndAlso Location.Length > 0 Then
                    strLocation = Location
                End If
            End If
            Return strLocation

        End Get
        Set(ByVal Value As String)
            Dim SavedFacilityLocation As String = Me.FacilityLocation
            If Value <> SavedFacilityLocation Then
                'the base class FacilityLocation property should also be set to do the checks
                'when the there is no Primary Location i.e there is no PrimaryLocationFlag
                MyBase.FacilityLocation = Value
                'BR-12328, Code path : WorkFlows\Meetings\productDetail.xwf
                If Me.FacilityMasterCustomer.Length > 0 Then

                    'set the location value in the primary location if
                    'the master customer is not empty and there is atleast one primary location in the
                    'collection
                    If Not PrimaryLocation Is Nothing AndAlso PrimaryLocation.ObjectState <> BusinessObjectState.Deleted Then
                        PrimaryLocation.Location = Value
                    ElseIf Not Me.ProductInfo Is Nothing AndAlso
                     (Me.ProductInfo.IsParentProduct OrElse
                      Not Me.ProductInfo.ParentProductInfo Is Nothing) Then
                        ' There is no Primary Location (i.e. there is no locaiton for which PrimaryLocationFlag=True). So we need to find the
                        ' Location for the Primary Facility Customer(i.e. MasterCustomerId and SubCustomerId) in the ParentProductLocations
                        Dim pLocation As IMeetingProductLocation = GetExistingParentProductLocations()
                        If Not pLocation Is Nothing Then
                            pLocation.Location = FacilityLocation
                        End If
                    End If
                Else
                    Location = Value
                End If
            End If
        End Set
    End Property
#End Region

#Region "FacilityRoom Property"
    Dim _FacilityRoom As String
    Private _CanRefillConfigSource As Boolean = True
    Private _IsFacilityFetched As Boolean
    Private _IsRoomOrConfigChanged As Boolean

    Private _nextJobId As String

    Public Overrides Property FacilityRoom() As String
        Get
            ' Existing objects read room and configuration lazily from the primary schedule.
            ' OnFillComplete clears _IsFacilityFetched, so each fill reads them again.
            If Not IsNewObjectFlag AndAlso Not _IsFacilityFetched Then

                FillFacilityRoomAndConfigration()

                'This Room is Fetched from Database. Meaning product already loaded with room schedule. 
                'FacilityRoom set will do nothing as _IsFacilityChanged is false.
                'To populate roomDataSource we need to reset _IsFacilityChanged to True.
                If Not String.IsNullOrEmpty(_FacilityRoom) Then
                    _CanRefillConfigSource = True
                    NotifyPropertyChanged("ConfigDataSource")
                End If
            End If
            Return _FacilityRoom
        End Get
        Set(ByVal Value As String)
            Dim SavedFacilityRoom As String = _FacilityRoom
            _FacilityRoom = Value

            If Me.FacilityMasterCustomer.Length > 0 Then
                ' A room change matters only once a facility is chosen. Without one, the value is
                ' stored and nothing else reacts.
                If Not StringsEqual(SavedFacilityRoom, Value) Then

                    _IsRoomOrConfigChanged = Not StringsEqual(SavedFacilityRoom, Value)
                    _CanRefillConfigSource = True
                    NotifyPropertyChanged("ConfigDataSource")
                    ' Clearing the configuration goes through its own setter, which can also write
                    ' to the primary schedule row.
                    FacilityRoomConfiguration = ""
                    NotifyPropertyChanged("FacilityRoomConfiguration")
                    ' Toggling AllowCapacityOverride twice leaves its value unchanged but marks
                    ' the object dirty. This lets a change to the room alone still be saved.
                    If Not IsDirty Then
                        'Forces object to be dirty on screen so saving without changes can occur
                        Dim cao As Boolean
                        cao = MyBase.AllowCapacityOverride
                        MyBase.AllowCapacityOverride = Not MyBase.AllowCapacityOverride
                        MyBase.AllowCapacityOverride = cao
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region "FacilityRoomConfiguration Property"
    Dim _FacilityRoomConfiguration As String

    Public Overrides Property FacilityRoomConfiguration() As String
        Get
            If Not IsNewObjectFlag AndAlso Not _IsFacilityFetched Then
                FillFacilityRoomAndConfigration()
            End If
            Return _FacilityRoomConfiguration
        End Get
        Set(ByVal Value As String)
            Dim SavedFacilityRoomConfig As String = _FacilityRoomConfiguration
            _FacilityRoomConfiguration = Value
            If Me.FacilityMasterCustomer.Length > 0 Then
                If Not StringsEqual(SavedFacilityRoomConfig, Value) Then
                    ' The new configuration is copied onto the primary schedule row: a detail
                    ' under master block, a master otherwise. With no primary row, only this
                    ' property changes.
                    If Me.EnforceMasterBlockFlag Then
                        Dim objPrimaryRoomScheduleDetail As IMeetingRoomScheduleDetail = MyPrimaryRoomScheduleDetail()
                        If Not objPrimaryRoomScheduleDetail Is Nothing Then
                            objPrimaryRoomScheduleDetail.ConfigurationCode.Code = Value
                        End If
                    Else
                        Dim objPrimaryRoomScheduleMaster As IMeetingRoomScheduleMaster = MyPrimaryRoomScheduleMaster()
                        If Not objPrimaryRoomScheduleMaster Is Nothing Then
                            objPrimaryRoomScheduleMaster.ConfigurationCode.Code = Value
                        End If
                    End If
                    _IsRoomOrConfigChanged = Not StringsEqual(SavedFacilityRoomConfig, Value)
                    ' Same dirty-marking toggle as in FacilityRoom: the value ends unchanged and
                    ' the object becomes savable.
                    If Not IsDirty Then
                        'Forces object to be dirty on screen so saving without changes can occur
                        Dim cao As Boolean
                        cao = MyBase.AllowCapacityOverride
                        MyBase.AllowCapacityOverride = Not MyBase.AllowCapacityOverride
                        MyBase.AllowCapacityOverride = cao
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region "FacilityMasterCustomer Property"
    ''' <summary>
    ''' When no flagged primary location exists, the change is allowed without asking. Otherwise the
    ''' issue is asserted, read and removed, so every later change asks again. No response counts as
    ''' No.
    ''' </summary>
    Private Function IsResponseOnPrimaryFacilityChangeIssueYes() As Boolean
        Dim answerYes As Boolean = True
        If Not PrimaryLocation Is Nothing AndAlso PrimaryLocation.PrimaryLocationFlag = True Then
            PrimaryFacilityChangeIssue.Assert(True, Me)
            Dim objIssue As Validation.IIssue = ValidationIssues.Item(PrimaryFacilityChangeIssue.GetKey(Me))
            answerYes = Not objIssue Is Nothing AndAlso objIssue.Responded AndAlso
                objIssue.Responses.SelectedResponse.Value = objIssue.Responses(Validation.StandardResponseEnum.Yes).Value
            ValidationIssues.Remove(objIssue)
        End If
        Return answerYes
    End Function
    Public Overrides Property FacilityMasterCustomer() As String
        Get
            Return MyBase.FacilityMasterCustomer

        End Get
        Set(ByVal Value As String)
            Dim SavedFacilityMasterCustomer As String = MyBase.FacilityMasterCustomer

            'Remove room and facility Validation Issues if they exists

            CannotCreateRoomScheduleIssue.Assert(False, Me, New String(4) {"", Nothing, Nothing, Nothing, Nothing})


            If StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") Then

                ' For meetings, a real change needs a Yes on the primary facility issue. Otherwise
                ' the setter exits and the old value stays.
                If MyBase.FacilityMasterCustomer <> Value AndAlso
                                   Not IsResponseOnPrimaryFacilityChangeIssueYes() Then
                    Exit Property
                End If

            End If


            'Set the product's facility master customer

            MyBase.FacilityMasterCustomer = Value

            If Not StringsEqual(SavedFacilityMasterCustomer, Value) Then
                ' This must run before the sub customer is reset to 0 below, so the removal still
                ' matches schedules on the old master and old sub customer. An empty room argument
                ' removes every room for that facility.
                RemoveExistingRoomsFromFacility("", SavedFacilityMasterCustomer, FacilitySubCustomer)
                MyBase.FacilityLocation = ""
                FacilityRoom = ""
                FacilityRoomConfiguration = ""

            End If

            If Value.Length > 0 Then

                'Remove product's subcustomerid because it will be
                'different from the old subcustomerid
                MyBase.FacilitySubCustomer = 0
                Me.SourceRow.Item("Location") = DBNull.Value

                'Add a new meeting location
                If StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") Then

                    ' A location for the new facility is added only when none matches. It is added
                    ' with PrimaryLocationFlag False, and ManagePrimaryLocationFlag below then
                    ' flags it, so that call has to come after this one.
                    If ParentProductLocations.Count = 0 OrElse
                       FacilityExists() = False Then  'When the record and location already exists
                        AddPrimaryLocation()
                    Else
                        UpdatePrimaryLocation()
                    End If
                End If
            Else
                MyBase.SourceRow.Item("Facility_Sub_Cust") = DBNull.Value
                FacilityLocation = ""    'MOT-1546, If base class property FacilityLocation is not set to blank then location is getting saved at the product level and not in meeting_product_location
            End If

            If StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") Then
                ManagePrimaryLocationFlag()
            End If

            ' Makes RoomDataSource rebuild for the new facility the next time it is read.
            _IsFacilityChanged = True
            NotifyPropertyChanged("RoomDataSource")
            NotifyPropertyChanged("FacilityRoom")
            NotifyPropertyChanged("ConfigDataSource")
            NotifyPropertyChanged("FacilityRoomConfiguration")
            NotifyPropertyChanged("Location")

        End Set
    End Property
#End Region
#Region "FacilitySubCustomer Property"
    Public Overrides Property FacilitySubCustomer() As Integer
        Get
            Return MyBase.FacilitySubCustomer
        End Get
        Set(ByVal Value As Integer)
            MyBase.FacilitySubCustomer = Value
            ' Acts only once a master customer is present and the sub customer is positive. The
            ' master setter resets the sub customer to 0, so callers set the master first and the
            ' sub second.
            If Not MyBase.FacilityMasterCustomer.Length = 0 AndAlso
                MyBase.FacilitySubCustomer > 0 Then
                If ParentProductLocations.Count = 0 OrElse
                  FacilityExists() = False Then  'When the record and location already exists
                    AddPrimaryLocation()
                End If
                ManagePrimaryLocationFlag()
                _IsFacilityChanged = True     'Tells MeetingRoomDataSource property to reload room inventory
            End If
        End Set
    End Property
#End Region

#Region "Maximum Tickets Property Business Rule : To Override the schema value for the Maximum Tickets Custom Business Rules"
    Public Overrides Property MaxTickets() As Integer
        Get
            Return MyBase.MaxTickets
        End Get
        Set(ByVal Value As Integer)
            MyBase.MaxTickets = Value
            ' Records loaded from the database are not Dirty, so the check runs only on edits. The
            ' issue fires when the new maximum is below the largest quantity already on an order
            ' line.
            If Me.ObjectState = BusinessObjectState.Dirty Then      ' this is to ignore this condition when the record is loaded from the DB. 
                'If the Maximum Tickets is less than Order quantity for group order's/individual order's then the user can not save the record.
                Dim iOrderQty As Integer = MaxTicketsUsedInOrders(CInt(MyBase.ProductId), Value)
                MaxTicketIsLessThanOrderQuantityIssue.Assert(Value < iOrderQty, Me, iOrderQty)
            End If
        End Set
    End Property

#End Region

#Region "MeetingProductLocations Property"
    ''' <summary>
    ''' The MeetingProductLocations property for session is populated only with the records that fall with the duration of the SessionProduct
    ''' </summary>
    ''' <value>The FacilityMasterCustomer.</value>
    ''' <returns>Nothing</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Overrides Property MeetingProductLocations() As IMeetingProductLocations

        Get
            If MyBase.MeetingProductLocations Is Nothing OrElse _ForceFillLocation Then
                _ForceFillLocation = False
                Dim locKey As Int64 = 0
                Dim sessionKey As Int64 = 0

                'set the product id of either the current product(for parent) or the parent product (for session)
                'this is only required while invokving MeetingProductLocations.Fill(i_productid) 
                'Note: This procedure occurs in class MeetingProductLocations  (file name is MeetingProductLocations.vb)
                MyBase.MeetingProductLocations = CType(GetCollection(NamespaceEnum.MeetingInfo, "MeetingProductLocations"), IMeetingProductLocations)

                ' The location key stays 0 without product info, so then no location is listed.
                If Not ProductInfo Is Nothing Then
                    sessionKey = Me.ProductInfo.ProductId
                    If Me.ProductInfo.IsParentProduct Then
                        locKey = Me.ProductInfo.ProductId
                    ElseIf Not Me.ProductInfo.ParentProductInfo Is Nothing Then
                        locKey = Me.ProductInfo.ParentProductInfo.ProductId
                    End If
                End If

                'BR-10360 added to provide refresh the primary location collection when fetched for the first time
                If AllProductLocations.Count <= 1 Then AllProductLocations.Fill(True, True, False)

                For Each location As IMeetingProductLocation In AllProductLocations
                    If location.ObjectState <> BusinessObjectState.Deleted AndAlso location.ProductId = locKey Then
                        'show this location in the grid.
                        'the reason for doing this is because the container collection for the parent is AllProductLocations.
                        'But what is found on the Meeting Product Details Locations composite is the MeetingProductLocations 
                        'collection property.
                        location.SessionProductId = sessionKey
                        location.HashCode = location.ObjectUniqueId
                        MyBase.MeetingProductLocations.Add(location)
                    End If
                Next
            End If
            Return MyBase.MeetingProductLocations
        End Get
        Set(ByVal Value As IMeetingProductLocations)
        End Set
    End Property

#End Region

#Region "MultiDayFlag Property"
    Public Overrides Property MultiDayFlag() As Boolean
        Get
            Return MyBase.MultiDayFlag
        End Get
        Set(ByVal Value As Boolean)
            MyBase.MultiDayFlag = Value
            If Not Value Then

                ' If MultiDayFlag set to false then set EndDate
                If MyBase.EndDate.Date <> MyBase.StartDate.Date Then
                    MyBase.EndDate = MyBase.StartDate.AddHours(1)
                    If (Not Me.ProductInfo Is Nothing AndAlso _
                        Me.ProductInfo.IsParentProduct) OrElse _
                        (Not Me.ProductInfo.ParentProductInfo Is Nothing AndAlso _
                        Me.ProductInfo.ParentProductInfo.MeetingProduct Is Nothing) Then
                        MyBase.LastRefundDate = MyBase.EndDate
                        MyBase.LastRegistrationDate = MyBase.EndDate
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#Region "RemoveLocation Method"
    ''' <summary>
    ''' Delete MeetingProductLocation
    ''' </summary>
    ''' <param name="HashCode"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function RemoveLocation(ByVal HashCode As Integer) As String
        Dim sMessage As String = "Unable to Delete Location"
        Dim location As IMeetingProductLocation = Nothing

        ' Controlling the delete operation at each level of the object hierarchy
        ' For location level we check whether any schedule exists at the room level
        ' If yes then we don't allow the delete. In the consumer level, we check only
        ' if there exists a parent-session pair then we only don't allow the delete.
        ' The rationale is as such : If any schedule exists for a location which is at the product level (parent) then
        ' The consumer level will also have schedule for that location. So a locaiton
        ' will be deleted at a given level only when it has no schedule. 

        For Each location In AllProductLocations
            If location.ObjectState <> BusinessObjectState.Deleted AndAlso
             location.ObjectUniqueId = HashCode Then
                'This location is about to be deleted therefore lets change the message
                'so itis friendly to the user.
                sMessage = ""
                Exit For
            End If
        Next

        If Not location Is Nothing Then
            'Do not delete the locaiton if schedules exist
            For Each scheduleMaster As IMeetingRoomScheduleMaster In location.AllScheduleMasters
                If scheduleMaster.ObjectState <> BusinessObjectState.Deleted Then
                    sMessage = "Details Exist. Cannot delete."
                End If
            Next

            'Remove location when there is no message to delete it
            If sMessage.Length = 0 Then
                AllProductLocations.Remove(location)
                _ForceFillLocation = True
            End If
        End If
        Return sMessage
    End Function
#End Region
#Region "RequirementInventories Property"
    'Stores RequirementInventory records of type INVENTORY
    'Stores RequirementInventory records of type ROOM
    'Filled from table MTG_REQUIREMENT_INVENTORY

    Private _IsReqInvFilled As Boolean

    Public Overrides ReadOnly Property RequirementInventories() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventories
        Get
            ' Filled once from memory, without a database call.
            If Not _IsReqInvFilled Then
                'fill don't fill from DB
                'Here we only want to forceful fill the collection without the need db call
                MyBase.RequirementInventories.Fill(False, True, False)
                _IsReqInvFilled = True
            End If
            Return MyBase.RequirementInventories
        End Get

    End Property

#End Region

#Region "StartDate Property"

    Public Overrides Property StartDate() As Date
        Get
            Return MyBase.StartDate
        End Get
        Set(ByVal Value As Date)
            MyBase.StartDate = Value
            If MyBase.EndDate < Value Then
                If Value.Hour + Value.Minute / 60 <= Me.EndDate.Hour + Me.EndDate.Minute / 60 Then
                    Me.EndDate = StartDate.Date.AddHours(Me.EndDate.Hour).AddMinutes(Me.EndDate.Minute)
                Else
                    Me.EndDate = Value
                End If
            End If
            AddRemoveSessionIsOutsideMeetingDatesIssue(Value, "Start Date")
            ' Same calendar-day rule as EndDate: any day boundary between start and end makes the
            ' product multi-day.
            If DateDiff(DateInterval.Day, StartDate, EndDate) > 0 Then
                MultiDayFlag = True
            Else
                MultiDayFlag = False
            End If

        End Set
    End Property
#End Region
#Region "Validate method"
    Public Overrides Sub Validate()
        'Performs any edits needed to the properties this object
        'and its subordinate objects before saving
        'Call MyBase.Validate() before and after most validation code to
        'execute the NotEmpty, Range, SQL, CustomValidate and RequiresDependent attributes
        SetValidValues()
        'Calls any custom validation specified in the schema for this customer
        ValidateFacility()

        ManageMeetingProductLocations()

        If ProductLocations.Count > 0 Then
            ProductLocations.Validate()
        End If

        MyBase.Validate()


        UpdateRoomScheduleDates()

        If Not Me.IsNewObjectFlag Then
            If Not Me.ProductInfo Is Nothing Then
                If Me.ProductInfo.IsParentProduct Then
                    ValidateEnforceInventoryFlag()
                    ValidateEnforceMasterBlockFlag()
                End If
            End If
        End If

    End Sub
    Private Sub RemoveExistingRoomsFromFacility(ByVal strFacilityRoom As String, ByVal strFacilityMasterCustomer As String, ByVal intFacilitySubCustomer As Integer)

        If EnforceMasterBlockFlag Then

            If Not RoomScheduleDetails Is Nothing AndAlso RoomScheduleDetails.Count > 0 Then
                ' Walked backwards because rows are removed inside the loop. An empty room
                ' argument removes every room on the facility; a named room removes only its rows.
                For i As Integer = RoomScheduleDetails.Count - 1 To 0 Step -1
                    If StringsEqual(strFacilityMasterCustomer, RoomScheduleDetails(i).FacilityMasterCustomer) AndAlso intFacilitySubCustomer = RoomScheduleDetails(i).FacilitySubCustomer Then
                        If String.IsNullOrEmpty(strFacilityRoom) OrElse StringsEqual(strFacilityRoom, RoomScheduleDetails(i).FacilityRoomIdString) Then
                            RoomScheduleDetails.Remove(RoomScheduleDetails(i))
                        End If
                    End If
                Next
            End If

        Else


            If Not RoomScheduleMasters Is Nothing AndAlso RoomScheduleMasters.Count > 0 Then
                For i As Integer = RoomScheduleMasters.Count - 1 To 0 Step -1
                    If StringsEqual(strFacilityMasterCustomer, RoomScheduleMasters(i).FacilityMasterCustomer) AndAlso intFacilitySubCustomer = RoomScheduleMasters(i).FacilitySubCustomer Then
                        If String.IsNullOrEmpty(strFacilityRoom) OrElse StringsEqual(strFacilityRoom, RoomScheduleMasters(i).FacilityRoomIDString) Then
                            RoomScheduleMasters.Remove(RoomScheduleMasters(i))
                        End If
                    End If
                Next
            End If

        End If

    End Sub

    Private Sub UpdateRoomScheduleDates()
        Dim clsRoomScheduleMaster As MeetingRoomScheduleMaster = Nothing
        Dim boolIsNewSchedule As Boolean = True
        Dim strKeyForIssue As String = Nothing
        ' When this product's own dates change on a single-day product, the schedule master that
        ' held the old dates moves to the new ones. This happens only if no other schedule
        ' overlaps the new span, and the method returns either way.
        If IsPropertyValueChanged("STARTDATE") OrElse IsPropertyValueChanged("ENDDATE") Then
            If Not MultiDayFlag AndAlso RoomScheduleMasters IsNot Nothing AndAlso RoomScheduleMasters.Count > 0 Then
                For Each clsTempScheduleMaster As MeetingRoomScheduleMaster In RoomScheduleMasters
                    If clsTempScheduleMaster.ObjectState <> BusinessObjectState.Deleted Then
                        ' Matching on the original dates keeps the row being moved out of the
                        ' overlap test.
                        If GetOriginalPropertyValue("StartDate") = clsTempScheduleMaster.StartDate AndAlso
                                GetOriginalPropertyValue("EndDate") = clsTempScheduleMaster.EndDate Then
                            clsRoomScheduleMaster = clsTempScheduleMaster
                        ElseIf Not ( _
                                (StartDate >= clsTempScheduleMaster.StartDate AndAlso StartDate < clsTempScheduleMaster.EndDate) OrElse _
                                (clsTempScheduleMaster.StartDate >= StartDate AndAlso clsTempScheduleMaster.StartDate < EndDate)) Then

                        Else
                            boolIsNewSchedule = False
                            Exit For
                        End If
                    End If
                Next
                If boolIsNewSchedule AndAlso clsRoomScheduleMaster IsNot Nothing Then
                    clsRoomScheduleMaster.StartDate = StartDate
                    clsRoomScheduleMaster.EndDate = EndDate
                End If
                Exit Sub
            End If
        End If


        ' Otherwise, when a schedule row was edited away from the product's dates, the product
        ' asks. A Yes copies the schedule's dates onto the product. The issue is removed once
        ' answered.
        If Not MultiDayFlag AndAlso RoomScheduleMasters IsNot Nothing AndAlso RoomScheduleMasters.Count > 0 Then
            For Each clsTempScheduleMaster As MeetingRoomScheduleMaster In RoomScheduleMasters
                If clsTempScheduleMaster.ObjectState <> BusinessObjectState.Deleted Then
                    If clsTempScheduleMaster.IsPropertyValueChanged("StartDate") OrElse clsTempScheduleMaster.IsPropertyValueChanged("EndDate") Then
                        If clsTempScheduleMaster.GetOriginalPropertyValue("StartDate") = StartDate AndAlso clsTempScheduleMaster.GetOriginalPropertyValue("EndDate") = EndDate Then
                            strKeyForIssue = GeneralSessionStartAndEndDateTimeUpdateIssue.GetKey(Me)
                            If Me.ValidationIssues.Contains(strKeyForIssue) Then
                                If Me.ValidationIssues(strKeyForIssue).Responded Then
                                    If Me.ValidationIssues(strKeyForIssue).Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then
                                        StartDate = clsTempScheduleMaster.StartDate
                                        EndDate = clsTempScheduleMaster.EndDate
                                    End If
                                    Me.ValidationIssues.Remove(strKeyForIssue)
                                End If

                            Else
                                GeneralSessionStartAndEndDateTimeUpdateIssue.Assert(((clsTempScheduleMaster.IsPropertyValueChanged("STARTDATE") OrElse clsTempScheduleMaster.IsPropertyValueChanged("ENDDATE")) AndAlso Not (clsTempScheduleMaster.StartDate = StartDate AndAlso clsTempScheduleMaster.EndDate = EndDate)) AndAlso Not MultiDayFlag, Me)
                            End If

                        End If
                    End If
                End If
            Next

        End If
    End Sub
#End Region

#Region "Waiting and WaitList Properties"
    ''' <summary>
    ''' Maximum number of people that can be waitlisted for the product
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property WaitListCapacity() As Integer
        Get
            Return MyBase.WaitListCapacity
        End Get
        Set(ByVal Value As Integer)
            'Check to see if capacity is being lowered and if the lower value
            'cannot contain the already waitlisted people.  If so then don't
            'allow another "waitlist capacity"
            MyBase.WaitListCapacity = Value
            WaitCapacityIsLessThanWaitRegistrationIssue.Assert(Value < MyBase.WaitListRegistrations, Me)
        End Set
    End Property
#End Region

#Region "ParentProductLocations and FacilityExists"
    ''' <summary>
    ''' Get a collection of IMeetingProductLocation's on the Parent Product
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Dim _IsParentLocationFilled As Boolean
    Public Overrides ReadOnly Property ParentProductLocations() As IMeetingProductLocations
        Get
            ' Filled once per parent. A change of ParentProductID clears the flag so the next read
            ' fills again.
            If Not _IsParentLocationFilled Then
                MyBase.ParentProductLocations.Fill(False, True, False)
                _IsParentLocationFilled = True
            End If
            Return MyBase.ParentProductLocations
        End Get
    End Property
    Public Overrides Property ParentProductID As Long
        Get
            Return MyBase.ParentProductID
        End Get
        Set(value As Long)
            If MyBase.ParentProductID <> value Then
                _IsParentLocationFilled = False
            End If
            MyBase.ParentProductID = value
            ' A product that gets a parent takes the parent meeting's attendance default.
            If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is Api.ProductInfo.IProduct Then
                If Not CType(ParentObject, Api.ProductInfo.IProduct).ParentProductInfo Is Nothing AndAlso
                    Not CType(ParentObject, Api.ProductInfo.IProduct).ParentProductInfo.MeetingProduct Is Nothing Then
                    AttendanceDefaultFlag = CType(ParentObject, Api.ProductInfo.IProduct).ParentProductInfo.MeetingProduct.AttendanceDefaultFlag
                End If
            End If
        End Set
    End Property

#End Region

#Region "New MultiDay ScheduleMaster properties and methods"
    ''' <summary>
    ''' NewMultiDayScheduleMasters property will show all records with the object state = BusinessObjectState.Create.
    ''' This property is used on the Meeting Product Details Composite.  Currently the only grid that uses it is the
    ''' RoomScheduleMasters grid.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>

    ' This variable is used to force fill the collection when any of the add/remove method is called.
    Private _ForceFillNewScheduleMaster As Boolean
    Private _IsScheduleMastersFilled As Boolean

    Public Overrides Property NewMultiDayScheduleMasters() As IMeetingRoomScheduleMasters
        Get
            If MyBase.NewMultiDayScheduleMasters Is Nothing OrElse _ForceFillNewScheduleMaster Then
                _ForceFillNewScheduleMaster = False
                Dim schedulemasters As IMeetingRoomScheduleMasters = CType(GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters"), IMeetingRoomScheduleMasters)
                'get all created meeting room schedule master.
                For Each scheduleMaster As IMeetingRoomScheduleMaster In RoomScheduleMasters
                    ' Only schedule masters still in the Create state are listed. Their HashCode
                    ' is stamped so RemoveNewSchedule can pass it to RemoveRoomMaster.
                    If scheduleMaster.ObjectState = BusinessObjectState.Create Then
                        scheduleMaster.HashCode = scheduleMaster.ObjectUniqueId
                        schedulemasters.Add(scheduleMaster)
                    End If
                Next
                MyBase.NewMultiDayScheduleMasters = schedulemasters
            End If
            Return MyBase.NewMultiDayScheduleMasters
        End Get
        Set(ByVal Value As IMeetingRoomScheduleMasters)
        End Set
    End Property

    Public Overrides Function CreateRoomSchedule(ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal FacilityRoomId As String, ByVal ConfigurationCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As String
        'set the flag to force fill the collection

        _ForceFillNewScheduleMaster = True
        Dim blnResult As Boolean
        ' An empty facility master customer adds nothing.
        If FacilityMasterCustomer.Length > 0 Then
            'add the multi day room schedule for each day
            Dim StartDt As Date = StartDate
            Dim EndDt As Date = EndDate
            Dim ScheduleMaster As IMeetingRoomScheduleMaster
            ' One schedule master per day. Each starts at the original start time-of-day and ends
            ' that same day at the end time-of-day. Start day 1 09:00 and end day 3 17:00 give
            ' three rows, 09:00 to 17:00. With an end of day 3 08:00, day 3 09:00 is past the end,
            ' so only two rows are made.
            Do While StartDt <= EndDt
                ScheduleMaster = Me.RoomScheduleMasters.AddNew()
                With ScheduleMaster
                    .ProductId = Me.ProductId
                    .FacilityMasterCustomer = FacilityMasterCustomer
                    .FacilitySubCustomer = FacilitySubCustomer
                    .FacilityRoomID.Code = FacilityRoomId
                    .ConfigurationCode.Code = ConfigurationCode
                    .StartDate = StartDt
                    .EndDate = Date.Parse(StartDt.ToShortDateString & " " & EndDt.ToLongTimeString)
                End With
                StartDt = StartDt.AddDays(1)
            Loop
        End If
        Return CStr(blnResult)
    End Function
    Public Overrides Function RemoveNewSchedule() As Boolean

        'Display all room schedule masters right after cancel click. but those schedule masters are not saved.
        'BR-7244,15696
        Dim Hashs As String = ""
        ' All hash codes are gathered before any removal takes place.
        For Each ScheduleMaster As IMeetingRoomScheduleMaster In NewMultiDayScheduleMasters
            If Hashs.Length > 0 Then
                Hashs &= ","
            End If
            Hashs &= ScheduleMaster.HashCode.ToString()
        Next
        If Hashs.Length > 0 Then
            Dim SplitHashs As String() = Hashs.Split(","c)
            For i As Integer = 0 To SplitHashs.GetUpperBound(0)
                RemoveRoomMaster(SplitHashs(i))
            Next
            'set the flag to force fill the collection
            _ForceFillNewScheduleMaster = True

        End If
    End Function
#End Region


#Region "Sessions"
    ''' <summary>
    ''' Get a collection of Session collection for a given parent product or the parent
    ''' collection for a given session 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property Sessions() As CALNENIX.API.ProductInfo.IProducts
        Get

            If MyBase.Sessions Is Nothing Then
                MyBase.Sessions = CType(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), API.ProductInfo.IProducts)
            End If
            ' for a session object add it's parent as sessions
            ' bugfix: BR-7947
            If MyBase.Sessions.Count = 0 AndAlso Not Me.ProductInfo Is Nothing AndAlso
               Not Me.ProductInfo.ParentProductInfo Is Nothing AndAlso
               Not Me.ProductInfo.ParentProductInfo.SubProducts() Is Nothing Then
                For Each p As CALNENIX.API.ProductInfo.IProduct In Me.ProductInfo.ParentProductInfo.SubProducts
                    If p.ProductTypeCodeString = "S" Then
                        MyBase.Sessions.Add(p)
                    End If
                Next
            End If
            ' When Meeting is created from this product then we show the copy of meeting product
            ' to provide instant cancel functionality the copy code identifies the current product
            ' as session but does not add it to the collection. The lines below corrects it
            ' for BR-11887

            If Not Me.IsNewObjectFlag AndAlso Not Me.ProductInfo Is Nothing AndAlso
                Me.ProductInfo.ProductTypeCodeString = "S" AndAlso
               MyBase.Sessions.FindObject("ProductId", Me.ProductId) Is Nothing Then
                MyBase.Sessions.Add(Me.ProductInfo)
            End If

            Return MyBase.Sessions

        End Get
        Set(ByVal Value As CALNENIX.API.ProductInfo.IProducts)
        End Set
    End Property

#End Region
#Region "GetCommands Method To Make Primary Facility In Session Same As Parent if All Session Facilities Are Empty"
    'This applies to both session facilities and meeting product locations.
    Private Function GetCommandForPrimaryFacility() As CALNENIX.Interfaces.IRequest
        ' Collect any changes to this object and child objects
        Dim request As CALNENIX.Interfaces.IRequest = Nothing

        ' Applies only to sessions (own id differs from the parent id) under master block.
        If EnforceMasterBlockFlag = True AndAlso Not ProductId = ParentProductID Then

            Dim tbl As DataTable = Nothing

            If Me.Container.Dataset.Tables.Contains("MTG_ROOM_SCHEDULE_DETAIL") Then
                tbl = Me.Container.Dataset.Tables.Item("MTG_ROOM_SCHEDULE_DETAIL")
            End If

            If Not tbl Is Nothing Then
                Dim changedRows As DataTable = tbl.GetChanges
                If Not changedRows Is Nothing AndAlso changedRows.Rows.Count > 0 Then
                    ' The view is sorted by detail id and not filtered by product. The lowest-id
                    ' current row in the whole table decides the facility, and its PRODUCT_ID is
                    ' the row that gets updated.
                    Dim view As New DataView(tbl, "1=1", "MTG_ROOM_SCHEDULE_DETAIL_ID ASC", DataViewRowState.CurrentRows)
                    Dim masterCust As String = String.Empty
                    Dim subCust As Integer = 0
                    Dim lngProductId As Long = Me.ProductId

                    If Not view Is Nothing AndAlso view.Count > 0 Then
                        masterCust = CType(view(0)("FACILITY_MAST_CUST"), String)
                        subCust = CType(view(0)("FACILITY_SUB_CUST"), Int32)
                        lngProductId = CLng(view(0)("PRODUCT_ID"))
                    End If

                    ' No request is made when the session already has that facility.
                    If Not StringsEqual(Me.FacilityMasterCustomer, masterCust) OrElse
                        subCust <> Me.FacilitySubCustomer Then
                        request = New CALNENIX.DataAccess.UpdateRequest
                        CType(request, CALNENIX.DataAccess.UpdateRequest).TableName = "MTG_PRODUCT"
                        CType(request, CALNENIX.DataAccess.UpdateRequest).AddColumn("FACILITY_MAST_CUST", masterCust, True)
                        CType(request, CALNENIX.DataAccess.UpdateRequest).AddColumn("FACILITY_SUB_CUST", CStr(subCust))
                        CType(request, CALNENIX.DataAccess.UpdateRequest).AddColumn("MODOPER", [Global].App.Context.UserId, True)
                        CType(request, CALNENIX.DataAccess.UpdateRequest).AddColumn("MODDATE", "GETDATE()")
                        CType(request, CALNENIX.DataAccess.UpdateRequest).AddCondition(String.Format("PRODUCT_ID = {0}", lngProductId))
                    End If
                End If

            End If
        End If

        Return request
    End Function

#End Region

#Region "GetUpdates Override"

    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet


        ' Base commands come first, and the statements below are appended after them.
        Dim objRequests As CALNENIX.Interfaces.IRequestSet = MyBase.GetCommands()

        If Not Me.IsNewObjectFlag AndAlso
            Not Me.ProductInfo Is Nothing AndAlso
            Me.ProductInfo.IsParentProduct Then
            If IsPropertyValueChanged("EnforceInventoryFlag") OrElse IsPropertyValueChanged("EnforceMasterBlockFlag") Then
                objRequests.Add(UpdateEnforceMasterBlockandInventoryFlag())
            End If
        End If

        If Not Me.IsNewObjectFlag AndAlso
            Not Me.ProductInfo Is Nothing AndAlso
            Me.ProductInfo.IsParentProduct Then

            'Bug ID:MOT-1810,Fix related to FacilityMasterCustomer update.
            If GetOriginalPropertyValue("FacilityMasterCustomer") Is Nothing AndAlso FacilityMasterCustomer.Length > 0 Then
                objRequests.Add(New CALNENIX.DataAccess.SimpleRequest("PrimaryFacilityUpdate", String.Format("UPDATE  M SET FACILITY_MAST_CUST ='{0}',FACILITY_SUB_CUST={1},MODDATE=GETDATE(),MODOPER ='{2}' FROM MTG_PRODUCT M INNER JOIN PRODUCT P ON  M.PRODUCT_ID =P.PRODUCT_ID where M.PARENT_PRODUCT_ID ={3} and P.PRODUCT_TYPE_CODE ='S'", EscapeSqlLiteral(FacilityMasterCustomer), FacilitySubCustomer, EscapeSqlLiteral([Global].App.Context.UserId), ProductId)))
            End If

            'To Update LastRefundDate of all session with previous LastRefundDate of the parent
            'when LastRefundDate of Parent product is updated in composite
            'If existing and updated LastRefundDate are equal then
            'Sessions LastRefundDate(BR-20608), only those session which has old refund date assigned will get updated.(BR-20976)
            'LastRefundDate will not be updtate on confirmation of KO box.(Not merging with LastRegistrationDate)
            If Not Me.IsNewObjectFlag AndAlso StringsEqual(Me.ProductInfo.ProductTypeCodeString, "M") Then
                Dim s As String
                Dim sOldDate As Date = CDate(GetOriginalPropertyValue("LastRefundDate")).Date
                ' When the parent's refund date changes, only sessions still holding the old date
                ' receive the new one. Sessions with a date of their own keep it.
                If sOldDate <> LastRefundDate.Date AndAlso
                    Me.ProductInfo.SubProducts.Count > 1 Then
                    If Me.ProductInfo.SubProducts.Cast(Of CALNENIX.API.ProductInfo.IProduct).Where(
                        Function(o As CALNENIX.API.ProductInfo.IProduct)
                            If o.SubsystemString = "MTG" AndAlso Not o.MeetingProduct.ProductId = Me.ProductId AndAlso o.MeetingProduct.LastRefundDate.Date = sOldDate Then
                                Return True
                            End If
                            Return False
                        End Function).Count > 0 Then
                        s = CALNENIX.Common.Functions.InvariantDateFormat(sOldDate)
                        objRequests.Add(New CALNENIX.DataAccess.SimpleRequest("LastRefundDateUpdate", String.Format("UPDATE  M SET LAST_REFUND_DATE ='{0}',MODDATE=GETDATE(),MODOPER ='{1}' FROM MTG_PRODUCT M where M.PRODUCT_ID<>{2} and M.PARENT_PRODUCT_ID ={2} and M.LAST_REFUND_DATE = '{3}'", CALNENIX.Common.Functions.InvariantDateFormat(LastRefundDate), EscapeSqlLiteral([Global].App.Context.UserId), ProductId, s)))
                    End If
                End If
            End If
        End If
        ' Manage Facility related request
        Dim req As CALNENIX.Interfaces.IRequest = Me.GetCommandForPrimaryFacility

        If Not req Is Nothing Then objRequests.Add(req)

        Return objRequests
    End Function

#End Region

#Region "RoomDataSource property to fetch different room datasource based on master customer"
    ''' <summary>
    '''Sets the datasource of list based on room_eligibile flag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Dim _RoomDataSource As API.Core.Code = Nothing

    ' Determines if the FacilityRoom property has changed or FacilityMasterCustomerID or FacilitySubCustomerID
    Private _IsFacilityChanged As Boolean = True
    Public Overrides ReadOnly Property RoomDataSource As API.Core.ICodeList
        Get
            If _IsFacilityChanged Then 'Room datasource needs to be refreshed only when the FacilityMasterCustomer or FacilitySubCustomer is changed in the bussiness object
                _IsFacilityChanged = False
                ' Sessions under master block choose from the parent's room inventory, keyed by
                ' ParentProductID. Everything else chooses from the facility's rooms, and with no
                ' facility the lookup is empty.
                If FacilityMasterCustomer.Length > 0 AndAlso EnforceMasterBlockFlag AndAlso StringsEqual(Me.ProductInfo.ProductTypeCodeString, "S") Then
                    _RoomDataSource = New CALNENIX.API.Core.FacilityRoomInventoryLookup(Nothing, "", FacilityMasterCustomer, FacilitySubCustomer, ParentProductID)
                ElseIf FacilityMasterCustomer.Length > 0 Then
                    _RoomDataSource = New CALNENIX.API.Core.FacilityRoomLookup(Nothing, "", FacilityMasterCustomer, FacilitySubCustomer)
                Else
                    _RoomDataSource = New CALNENIX.API.Core.FacilityRoomLookup(Nothing, "", "", 0)
                End If
            End If

            If Not _RoomDataSource Is Nothing Then
                Return _RoomDataSource.List
            Else
                Return Nothing
            End If
        End Get

    End Property

#End Region

#Region "ConfigDataSource property to fetch different ConfigDataSource based on master customer"

    Dim _ConfigDataSource As API.Core.Code = Nothing

    Public Overrides ReadOnly Property ConfigDataSource As API.Core.ICodeList
        Get
            If _CanRefillConfigSource Then
                _CanRefillConfigSource = False ' turn it off so that we don't keep filling unnecessarily
                ' Configurations are listed only when both a facility and a room are set.
                If FacilityMasterCustomer.Length > 0 AndAlso FacilityRoom.Length > 0 Then
                    _ConfigDataSource = New CALNENIX.API.Core.FacilityRoomConfigurationLookup(Nothing, "", FacilityMasterCustomer, FacilitySubCustomer, FacilityRoom)
                Else
                    _ConfigDataSource = New CALNENIX.API.Core.FacilityRoomConfigurationLookup(Nothing, "", "", 0, "")
                End If
            End If

            If Not _ConfigDataSource Is Nothing Then
                Return _ConfigDataSource.List
            Else
                Return Nothing
            End If
        End Get

    End Property

#End Region

#Region "EnablePrimaryRoomAndConfigration property is used to check target control should be enabled in ChangeEnforceMasterBlock PopUp"
    ''' <summary>
    ''' EnablePrimaryRoomAndConfigration property is used to check target control should be enabled or not in ChangeEnforceMasterBlock PopUp
    ''' </summary>
    Public Overrides ReadOnly Property EnablePrimaryRoomAndConfigration As Boolean
        Get
            Dim objProduct As CALNENIX.API.ProductInfo.IProduct = Nothing

            If Not ParentObject Is Nothing AndAlso TypeOf (ParentObject) Is CALNENIX.API.ProductInfo.IProduct Then
                objProduct = DirectCast(ParentObject, CALNENIX.API.ProductInfo.IProduct)
            Else
                objProduct = ProductInfo
            End If

            Dim Result As Boolean
            ' True only for MTG products of type M or COURSE that have master block on.
            Result = objProduct.IsMTGProduct AndAlso
               StringInArr(objProduct.ProductTypeCodeString, "M", "COURSE") AndAlso
               EnforceMasterBlockFlag
            Return Result
        End Get

    End Property
#End Region
#Region "Update Primary Facility method"
    'This method is used to update FacilityMasterCustomer and FacilitySubCustomer.
    'If FacilityMasterCustomer and FacilitySubCustomer is not null then will not update it. since user can choose to update it manually.
    'To Update FacilityMasterCustomer and FacilitySubCustomer  with firstly created RoomScheduleMaster FacilityMasterCustomer,FacilitySubCustomer if primaryFacility is not exists.
    'For enorceBlockMasterFlag true case, we look for first created RoomScheduleDetail FacilityMasterCustomer, FacilitySubCustomer if PrimaryFacility not exists.
    Public Overrides Sub UpdatePrimaryFacility()
        If EnforceMasterBlockFlag = False Then
            ' Without master block, the first schedule master's facility becomes the primary one.
            ' With no schedule masters, the facility is cleared.
            If RoomScheduleMasters.Count > 0 Then
                If FacilityMasterCustomer <> RoomScheduleMasters(0).FacilityMasterCustomer OrElse FacilitySubCustomer <> RoomScheduleMasters(0).FacilitySubCustomer Then
                    MyBase.FacilityMasterCustomer = RoomScheduleMasters(0).FacilityMasterCustomer
                    MyBase.FacilitySubCustomer = RoomScheduleMasters(0).FacilitySubCustomer
                End If
            Else
                MyBase.FacilityMasterCustomer = ""
                MyBase.FacilitySubCustomer = 0
            End If
        Else
            Dim roomScheduleCollection As New SortedList
            For Each ProductLocation As IMeetingProductLocation In ParentProductLocations
                For Each ScheduleMaster As IMeetingRoomScheduleMaster In ProductLocation.RoomScheduleMasters
                    For Each roomScheduleDetail As IMeetingRoomScheduleDetail In ScheduleMaster.FacilityScheduleDetails
                        ' Deleted details are skipped. SortedList orders the rest by detail id, so
                        ' GetByIndex(0) is the lowest id. SortedList.Add throws ArgumentException
                        ' when two details share an id.
                        If roomScheduleDetail.ObjectState = BusinessObjectState.Create OrElse roomScheduleDetail.ObjectState = BusinessObjectState.Dirty OrElse roomScheduleDetail.ObjectState = BusinessObjectState.Clean Then
                            roomScheduleCollection.Add(roomScheduleDetail.MeetingRoomScheduleDetailId, roomScheduleDetail)
                        End If
                    Next
                Next
            Next

            If roomScheduleCollection.Count > 0 Then
                Dim roomScheduleDetail As IMeetingRoomScheduleDetail = CType(roomScheduleCollection.GetByIndex(0), IMeetingRoomScheduleDetail)
                If FacilityMasterCustomer <> roomScheduleDetail.FacilityMasterCustomer OrElse FacilitySubCustomer <> roomScheduleDetail.FacilitySubCustomer Then
                    MyBase.FacilityMasterCustomer = roomScheduleDetail.FacilityMasterCustomer
                    MyBase.FacilitySubCustomer = roomScheduleDetail.FacilitySubCustomer
                End If
            Else
                MyBase.FacilityMasterCustomer = ""
                MyBase.FacilitySubCustomer = 0
            End If
        End If
    End Sub

#End Region
End Class
End Namespace

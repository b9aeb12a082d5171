Imports System.Runtime.Serialization
Imports MeetingRoomScheduleMasters_Gen = CALNENIX.API.Generated.MeetingInfo.MeetingRoomScheduleMasters
Imports System.Collections.ObjectModel
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.Text

Namespace MeetingInfo

    ''' <summary>
    ''' This class has been added to fetch extra requirements required at meeting product level
    ''' </summary>
    <Serializable()>
    Public Class MeetingRoomScheduleMasters
        Inherits MeetingRoomScheduleMasters_Gen

        'It has been added so all calls to CoreProductInfo at meeting product level shares this data table object
        Private _ProductInfoList As DataTable = Nothing

#Region " Constructors "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Public Methods- Override"

        ''' <summary>
        ''' This has been overrided for Meeting Product level code only
        ''' Load only entries between current time and latest time stamp of ICustomerFacility collection in session. 
        ''' (Hence product member-level instance of the collection will only be loaded with new entries added since latest 
        ''' time within the session.
        ''' </summary>
        Public Overrides Sub Fill()
            If Me.ParentObject IsNot Nothing AndAlso
                    TypeOf (Me.ParentObject) Is API.CustomerInfo.ICustomerFacility Then

                Dim oICustomerFacility As API.CustomerInfo.ICustomerFacility = CType(Me.ParentObject, API.CustomerInfo.ICustomerFacility)

                Dim fromDate As DateTime = oICustomerFacility.ScheduleDataFetchedFromDate
                Dim tillDate As DateTime = oICustomerFacility.ScheduleDataFetchedTillDate

                Dim roomList As List(Of String) = oICustomerFacility.ScheduleRoomsList

                ' A MinValue fromDate or an inverted range falls back to the unfiltered base Fill.
                If (Not fromDate = DateTime.MinValue) And (fromDate <= tillDate) Then

                    'No cap for filtering dates for meeting product level, as we need room bookings of other sub product
                    Dim filterString As String = "START_DATE>='{0}' AND START_DATE<'{1}' AND FACILITY_MAST_CUST='{2}' AND FACILITY_SUB_CUST= {3} "

                    ' The upper bound is the day after tillDate, exclusive, so bookings that start
                    ' at any time on tillDate are included. For example, from the 1st till the 3rd
                    ' gives START_DATE >= 1st and < 4th 00:00. Single quotes are doubled so names
                    ' containing them stay inside the SQL literal.
                    Dim selectionCriteria As String =
                        String.Format(filterString, InvariantDateFormat(fromDate), InvariantDateFormat(tillDate.AddDays(1)),
                        If(oICustomerFacility.FacilityMasterCustomer, "").Replace("'", "''"), oICustomerFacility.FacilitySubCustomer)

                    ' The room filter is only added when rooms are listed. A missing or empty list
                    ' loads every room of the facility.
                    If roomList IsNot Nothing AndAlso roomList.Count > 0 Then
                        selectionCriteria = $"{selectionCriteria} AND FACILITY_ROOM_ID in ( '{String.Join("', '", roomList.Select(Function(room) If(room, "").Replace("'", "''")))}' ) "
                    End If

                    Dim filter As IFilterItem = New FilterItem(selectionCriteria)

                    'fill object values from datatable filtered by date range
                    MyBase.Fill(True, filter, True, False)

                Else
                    MyBase.Fill()
                End If

            Else

                MyBase.Fill()
            End If
        End Sub

        ''' <summary>
        ''' Used for meeting level
        ''' </summary>
        Public Overrides Property ProductInfoList As DataTable
            Set(value As DataTable)
                _ProductInfoList = value
            End Set
            Get
                ' Fetched once and cached for all later reads. The setter replaces the cache. When
                ' the parent is not an ICustomerFacility, whatever was set is returned, possibly
                ' Nothing.
                If _ProductInfoList Is Nothing AndAlso Me.ParentObject IsNot Nothing AndAlso
                        TypeOf (Me.ParentObject) Is API.CustomerInfo.ICustomerFacility Then

                    'call get product info list to fill deal with booked rooms for the given date range
                    _ProductInfoList = GetProductInfoList.Tables("ProductInfo")
                    ' Keying on the first column (ProductId) lets callers look up rows by product
                    ' id with Rows.Find.
                    _ProductInfoList.PrimaryKey = {_ProductInfoList.Columns(0)}
                End If

                Return _ProductInfoList
            End Get
        End Property

        ''' <summary>
        ''' Builds the conflict validation issue from the conflicts returned by the database
        ''' </summary>
        Private Sub BuildConflictValidationIssue(ByVal oReturnList As DataSet)
            Dim message As StringBuilder = Nothing

            ' Only called when the first table has rows, so message is always created before use.
            ' Column 2 names the conflicting entry, and columns 3 and 4 give the range it
            ' overlaps.
            For index As Integer = 0 To oReturnList.Tables(0).Rows.Count - 1
                If message Is Nothing Then
                    message = New StringBuilder
                    message.AppendLine("Your room reservation(s) conflict with previous reservation(s).  Overlapping reservations are not allowed.  Please resolve the conflict(s) shown below so that your reservation(s) can be saved:")
                End If
                message.AppendLine()
                message.Append("   - " & oReturnList.Tables(0).Rows(index)(2) _
                               & " conflicts with another reservation between: " _
                               & oReturnList.Tables(0).Rows(index)(3) _
                               & " and " _
                               & oReturnList.Tables(0).Rows(index)(4))
                message.AppendLine()
            Next

            ConflictExistsIssue.Assert(True, Me, message.ToString())
        End Sub

        ''' <summary>
        ''' Break records at each time midnight between start date and end dates given at meeting product level 
        ''' for the record ends next day or later
        ''' </summary>
        Private Sub AddFacilityRooms()

            Dim createNewRecord As Boolean

            ' The count is taken before the loop, so per-day records added here are not split
            ' again.
            Dim objectCount As Integer = MyBase.Count

            For i As Integer = 0 To objectCount - 1


                Dim oMeetingRoomScheduleMaster As IMeetingRoomScheduleMaster = MyBase.Item(i)


                ' Only newly added records that span more than one calendar day, end no earlier in
                ' the day than they start, and belong to a meeting product are split.
                If oMeetingRoomScheduleMaster.ObjectState = BusinessObjectState.Added Then
                    'means record has been added for a new date range from master block page. 

                    If oMeetingRoomScheduleMaster.StartDate.Date <> oMeetingRoomScheduleMaster.EndDate.Date _
                        AndAlso oMeetingRoomScheduleMaster.EndDate.TimeOfDay >= oMeetingRoomScheduleMaster.StartDate.TimeOfDay _
                        AndAlso oMeetingRoomScheduleMaster.ProductInfo IsNot Nothing AndAlso oMeetingRoomScheduleMaster.ProductInfo.IsMTGProduct Then

                        'This code will run only if customer wants to copy entire meeting/trade show record at meeting product level. 

                        Dim fromDateTime As DateTime = oMeetingRoomScheduleMaster.StartDate
                        ' toDateTime is the next day at the original end time. For example, 26th
                        ' 09:00 to 28th 17:00 gives toDateTime 27th 17:00. The loop then adds 27th
                        ' 09:00–17:00 and 28th 09:00–17:00, and stops at 29th 17:00. The original
                        ' is cut back to 26th 09:00–17:00 below.
                        Dim toDateTime As DateTime = Convert.ToDateTime(fromDateTime.Date.AddDays(1).ToShortDateString & " " & MyBase.Item(i).EndDate.ToLongTimeString)

                        'Loop Should break once record has been added (if end date is 28 then each record would be added for 26, 27 and finally for 28
                        Do While toDateTime <= oMeetingRoomScheduleMaster.EndDate

                            fromDateTime = Convert.ToDateTime(toDateTime.ToShortDateString & " " & MyBase.Item(i).StartDate.ToLongTimeString)


                            Dim newMeetingRoomScheduleMaster As IMeetingRoomScheduleMaster = MyBase.AddNew()
                            createNewRecord = True

                            'Attach all tabs-only that are directly needed
                            newMeetingRoomScheduleMaster.FacilityMasterCustomer = oMeetingRoomScheduleMaster.FacilityMasterCustomer
                            newMeetingRoomScheduleMaster.FacilitySubCustomer = oMeetingRoomScheduleMaster.FacilitySubCustomer

                            newMeetingRoomScheduleMaster.ProductId = oMeetingRoomScheduleMaster.ProductId
                            newMeetingRoomScheduleMaster.FacilityRoomID.Code = oMeetingRoomScheduleMaster.FacilityRoomIDString

                            newMeetingRoomScheduleMaster.StartDate = fromDateTime
                            ' Each per-day record keeps the original start and end times of day on
                            ' its own date.
                            newMeetingRoomScheduleMaster.EndDate = Convert.ToDateTime(fromDateTime.ToShortDateString & " " & oMeetingRoomScheduleMaster.EndDate.ToLongTimeString)

                            newMeetingRoomScheduleMaster.Description = oMeetingRoomScheduleMaster.Description

                            newMeetingRoomScheduleMaster.ConfigurationCode.Code = oMeetingRoomScheduleMaster.ConfigurationCodeString

                            newMeetingRoomScheduleMaster.SetupTime = oMeetingRoomScheduleMaster.SetupTime
                            newMeetingRoomScheduleMaster.BreakdownTime = oMeetingRoomScheduleMaster.BreakdownTime

                            toDateTime = Convert.ToDateTime(fromDateTime.Date.AddDays(1).ToShortDateString & " " & oMeetingRoomScheduleMaster.EndDate.ToLongTimeString)


                        Loop

                        ' Runs after the loop, because the loop reads the original EndDate as its
                        ' stop condition.
                        oMeetingRoomScheduleMaster.EndDate = Convert.ToDateTime(oMeetingRoomScheduleMaster.StartDate.ToShortDateString & " " & oMeetingRoomScheduleMaster.EndDate.ToLongTimeString)

                    End If

                End If
            Next


        End Sub

        ''' <summary>
        ''' This has been overrided to allow Break record for meeting date range at meeting product level
        ''' </summary>
        Protected Overrides Function Validate() As Boolean

            'this pass empty string so no issue added by default
            ConflictExistsIssue.Assert(False, Me, "")

            ' Splitting runs only after base validation passes. It also runs before the conflict
            ' check, so every per-day record is checked individually.
            Dim isValid As Boolean = MyBase.Validate()

            If isValid Then

                'need to take care of break calendar days if record ends next day or so
                AddFacilityRooms()

                'validate all new and changed records for conflicts with other reservations
                isValid = Me.ValidateRoomConflicts()

            End If

            Return isValid

        End Function

        Public Overrides Function ValidateRoomConflicts() As Boolean
            'this code is added only for Meeting Product level
            Dim isSuccess As Boolean
            Dim ChangedInfoList As New SortedList
            Dim sb As New StringBuilder

            isSuccess = True

            'this pass empty string so no issue added by default
            ConflictExistsIssue.Assert(False, Me, "")

            For Each oMeetingRoomScheduleMaster As IMeetingRoomScheduleMaster In Me

                ' Covers modified records, and added records whose ScheduleSourceCode is not
                ' "MTG".
                If oMeetingRoomScheduleMaster.ObjectState = BusinessObjectState.Modified _
                    OrElse (oMeetingRoomScheduleMaster.ObjectState = BusinessObjectState.Added AndAlso
                    Not Common.Utilities.StringsEqual(oMeetingRoomScheduleMaster.ScheduleSourceCode, "MTG")) Then

                    Dim effectiveStartDate As String = InvariantDateFormat(oMeetingRoomScheduleMaster.EffectiveStartDate)
                    Dim effEndDate As String = InvariantDateFormat(oMeetingRoomScheduleMaster.EffectiveEndDate)

                    ' Encoded as "master customer,room,start,end,deleted flag".
                    ' ValidateConflictsForChangedList splits this on commas in the same order. N
                    ' marks a live record.
                    sb.Append(oMeetingRoomScheduleMaster.FacilityMasterCustomer & "," _
                               & oMeetingRoomScheduleMaster.FacilityRoomIDString & "," _
                               & effectiveStartDate & "," _
                               & effEndDate & "," _
                               & "N")
                    ' Keyed by schedule master id. SortedList.Add throws if the same id is added
                    ' twice.
                    ChangedInfoList.Add(oMeetingRoomScheduleMaster.MeetingRoomScheduleMasterId, sb.ToString())
                    sb.Replace(sb.ToString, "")
                End If
            Next

            'Check for deleted records. Get deleted Room Schedule Masters
            Dim deletedChangesRoomScheduleDt As DataTable = Me.Dataset.Tables("MTG_ROOM_SCHEDULE_MASTER").GetChanges(DataRowState.Deleted)

            If Not IsNothing(deletedChangesRoomScheduleDt) Then

                For index As Integer = 0 To deletedChangesRoomScheduleDt.Rows.Count - 1
                    ' Deleted rows send a fixed one-day range of today to tomorrow instead of
                    ' their own dates.
                    Dim effectiveStartDate As String = InvariantDateFormat(Date.Today) 'pass today date - no need that much large date range to fetch deleted records for spcecial event at meeting level
                    Dim effEndDate = InvariantDateFormat(Date.Today.AddDays(1)) 'pass tomorrow date
                    ' Deleted rows only expose their Original version; reading Current on a
                    ' deleted DataRow throws. Y marks the entry as deleted.
                    sb.Append(deletedChangesRoomScheduleDt.Rows(index).Item("FACILITY_MAST_CUST", DataRowVersion.Original) & "," _
                              & deletedChangesRoomScheduleDt.Rows(index).Item("FACILITY_ROOM_ID", DataRowVersion.Original) & "," _
                              & effectiveStartDate & "," _
                              & effEndDate & "," _
                              & "Y")
                    Dim key As Long = CLng(deletedChangesRoomScheduleDt.Rows(index).Item("MTG_ROOM_SCHEDULE_MASTER_ID", DataRowVersion.Original))
                    ' An id already queued as modified keeps that entry, and the deleted row is
                    ' not added for it.
                    If ChangedInfoList.ContainsKey(key) = False Then
                        ChangedInfoList.Add(key, sb.ToString())
                    End If
                    sb.Replace(sb.ToString, "")
                Next

            End If

            If (ChangedInfoList.Count > 0) Then
                Dim RtnList = ValidateConflictsForChangedList(ChangedInfoList)

                If RtnList.Tables(0).Rows.Count > 0 Then
                    BuildConflictValidationIssue(RtnList)
                End If
                ' for infoIssues isSuccess will always be true
                isSuccess = (RtnList.Tables(0).Rows.Count = 0)

            End If

            Return isSuccess
        End Function

        ''' <summary>
        ''' Adjust parent object product weights when a scheduled date is deleted. If the parent object has already been 
        ''' set to delete then ignore the weights.
        ''' </summary>
        ''' <param name="index"></param>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)


            ' Unsaved records are removed without touching the parent meeting product.
            If Me(index).IsNewObjectFlag Then
                'we do not want to run below code for unsaved record
                MyBase.RemoveItem(index)

            Else

                'fix M1-9126
                Dim oMeetingProduct As IMeetingProduct = Nothing
                ' The parent is captured before the removal and used afterwards.
                If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IMeetingProduct Then
                    oMeetingProduct = DirectCast(Me.ParentObject, IMeetingProduct)
                End If

                MyBase.RemoveItem(index)

                'P1-2923 issue at meeting product level, master block should be refetched to enable master block selection panel
                If oMeetingProduct IsNot Nothing AndAlso oMeetingProduct.EnforceMasterBlockFlag = False Then

                    oMeetingProduct.UpdatePrimaryFacility()
                End If

            End If

        End Sub


#End Region


#Region "Private Methods"

        Private Function ValidateConflictsForChangedList(ByVal ChangedInfoList As SortedList) As DataSet
            Dim changedList As StringBuilder = New StringBuilder
            Dim request As StringBuilder = New StringBuilder
            Dim InfoArray() As String
            Dim response As Interfaces.IResultSet = Nothing

            With request
                ' The batch runs through sp_executesql, so each value sits inside a string literal
                ' nested in the outer N'...' literal. Quotes are therefore doubled twice: O'Brien
                ' becomes O''''Brien in the outer text and O''Brien in the inner batch. ''' around
                ' each value is the inner literal's quote.
                .Append("sp_executesql N'declare @DataTable ChangedScehduleTable;")
                .Append("insert into @DataTable values")
                For index As Integer = 0 To ChangedInfoList.Count - 1
                    .Append("(")
                    ' Each tuple is (id,'master customer','room','start','end','flag'), in the
                    ' field order built by ValidateRoomConflicts.
                    .Append(CLng(ChangedInfoList.GetKey(index)))
                    .Append(",''")
                    InfoArray = (CStr(ChangedInfoList.GetByIndex(index))).Split(",")
                    .Append(InfoArray(0).Replace("'", "''''"))
                    .Append("'',''")
                    .Append(InfoArray(1).Replace("'", "''''"))
                    .Append("'',''")
                    .Append(InfoArray(2).Replace("'", "''''"))
                    .Append("'',''")
                    .Append(InfoArray(3).Replace("'", "''''"))
                    .Append("'',''")
                    .Append(InfoArray(4).Replace("'", "''''"))
                    .Append("'')")
                    ' The comma is omitted after the last tuple so the VALUES list stays valid.
                    If index < ChangedInfoList.Count - 1 Then
                        .Append(",")
                    End If
                    InfoArray.Initialize()
                Next
                .Append(";select * from dbo.udf_CheckScheduleConflicts(@DataTable)'")
            End With

            Dim req = New DataAccess.SimpleRequest("CONFLICTINFO", request.ToString(), Nothing)
            response = Global.App.GetData(req)

            Return response.Unpack()

        End Function


        Private Function GetProductInfoList() As DataSet

            'fetches all meeting products which are added with facility booking. used to fetch dummy billing and pricingd
            'This query is a different version of what used at M1 Mono frame

            Dim response As Interfaces.IResultSet = Nothing
            Dim query As New StringBuilder
            ' Assumes the parent is an ICustomerFacility. The only caller checks this first.
            Dim FacilityMasterCustomer As String = CStr(CType(Me.ParentObject, API.CustomerInfo.ICustomerFacility).FacilityMasterCustomer)
            Dim FacilitySubCustomer As Integer = CInt(CType(Me.ParentObject, API.CustomerInfo.ICustomerFacility).FacilitySubCustomer)


            With query

                ' ParentProductShortName is filled only for product type 'S', and is empty
                ' otherwise.
                .Append(" SELECT  MP.PRODUCT_ID As ProductId, P.PRODUCT_TYPE_CODE As ProductTypeCode, P.SHORT_NAME As ProductShortName, ( CASE WHEN P.PRODUCT_TYPE_CODE = 'S' THEN PP.SHORT_NAME ELSE '' END ) As ParentProductShortName ")
                .Append(" FROM    MTG_PRODUCT MP ")
                .Append("         INNER JOIN PRODUCT P ON P.PRODUCT_ID = MP.PRODUCT_ID ")
                ' The inner join on the parent product leaves out any meeting product without a
                ' matching parent row.
                .Append("         INNER JOIN PRODUCT PP ON PP.PRODUCT_ID = MP.PARENT_PRODUCT_ID ")
                ' Lists every product with a booking at this facility, with no date limit.
                .Append(" WHERE   MP.PRODUCT_ID IN  ( SELECT DISTINCT PRODUCT_ID FROM   MTG_ROOM_SCHEDULE_MASTER ")
                .AppendFormat("                       WHERE  FACILITY_MAST_CUST = '{0}' AND FACILITY_SUB_CUST = {1} ) ", If(FacilityMasterCustomer, "").Replace("'", "''"), FacilitySubCustomer)

            End With

            Dim req = New DataAccess.SimpleRequest("ProductInfo", query.ToString(), Nothing)

            response = Global.App.GetData(req)

            Return response.Unpack()
        End Function
#End Region


    End Class

End Namespace

' Extends the generated meeting room schedule detail record with cost lookup, validation and
' room-conflict checks. Setting StartDate or ConfigurationCode calls DefaultCost, which reads
' CostInfo. CostInfo fills a MeetingRoomCosts collection filtered by facility, room, configuration
' and start date, and yields the most recent effective cost. Validate runs the product, facility
' room and date checks, then IsRoomAssignmentValid, which fills the other schedule details for the
' same room and adds a RoomAlreadyBlockedIssue when they overlap. Validate removes that issue
' again when no overlap is found.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
    ''' <summary>
    ''' Represents a single MeetingRoomScheduleDetail record.
    ''' </summary>
    <Serializable()>
    Partial Public Class MeetingRoomScheduleDetail
        Inherits Generated.MeetingInfo.MeetingRoomScheduleDetail

        ''' <summary>
        ''' Cost record compared against the current facility, room, configuration and start date;
        ''' CostInfo sets it to Nothing when any required key is blank.
        ''' </summary>
        Private _MeetingRoomCost As IMeetingRoomCost
        ''' <summary>
        ''' Start date recorded by CostInfo when a lookup returns no cost rows; it is compared
        ''' against the cached record's EffectiveBeginDate.
        ''' </summary>
        Private _StartDateUsed As Date

#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor; it passes the serialized data to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetail" /> class.
        ''' </summary>
        ''' <param name="Container">The business collection that will act as this record's container and group all records of this type together.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetail" /> class.
        ''' </summary>
        ''' <param name="Container">The eclipse enterprise collection that will act as this record's container and group all records of this type together.</param>
        ''' <param name="Row">The data row to initialize the values of this record with when the record is added.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Copies the looked-up cost into Cost only when the record is dsValid and CostInfo finds a
        ''' cost; otherwise Cost is left unchanged. Because CostInfo may Fill a collection, each
        ''' call can query cost data.
        ''' </summary>
        Private Sub DefaultCost()
            'Code to default cost

            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.dsValid AndAlso CostInfo IsNot Nothing Then
                Cost = CostInfo.Cost
            End If
        End Sub

        Private Sub ValidateFacilityRoom()
            Dim RoomProductError = False
            Dim ConfigCodeError = False

            ' The room and configuration checks apply only when both the facility master customer
            ' and the room ID are filled in; otherwise both flags stay False.
            If FacilityMasterCustomer.Length > 0 AndAlso FacilityRoomIdString.Length > 0 Then
                If Room Is Nothing Then
                    RoomProductError = True
                End If
                ' A blank configuration code, or one with no capacity information, counts as a
                ' configuration error.
                If ConfigurationCodeString.Length <= 0 OrElse CapacityInfo Is Nothing Then
                    ConfigCodeError = True
                End If
            End If
            ' Both asserts run on every call, passing False as well as True.
            InvalidFacilityRoomIDIssue.Assert(RoomProductError, Me)
            InvalidConfigurationCodeIssue.Assert(ConfigCodeError, Me)
        End Sub

        Private Sub ValidateProduct()
            If Me.ProductInfo Is Nothing Then
                'Check for a product. Should not be null or blank
                InvalidProductCodeIssue.Assert(True, Me, "Invalid Product entered or Product is required for Meeting")
            Else
                ' A product passes only if IsMTGProduct is True, it is not a parent product and
                ' its product type code equals "S"; failing any one of these raises the issue with
                ' the product code in the message.
                If Not Me.ProductInfo.IsMTGProduct OrElse Me.ProductInfo.IsParentProduct OrElse (Not Common.Utilities.StringsEqual(Me.ProductInfo.ProductTypeCodeString, "S")) Then
                    InvalidProductCodeIssue.Assert(True, Me, Me.ProductInfo.ProductCode & "Is Not a valid product for Meeting Schudule Detail")
                Else
                    InvalidProductCodeIssue.Assert(False, Me, "")
                End If
            End If
        End Sub

        Private Sub ValidateStartAndEndDates()
            ' An unset EndDate (Date.MinValue) never raises the issue; otherwise a start of 10:00
            ' with an end of 09:00 raises it, while an equal start and end does not.
            StartAndEndDatesIssue.Assert(EndDate <> Date.MinValue AndAlso StartDate > EndDate, Me, "Start Date")
        End Sub
#End Region

#Region "Public Properties/Methods"

        ''' <summary>
        ''' Returns a string representation of the StartDate's time.
        ''' </summary>
        Public Overrides ReadOnly Property StartTime As String
            Get
                Return StartDate.ToShortTimeString
            End Get
        End Property
        ''' <summary>
        ''' Returns a string representation of the EndDate's time.
        ''' </summary>
        Public Overrides ReadOnly Property EndTime As String
            Get
                Return EndDate.ToShortTimeString
            End Get
        End Property
        ''' <summary>
        ''' Configuration Code
        ''' </summary>
        Public Overrides Property ConfigurationCode As Core.ICode
            Get
                Return MyBase.ConfigurationCode
            End Get
            Set(ByVal value As Core.ICode)
                MyBase.ConfigurationCode = value
                ' The configuration code is part of the cost lookup key, so the cost is
                ' re-defaulted right after it changes.
                DefaultCost()
            End Set
        End Property

        ''' <summary>
        ''' Cost Information
        ''' </summary>
        Public Overrides ReadOnly Property CostInfo As IMeetingRoomCost
            Get
                'Moved code from generated code to set Filters before calling Fill when Required columns are entered
                If FacilityMasterCustomer.Length > 0 AndAlso FacilityRoomIdString.Length > 0 AndAlso ConfigurationCodeString.Length > 0 AndAlso StartDate <> Date.MinValue Then
                    ' A new lookup runs only when there is no cached record or any key field
                    ' differs from it; EffectiveBeginDate is compared with _StartDateUsed, not
                    ' with StartDate.
                    If _MeetingRoomCost Is Nothing OrElse _MeetingRoomCost.FacilityMasterCustomer <> FacilityMasterCustomer OrElse Not _MeetingRoomCost.FacilitySubCustomer = FacilitySubCustomer OrElse _MeetingRoomCost.FacilityRoomId <> FacilityRoomIdString OrElse _MeetingRoomCost.ConfigurationCodeString <> ConfigurationCodeString OrElse Not _MeetingRoomCost.EffectiveBeginDate = _StartDateUsed Then

                        Dim MeetingRoomCosts As CALNENIX.API.MeetingInfo.IMeetingRoomCosts = GetCollection(CALNENIX.Enumerations.NamespaceEnum.MeetingInfo, "MeetingRoomCosts")

                        With MeetingRoomCosts
                            .Filter.Add(CALNENIX.API.MeetingInfo.MeetingRoomCostColumns.FacilityMasterCustomer, FacilityMasterCustomer)
                            .Filter.Add(CALNENIX.API.MeetingInfo.MeetingRoomCostColumns.FacilitySubCustomer, CStr(FacilitySubCustomer))
                            .Filter.Add(CALNENIX.API.MeetingInfo.MeetingRoomCostColumns.FacilityRoomId, FacilityRoomIdString)
                            .Filter.Add(CALNENIX.API.MeetingInfo.MeetingRoomCostColumns.ConfigurationCode, ConfigurationCodeString)
                            ' Only rates effective on or before the start day match; the date part
                            ' of StartDate is passed in invariant format.
                            .Filter.Add(CALNENIX.API.MeetingInfo.MeetingRoomCostColumns.EffectiveBeginDate, CALNENIX.Enumerations.QueryOperatorEnum.LessThanEqualTo, CALNENIX.Common.Functions.InvariantDateFormat(StartDate.Date))
                            .FillMode = CALNENIX.Enumerations.CollectionFillModeEnum.FillForEdit

                            .Fill()

                            ' The descending sort puts the latest effective rate first. For
                            ' example, rates effective on days 1 and 10 both match a start on day
                            ' 15, and the day-10 rate is returned.
                            If .Count > 1 Then
                                'Sort by EffectiveBeginDate in Descending order
                                .Sort(MeetingRoomCostColumns.EffectiveBeginDate, System.ComponentModel.ListSortDirection.Descending)
                            End If

                            ' A match is returned straight from the collection without being
                            ' stored in _MeetingRoomCost.
                            If .Count > 0 Then
                                'Return the first record i.e Latest EffectiveBeginDate record in collection
                                Return MeetingRoomCosts(0)
                            Else
                                ' When no rows are found, the start date is recorded and the
                                ' getter falls through to return the current _MeetingRoomCost.
                                _StartDateUsed = StartDate
                            End If
                        End With
                    End If
                Else
                    _MeetingRoomCost = Nothing
                End If

                Return _MeetingRoomCost
            End Get
        End Property

        ''' <summary>
        ''' Name of the Facility
        ''' </summary>
        Public Overrides ReadOnly Property FacilityLabelName As String
            Get
                ' Gives an empty string when there is no facility information.
                Dim strLabelName As String = ""
                If FacilityInfo IsNot Nothing Then
                    strLabelName = FacilityInfo.LabelName
                End If
                Return strLabelName
            End Get
        End Property

        ''' <summary>
        ''' Checks this schedule against the other stored schedules for the same facility and room,
        ''' widening each booking by its setup time before the start and its breakdown time after
        ''' the end.
        ''' </summary>
        Public Overrides ReadOnly Property IsRoomAssignmentValid As Boolean
            Get
                Dim ScheduleDetails As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails = GetCollection(CALNENIX.Enumerations.NamespaceEnum.MeetingInfo, "MeetingRoomScheduleDetails")
                With ScheduleDetails
                    Dim RoomSchedule As IMeetingRoomScheduleDetail
                    ' Records in the Delete state are treated as valid before any filter is added
                    ' or fill runs.
                    If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Delete Then
                        Return True
                    End If

                    .Filter.Add(MeetingRoomScheduleDetailColumns.FacilityMasterCustomer, FacilityMasterCustomer)
                    .Filter.Add(MeetingRoomScheduleDetailColumns.FacilitySubCustomer, CStr(FacilitySubCustomer))
                    .Filter.Add(MeetingRoomScheduleDetailColumns.FacilityRoomId, FacilityRoomIdString)
                    If Not IsNewObjectFlag Then ' PMT-26659 - False issue raised for broken schedules
                        .Filter.Add(MeetingRoomScheduleDetailColumns.MeetingRoomScheduleDetailId, CALNENIX.Enumerations.QueryOperatorEnum.NotEqualTo, CStr(MeetingRoomScheduleDetailId))
                    End If
                    .Fill()
                    If ScheduleDetails.Count = 0 Then Return True
                    For Each RoomSchedule In ScheduleDetails
                        ' The padded intervals overlap when each starts before the other ends. For
                        ' example, this meeting runs 9:00-10:00 with 15 minutes of breakdown, so
                        ' it ends at 10:15. Another runs 10:30-11:00 with 30 minutes of setup, so
                        ' it starts at 10:00. Since 10:15 > 10:00 and 9:00 is before 11:00, they
                        ' conflict.
                        If DateAdd(DateInterval.Minute, BreakdownTime, EndDate) > DateAdd(DateInterval.Minute, -RoomSchedule.SetupTime, RoomSchedule.StartDate) AndAlso
                            DateAdd(DateInterval.Minute, -SetupTime, StartDate) < DateAdd(DateInterval.Minute, RoomSchedule.BreakdownTime, RoomSchedule.EndDate) Then
                            Dim Issue As RoomAlreadyBlockedIssue
                            Dim Key As String = RoomAlreadyBlockedIssue.GetKey(Me)

                            ' At most one RoomAlreadyBlockedIssue is added per record, keyed by
                            ' GetKey; the first conflicting schedule supplies its product, room
                            ' and padded times.
                            If Not ValidationIssues.Contains(Key) Then
                                Issue = New RoomAlreadyBlockedIssue(Me)
                                Issue.ProductName = RoomSchedule.ProductInfo.ShortName
                                Issue.Room = RoomSchedule.FacilityRoomIdString
                                Issue.StartTime = CStr(DateAdd(DateInterval.Minute, -RoomSchedule.SetupTime, RoomSchedule.StartDate))
                                Issue.EndTime = CStr(DateAdd(DateInterval.Minute, RoomSchedule.BreakdownTime, RoomSchedule.EndDate))
                                Issue.IsRoomAlreadyBlocked = True
                                ValidationIssues.Add(Issue)
                            End If

                            ' Stops at the first conflict, so the remaining schedules are not
                            ' checked.
                            Return False
                        End If
                    Next
                    Return True
                End With
            End Get
        End Property

        ''' <summary>
        ''' Returns the capacity of the room and configuration
        ''' </summary>
        Public Overrides ReadOnly Property RoomCapacity As Long
            Get
                ' Nothing for a Decimal is zero, so a missing CapacityInfo gives a capacity of 0.
                Dim capacity As Decimal = Nothing
                If CapacityInfo IsNot Nothing Then
                    capacity = New Decimal(CapacityInfo.Capacity)
                End If

                ' Convert.ToInt64 rounds a Decimal to the nearest whole number, with ties going to
                ' the even number, so 12.5 becomes 12.
                Return Convert.ToInt64(capacity)
            End Get
        End Property
        ''' <summary>
        ''' Start Date
        ''' </summary>
        Public Overrides Property StartDate As Date
            Get
                Return MyBase.StartDate
            End Get
            Set(value As Date)
                MyBase.StartDate = value
                DefaultCost()
            End Set
        End Property


        ''' <summary>
        ''' Validates the business object, and loads the ValidationIssues collection.
        ''' </summary>
        Public Overrides Sub Validate()
            ' All checks are skipped for records in the dsDelete state.
            If Not ObjectState = Enumerations.BusinessObjectState.dsDelete Then
                ValidateProduct()
                ValidateFacilityRoom()
                ValidateStartAndEndDates()
                ' IsRoomAssignmentValid adds the blocked-room issue itself when a conflict exists;
                ' this branch removes an earlier issue once the conflict is gone.
                If Me.IsRoomAssignmentValid Then
                    Me.ValidationIssues.Remove(RoomAlreadyBlockedIssue.GetKey(Me))
                End If
            End If
        End Sub

        Public Overrides ReadOnly Property ProductShortName As String
            Get
                ' Returns Nothing, not an empty string, when there is no product.
                If Me.ProductInfo IsNot Nothing Then
                    Return Me.ProductInfo.ShortName
                End If
                Return Nothing
            End Get
        End Property
#End Region
    End Class
End Namespace

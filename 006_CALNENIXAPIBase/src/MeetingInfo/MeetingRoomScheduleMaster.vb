' Implements a meeting-room reservation business object that ties one room booking to a facility
' room, a product and, optionally, an order with its order lines. The schedule source code ("MTG",
' "FAC" or "ORD") carries most of the state: the product setter and BuildRow choose MTG or FAC,
' while CreateReservationOrder and LinkReservationToExistingOrder move to ORD. Validate can fall
' back to FAC, as can the ProductId setter. Order state is cached in private fields, and reading
' OrderMasters binds or creates the order as a side effect, so the order of property reads
' matters. Validate resets issues, normalises status, validates product and dates, then pushes
' schedule times onto food and option lines and checks room overlaps. The amount properties sum
' order-line values that carry this schedule's id.
Imports Milerel.DataServices.Common
Imports System.ComponentModel
Imports System.Collections
Imports System.Collections.Specialized

Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.Constants


Imports CALNENIX.API.Base.FacilityInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports System.Data
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Base.OrderInfo
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest

Namespace MeetingInfo
    <Serializable()> _
    Public Class MeetingRoomScheduleMaster
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRoomScheduleMaster

        Dim _IsRoomAssignmentValid As Boolean
        ''' <summary>
        ''' Cost record that CostInfo compares against the current facility, sub-customer, room,
        ''' configuration and _StartDateUsed to decide whether a new cost lookup is needed; CostInfo
        ''' sets it to Nothing when any of those inputs is missing.
        ''' </summary>
        Dim _MeetingRoomCost As IMeetingRoomCost
        'Used to store the date for which currently retrieved cost information is available.
        Private _StartDateUsed As DateTime

#Region "Private Fields"
        ''' <summary>
        ''' Set by AddScheduleDetail and both RemoveScheduleDetail overloads so that the next read
        ''' of AllScheduleDetails rebuilds its filtered list instead of returning the cached one.
        ''' </summary>
        Private _ForceFillScheduleDetail As Boolean
        Private _IsScheduleDetailsFilled As Boolean
        ''' <summary>
        ''' Lazily built by PaidOptionsList on first read once a product is set; nothing in this
        ''' class clears it afterwards, so it reflects the product present at that first read.
        ''' </summary>
        Private _PaidOptionList As ICodeList
        ''' <summary>
        ''' Lazily built by PaidFoodServicesList on first read once a product is set; like the
        ''' options list, it is not rebuilt later in this class.
        ''' </summary>
        Private _PaidFoodServicesList As ICodeList
        ''' <summary>
        ''' The ROOMRESERVATION order line for this schedule. It is set by NewOrder,
        ''' CreateReservationOrder, LinkReservationToExistingOrder or the lazy lookup in
        ''' OrderDetailReservation. It is cleared when the order or its lines are dropped.
        ''' </summary>
        Private _ReservationOrderDetail As IOrderDetail
        ''' <summary>
        ''' Order bound to this schedule, set by the OrderMasters getter or by linking. Validate's
        ''' ORD branch and IsRevenueRecognizedForDate read it directly, so they expect it to be
        ''' bound by then.
        ''' </summary>
        Private _OrderMaster As IOrderMaster
        Private _OrderDetailFoodServices As IOrderDetails
        Private _OrderOptionDetails As IOrderDetails
        ''' <summary>
        ''' Gate for the OrderMasters getter: only when this is True does reading OrderMasters with
        ''' no bound order call NewOrder and create an order. CreateReservationOrder and
        ''' LinkReservationToExistingOrder set it.
        ''' </summary>
        Private _IsRoomReservationOrder As Boolean
        Private _IsFoodServicesOrder As Boolean
        Private _IsOptionsOrder As Boolean
        ''' <summary>
        ''' Last paid-option line added by CreateOptionsOrderDetail; reset to Nothing when that line
        ''' is rejected as dirty.
        ''' </summary>
        Private _OrderOptionDetail As IOrderDetail
#End Region
        ''' <summary>
        ''' Deserialization constructor for the Serializable type; restoring the state is left to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Builds the object inside its collection from an existing data row, so loaded values come
        ''' from that row rather than from defaults.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Skipped for meeting schedules (MTG). Otherwise it clamps each food service line, each
        ''' option line and, when a product and an order exist, the option rows of FEES order lines
        ''' into this schedule's window through UpdateDates. Validate calls it only after product
        ''' and date checks raised no issue.
        ''' </summary>
        Private Sub PropogateDatesToFoodAndOptions()
            If Not StringsEqual(Me.ScheduleSourceCode, "MTG") Then
                For Each oFoodService As IFacilityRoomScheduleFood In Me.FoodServices
                    Me.UpdateDates(oFoodService, "StartDate", "EndDate")
                Next

                For Each oFacilityOption As IFacilityRoomScheduleOption In Me.Options
                    Me.UpdateDates(oFacilityOption, "OptionStartDate", "OptionEndDate")
                Next

                If Me.ProductId > 0 Then
                    If Me.OrderMasters.Count > 0 Then
                        ' Only the first order master's lines are visited; FEES lines of any other
                        ' loaded order are left untouched.
                        For Each oOrderDetail As IOrderDetail In Me.OrderMasters(0).Details
                            If StringsEqual(oOrderDetail.ProductTypeCodeString, "FEES") Then
                                For Each foOrderDetailOption As IFacilityOrderDetailOption In oOrderDetail.FacilityOrderDetailOptions
                                    Me.UpdateDates(foOrderDetailOption, "OptionBeginDate", "OptionEndDate")
                                Next
                            End If
                        Next
                    End If
                End If

            End If
        End Sub


        ''' <summary>
        ''' Rebuilds a child's begin and end values from this schedule and writes them back only
        ''' when something changed. The date part always comes from EffectiveStartDate and
        ''' EffectiveEndDate. The time part is the child's own time when it lies inside the
        ''' effective window, else the time of StartDate or EndDate. The two property names let the
        ''' same routine serve food services, options and order-line options.
        ''' </summary>
        Private Sub UpdateDates(ByVal oBusinessObject As IBusinessObject, ByVal BeginDatePropertyName As String, ByVal EndDatePropertyName As String)
            Dim objBuilder As New System.Text.StringBuilder
            Dim EndDateBuilder As New System.Text.StringBuilder
            Dim BeginHour As Integer
            Dim BeginMinute As Integer
            Dim EndHour As Integer
            Dim EndMinute As Integer

            Dim FoodServiceStartHour As Integer
            Dim FoodServiceStartMinute As Integer
            Dim FoodServiceEndHour As Integer
            Dim FoodServiceEndMinute As Integer

            Dim SetupHour As Integer
            Dim SetupMinute As Integer
            Dim BreakdownHour As Integer
            Dim BreakdownMinute As Integer

            Dim BeginDate As Date
            Dim EndDate As Date

            Dim bFoodServiceBeginDateChange As Boolean = False
            Dim bFoodServiceEndDateChange As Boolean = False
            Dim oBeginDateProperty As IPropertyInfo
            Dim oEndDateProperty As IPropertyInfo


            BeginDate = oBusinessObject.GetPropertyValue(BeginDatePropertyName)
            EndDate = oBusinessObject.GetPropertyValue(EndDatePropertyName)

            BeginHour = BeginDate.Hour
            BeginMinute = BeginDate.Minute

            EndHour = EndDate.Hour
            EndMinute = EndDate.Minute

            FoodServiceStartHour = Me.EffectiveStartDate.Hour
            FoodServiceStartMinute = Me.EffectiveStartDate.Minute

            FoodServiceEndHour = Me.EffectiveEndDate.Hour
            FoodServiceEndMinute = Me.EffectiveEndDate.Minute

            SetupHour = Me.StartDate.Hour
            SetupMinute = Me.StartDate.Minute

            BreakdownHour = Me.EndDate.Hour
            BreakdownMinute = Me.EndDate.Minute


            ' The date part is taken from the effective start and end, so a child on another day
            ' is moved onto the schedule's days once it is flagged as changed.
            objBuilder.Append(Me.EffectiveStartDate.ToShortDateString)
            EndDateBuilder.Append(Me.EffectiveEndDate.ToShortDateString)

            ' Comparing short date strings compares only the calendar day; a child starting on a
            ' different day than StartDate is rewritten even when its time is inside the window.
            If Not StringsEqual(Me.StartDate.ToShortDateString, BeginDate.ToShortDateString) Then
                bFoodServiceBeginDateChange = True
            End If

            If Not StringsEqual(Me.EndDate.ToShortDateString, EndDate.ToShortDateString) Then
                bFoodServiceEndDateChange = True
            End If

            ' Example with StartDate 10:00 and setup 30, giving an effective start of 9:30, and
            ' EndDate 12:00 with breakdown 15, giving an effective end of 12:15. A child beginning
            ' at 8:45 has hour 8 below 9, so it gets 10:00. A child at 9:15 has the same hour but
            ' 15 is below 30, so it also gets 10:00. A child at 11:40 keeps 11:40.
            If (BeginHour <> FoodServiceStartHour AndAlso (FoodServiceStartHour > BeginHour OrElse BeginHour > FoodServiceEndHour)) OrElse (BeginHour = FoodServiceStartHour AndAlso BeginMinute < FoodServiceStartMinute) Then
                ' Minutes are appended without padding, for example "10:0". CDate still parses
                ' this as a time, and the replacement is the StartDate time after setup, not the
                ' effective start time.
                objBuilder.Append(" " & SetupHour & ":" & SetupMinute)
                bFoodServiceBeginDateChange = True
            Else
                objBuilder.Append(" " & BeginHour & ":" & BeginMinute)
            End If


            ' Mirror of the begin check with the same example: an end at 12:30 has the same hour
            ' as the effective end of 12:15, but 30 is above 15, so it is replaced with the
            ' EndDate time 12:00; an end at 11:50 is kept.
            If (FoodServiceEndHour <> EndHour AndAlso (FoodServiceEndHour < EndHour OrElse EndHour < FoodServiceStartHour)) OrElse (EndHour = FoodServiceEndHour AndAlso EndMinute > FoodServiceEndMinute) Then
                EndDateBuilder.Append(" " & BreakdownHour & ":" & BreakdownMinute)
                bFoodServiceEndDateChange = True
            Else
                EndDateBuilder.Append(" " & EndHour & ":" & EndMinute)
            End If


            If bFoodServiceBeginDateChange Then
                oBeginDateProperty = oBusinessObject.Schema.Item(BeginDatePropertyName)
                ' The text is built with ToShortDateString and parsed back with CDate, both under
                ' the current culture, then stored in invariant form with FromInternal
                ' propagation.
                oBusinessObject.SetPropertyValue(oBeginDateProperty, InvariantDateFormat(CDate(objBuilder.ToString)), ValuePropogationFlags.FromInternal)
            End If

            If bFoodServiceEndDateChange Then
                oEndDateProperty = oBusinessObject.Schema.Item(EndDatePropertyName)
                oBusinessObject.SetPropertyValue(oEndDateProperty, InvariantDateFormat(CDate(EndDateBuilder.ToString)), ValuePropogationFlags.FromInternal)
            End If
        End Sub

        ''' <summary>
        ''' Creates an order only when the reservation-order flag is set, a product is chosen and a
        ''' bill customer exists; otherwise it returns Nothing and no order is created. It is called
        ''' only from the OrderMasters getter while no order is bound.
        ''' </summary>
        Private Function NewOrder() As IOrderMaster
            Dim oOrderMaster As IOrderMaster
            Dim oFood As IFacilityRoomScheduleFood
            Dim oOption As IFacilityRoomScheduleOption

            oOrderMaster = Nothing
            If Me._IsRoomReservationOrder AndAlso Me.ProductId > 0 AndAlso Me.BillMasterCustomerId.Length > 0 Then
                ' Uses MyBase.OrderMasters because the overridden getter would call NewOrder again
                ' while _OrderMaster is still Nothing.
                oOrderMaster = MyBase.OrderMasters.AddNew
                With oOrderMaster
                    ' The order number is copied back first so that AddOrderDetail's read of
                    ' Me.OrderMasters binds this new order, through the order-number branch of the
                    ' getter, instead of re-entering NewOrder.
                    Me.OrderNumber = .OrderNumber
                    .BillMasterCustomerId = Me.BillMasterCustomerId
                    .BillSubCustomerId = Me.BillSubCustomerId
                    ' Ship customer fields on the order are written only when they differ from the
                    ' bill customer.
                    If Me.BillMasterCustomerId <> Me.ShipMasterCustomerId Then
                        .ShipMasterCustomerId = Me.ShipMasterCustomerId
                        .ShipSubCustomerId = Me.ShipSubCustomerId
                    End If

                    Me._ReservationOrderDetail = Me.AddOrderDetail

                End With
            End If
            Return oOrderMaster
        End Function

        ''' <summary>
        ''' Adds the reservation line to the first order and stamps it with facility, product and
        ''' this schedule's id. It copies the line number back onto the schedule and picks the
        ''' source code. It then adds one option row, with quantity 1, for each facility product
        ''' option of this product.
        ''' </summary>
        Private Function AddOrderDetail() As IOrderDetail
            Dim oReservationOrderDetail As IOrderDetail
            Dim oFood As IFacilityRoomScheduleFood
            Dim oOption As IFacilityRoomScheduleOption
            Dim oProductOption As IFacilityProductOption

            oReservationOrderDetail = Me.OrderMasters(0).Details.AddNew
            With oReservationOrderDetail

                .FacilityId = Me.FacilityMasterCustomer
                .ProductId = Me.ProductId
                ' The schedule id column is read-only on order lines, so it is unlocked for this
                ' one assignment and locked again right after.
                .[ReadOnly]("MeetingRoomScheduleMasterId") = False
                .MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId
                .[ReadOnly]("MeetingRoomScheduleMasterId") = True
                Me.OrderLineNumber = .OrderLineNumber
                ' A pricing review that is not on hold keeps the schedule facility-only (FAC);
                ' every other case makes it an order-driven reservation (ORD).
                If Me.IsPricingOnly AndAlso Not Me.PlaceOnHold Then
                    Me.ScheduleSourceCode = "FAC"
                Else
                    Me.ScheduleSourceCode = "ORD"
                End If

                'Add Options
                For Each oProductOption In Me.ProductInfo.FacilityProductOptions
                    ' Only option definitions whose ProductId equals this schedule's product
                    ' become option rows.
                    If oProductOption.ProductId = Me.ProductId Then
                        oOption = Me.Options.AddNew
                        oOption.RequirementCode.Code = oProductOption.RequirementCodeString
                        oOption.RequirementSubcode.Code = oProductOption.RequirementSubCodeString
                        oOption.Quantity = 1
                    End If
                Next
            End With
            Return oReservationOrderDetail
        End Function


        ''' <summary>
        ''' Checks the room and configuration only when both a facility and a room id are entered: a
        ''' room id that resolves to no Room is invalid, and a configuration code with no capacity
        ''' data is invalid. Each flag is then passed to its issue whether it is true or false.
        ''' </summary>
        Private Sub ValidateFacilityRoom()
            Dim bIsInvalidFacilityRoomID As Boolean = False
            Dim bIsInvalidFacility As Boolean = False
            Dim bIsInvalidConfigurationCode As Boolean = False

            If Me.FacilityMasterCustomer.Length > 0 AndAlso Me.FacilityRoomIDString.Length > 0 Then
                If Me.Room Is Nothing Then
                    bIsInvalidFacilityRoomID = True
                End If

                If Me.ConfigurationCodeString.Length > 0 AndAlso Me.CapacityInfo Is Nothing Then
                    bIsInvalidConfigurationCode = True
                End If

            End If

            InvalidFacilityRoomIDIssue.Assert(bIsInvalidFacilityRoomID, Me)
            InvalidFacilityIssue.Assert(bIsInvalidFacility, Me, "Invalid Facility")
            InvalidConfigurationCodeIssue.Assert(bIsInvalidConfigurationCode, Me)

        End Sub

        ''' <summary>
        ''' Clears the product issue, then reports only the first failing rule. The rules, in order,
        ''' are: source code consistent with hold/internal, ship customer present for a FAC
        ''' reservation on hold, product present for MTG, and product kind acceptable for MTG.
        ''' </summary>
        Private Sub ValidateProduct()

            InvalidProductCodeIssue.Assert(False, Me, "")


            If Not Me.IsFacilityInfoValid Then
                InvalidProductCodeIssue.Assert(True, Me, "Facility reservation has to be on hold or internal or associated to an order.")
            ElseIf StringsEqual(Me.ScheduleSourceCode, "FAC") AndAlso Me.PlaceOnHold AndAlso Me.ShipMasterCustomerId.Length = 0 Then
                InvalidProductCodeIssue.Assert(True, Me, "Reservation Customer is required to place a Room Reservation on Hold ")
            ElseIf Not StringInArr(Me.ScheduleSourceCode, {"FAC", "ORD"}) AndAlso Me.productInfo Is Nothing Then
                InvalidProductCodeIssue.Assert(True, Me, "Invalid Product entered or Product is required for Meeting")
            ElseIf Not Me.IsMeetingInfoValid Then
                ' Reached only with an existing product, because IsMeetingInfoValid checks the
                ' product only for MTG schedules and the branch above already caught an MTG
                ' schedule with no product.
                InvalidProductCodeIssue.Assert(True, Me, Me.productInfo.ProductCode & "Is Not valid product for Meeting Schudule Master")
            End If

        End Sub

        ''' <summary>
        ''' Only MTG schedules are checked. A meeting product that is not a parent product and is
        ''' not of type "S" is rejected. For example, a non-parent type "M" product fails, while a
        ''' type "S" product or any parent product passes.
        ''' </summary>
        Private ReadOnly Property IsMeetingInfoValid As Boolean
            Get
                Dim bIsMeetingInfoValid As Boolean = True
                If StringsEqual(Me.ScheduleSourceCode, "MTG") Then
                    If (Me.ProductInfo.IsMTGProduct AndAlso Not Me.ProductInfo.IsParentProduct) AndAlso Not StringsEqual(Me.ProductInfo.ProductTypeCodeString, "S") Then
                        bIsMeetingInfoValid = False
                    End If
                End If
                Return bIsMeetingInfoValid
            End Get
        End Property

        ''' <summary>
        ''' ORD schedules must be neither on hold nor internal, and FAC schedules must be one of the
        ''' two. For example, a FAC reservation with both flags off is invalid, and an MTG schedule
        ''' is always valid here.
        ''' </summary>
        Private ReadOnly Property IsFacilityInfoValid As Boolean
            Get
                Dim bIsFacilityValid As Boolean = True
                If (StringsEqual(Me.ScheduleSourceCode, "ORD") AndAlso (Me.PlaceOnHold OrElse Me.InternalReservationFlag)) OrElse (StringsEqual(Me.ScheduleSourceCode, "FAC") AndAlso Not Me.PlaceOnHold AndAlso Not Me.InternalReservationFlag) Then
                    bIsFacilityValid = False
                End If
                Return bIsFacilityValid
            End Get
        End Property

        Private Sub ValidateStartAndEndDates()
            ' Only a start later than a set end date is an error; an unset end (MinValue) and
            ' equal start and end pass.
            StartAndEndDatesIssue.Assert(If(Me.EndDate <> System.DateTime.MinValue AndAlso Me.StartDate > Me.EndDate, True, False), Me, "Start Date")
        End Sub

        ''' <summary>
        ''' Runs only when no product is set. It selects active, valid, orderable ROOMRESERVATION
        ''' products of subsystem FAC and returns one only if exactly one exists and it is in date
        ''' against the batch date. Otherwise it returns 0.
        ''' </summary>
        Private Function GetDefaultProductId() As Long
            Dim lDefaultProductId As Long = 0
            ' The batch date is the open financial batch's date for the current organisation and
            ' unit, or today's server date when no batch exists.
            Dim dtBatchDate = If([Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId), [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date, [Global].App.ServerDateTime.Date)
            Dim oCmd As IQueryResult
            Dim request As SelectRequest


            If Me.ProductId = 0 Then
                request = New SelectRequest("DEFAULT_PRODUCT")
                request.Tables.Add("PRODUCT", "PRODUCT")
                request.Tables.Item("PRODUCT").ResultColumns.Add("PRODUCT_ID")
                request.Tables.Item("PRODUCT").ResultColumns.Add("AVAILABLE_DATE")
                request.Tables.Item("PRODUCT").ResultColumns.Add("EXPIRATION_DATE")
                request.QueryParameters.Add("PRODUCT", "PRODUCT_TYPE_CODE", "PRODUCT_TYPE_CODE", "ROOMRESERVATION")
                request.QueryParameters.Add("PRODUCT", "SUBSYSTEM", "SUBSYSTEM", "FAC")
                request.QueryParameters.Add("PRODUCT", "VALID_FLAG", "VALID_FLAG", "Y")
                request.QueryParameters.Add("PRODUCT", "AVAILABLE_TO_ORDERS_FLAG", "AVAILABLE_TO_ORDERS_FLAG", "Y")
                request.QueryParameters.Add("PRODUCT", "PRODUCT_STATUS_CODE", "PRODUCT_STATUS_CODE", "A")

                oCmd = [Global].App.Execute(request)

                ' Two or more matching products give 0, so a default product is applied only when
                ' it is unambiguous.
                If oCmd.Success AndAlso oCmd.DataSet.Tables(0).Rows.Count = 1 Then
                    If oCmd.DataSet.Tables(0).Rows(0).Item("available_date") <= dtBatchDate Then
                        ' A null expiration date means the product does not expire; otherwise the
                        ' batch date must not be past it.
                        If oCmd.DataSet.Tables(0).Rows(0).Item("expiration_date") Is DBNull.Value OrElse oCmd.DataSet.Tables(0).Rows(0).Item("expiration_date") >= dtBatchDate Then
                            lDefaultProductId = oCmd.DataSet.Tables(0).Rows(0).Item("PRODUCT_ID")
                        End If
                    End If
                End If
            End If
            Return lDefaultProductId
        End Function


        ''' <summary>
        ''' set defualt set-up and breakdown time for the selected room
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDefaultSetUpBreakDownTime()
            ' Called from the FacilityRoomID setter only for new objects, so changing the room on
            ' a saved schedule keeps its setup and breakdown times.
            If Me.FacilityRoomIDString.Length > 0 AndAlso Me.Room IsNot Nothing Then
                Me.SetupTime = Me.Room.DefaultSetUpTime
                Me.BreakdownTime = Me.Room.DefaultBreakDownTime
            End If
        End Sub


        ''' <summary>
        ''' Reports recognition when the reservation line has a transaction of type "7" dated
        ''' strictly before the given day. It applies only to saved FAC-product schedules with an
        ''' order and a bound order master that has transactions. For example, a type 7 transaction
        ''' on day D blocks a new date on day D+1 but not one on day D.
        ''' </summary>
        Private Function IsRevenueRecognizedForDate(ByVal RecognitionDate As Date) As Boolean
            Dim bIsRevenueRecognized As Boolean
            If Not Me.IsNewObjectFlag AndAlso Me.ProductId > 0 AndAlso Me.OrderNumber.Length > 0 AndAlso Me.ProductInfo.IsFACProduct AndAlso Me._OrderMaster.Transactions.Count > 0 Then
                Dim RevenueTransactionDate As Date
                For Each oTransaction As IARTransaction In Me.OrderDetailReservation.OrderTransactions
                    If StringsEqual(oTransaction.TransactionTypeCodeString, "7") AndAlso oTransaction.TransactionDate < RecognitionDate.Date Then
                        bIsRevenueRecognized = True
                        Exit For
                    End If
                Next
            End If
            Return bIsRevenueRecognized
        End Function

        ''' <summary>
        ''' Builds a multi-line label for the schedule. Without an order, the first line is the
        ''' contact or the description cut to 20 characters. With an order, it is the contact or
        ''' ship customer label, then an "Order:" line. When a status exists, a time-range line with
        ''' product names and the status follow.
        ''' </summary>
        Private Function GetFormattedReservationDescription() As String
            Dim strBuilder As New System.Text.StringBuilder
            Dim oProductInfoList As DataTable
            Dim productTypeCode As String
            Dim parentShortName As String
            Dim productShortName As String

            With strBuilder
                If String.IsNullOrEmpty(Me.OrderNumber) Then
                    If Not String.IsNullOrEmpty(Me.PrimaryContact) Then
                        .Append(Me.PrimaryContact)
                    ElseIf Me.Description.Length > 20 Then
                        ' Descriptions longer than 20 characters are truncated; a 35-character
                        ' description shows its first 20.
                        .Append(Me.Description.Substring(0, 20))
                    Else
                        .Append(Me.Description)
                    End If
                    .AppendLine()
                Else
                    If Not String.IsNullOrEmpty(Me.PrimaryContact) Then
                        .Append(Me.PrimaryContact)
                        .AppendLine()
                    ElseIf Me.ShipCustomer IsNot Nothing Then
                        .Append(Me.ShipCustomer.LabelName)
                        .AppendLine()
                    End If
                    If Not String.IsNullOrEmpty(Me.OrderNumber) Then
                        .AppendFormat("Order: {0}", Me.OrderNumber)
                        .AppendLine()
                    End If
                End If

                If Not String.IsNullOrEmpty(Me.ReservationStatusCodeString) Then

                    ' Assumes the container is a MeetingRoomScheduleMasters collection; its shared
                    ' product table avoids loading product information per schedule.
                    oProductInfoList = DirectCast(Me.Container, MeetingRoomScheduleMasters).ProductInfoList
                    ' When the shared table has rows but none for this product, no product line is
                    ' written, and the ProductInfo branch below is not tried.
                    If oProductInfoList IsNot Nothing AndAlso oProductInfoList.Rows.Count > 0 Then
                        'then get Product information form the Container
                        Dim row As DataRow = oProductInfoList.Rows.Find(Me.ProductId)
                        If row IsNot Nothing Then
                            productTypeCode = row("ProductTypeCode")
                            productShortName = row("ProductShortName")
                            parentShortName = row("ParentProductShortName")

                            ' {0:T} formats with the long time pattern. Types M, C and the listed
                            ' third code show "start - end name", type "S" also shows the parent
                            ' name, and any other type gets only the organisation suffix.
                            If StringInArr(productTypeCode, {"M", "C", "EXAMPROCT’"}) Then
                                .AppendFormat("{0} - {1} {2}", String.Format("{0:T}", Me.StartDate), String.Format("{0:T}", Me.EndDate), productShortName)
                            ElseIf StringsEqual(productTypeCode, "S") Then
                                .AppendFormat("{0} - {1} {2} - {3}", String.Format("{0:T}", Me.StartDate), String.Format("{0:T}", Me.EndDate), parentShortName, productShortName)
                            End If

                            ' Appends "(org/unit)" only when the schedule belongs to an
                            ' organisation or unit other than the current context.
                            If Not StringsEqual(Me.OrganizationId, Me.BusinessContext.OrgId) OrElse Not StringsEqual(Me.OrganizationUnitId, Me.BusinessContext.OrgUnitId) Then
                                .AppendFormat("({0}/{1})", Me.OrganizationId, Me.OrganizationUnitId)
                            End If

                            .AppendLine()

                        End If

                    ElseIf Me.productInfo IsNot Nothing AndAlso Me.productInfo.IsMTGProduct Then

                        If StringInArr(Me.productInfo.ProductTypeCodeString, {"M", "C", "EXAMPROCT’"}) Then
                            .AppendFormat("{0} - {1} {2}", String.Format("{0:T}", Me.StartDate), String.Format("{0:T}", Me.EndDate), Me.productInfo.ShortName)
                        ElseIf StringsEqual(Me.productInfo.ProductTypeCodeString, "S") Then
                            .AppendFormat("{0} - {1} {2} - {3}", String.Format("{0:T}", Me.StartDate), String.Format("{0:T}", Me.EndDate), Me.productInfo.ParentProductInfo.ShortName, Me.productInfo.ShortName)
                        End If

                        If Not StringsEqual(Me.OrganizationId, Me.BusinessContext.OrgId) OrElse Not StringsEqual(Me.OrganizationUnitId, Me.BusinessContext.OrgUnitId) Then
                            .AppendFormat("({0}/{1})", Me.OrganizationId, Me.OrganizationUnitId)
                        End If

                        .AppendLine()

                    End If


                    ' Status text comes from the container-wide code lookup in
                    ' GetRoomReservationDescription.
                    .AppendFormat("Status: {0}", Me.GetRoomReservationDescription)
                End If
            End With


            Return strBuilder.ToString
        End Function

        ''' <summary>
        ''' Returns an option product only when the product has exactly one; with none or several,
        ''' the caller must pass an explicit product.
        ''' </summary>
        Private Function GetDefaultOptionProduct() As Long
            Dim lDefaultProductId As Long = 0
            If Me.ProductId > 0 AndAlso Me.productInfo.OptionProducts.Count = 1 Then
                lDefaultProductId = Me.productInfo.OptionProducts.Item(0).ProductId
            End If
            Return lDefaultProductId
        End Function

        ''' <summary>
        ''' Walks every line of the bound order and turns each FOODSERVICE line into a linked food
        ''' row; used when an existing order is linked.
        ''' </summary>
        Private Sub CreateRoomScheduleFoodServiceFromOrder()
            Dim oOrderDetail As IOrderDetail
            For i As Integer = 0 To Me._OrderMaster.Details.Count - 1
                oOrderDetail = Me._OrderMaster.Details(i)
                If StringsEqual(oOrderDetail.ProductTypeCodeString, "FOODSERVICE") Then
                    Me.AddFoodServiceLineFromOrder(oOrderDetail)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Creates a food row pointing at the order line and marks it linked, then stamps this
        ''' schedule's id and facility on the order line. The type is checked again, so the routine
        ''' is safe to call with any line.
        ''' </summary>
        Private Sub AddFoodServiceLineFromOrder(ByVal oDetail As IOrderDetail)
            If StringsEqual(oDetail.ProductTypeCodeString, "FOODSERVICE") Then
                With Me.FoodServices.AddNew
                    .OrderNumber = oDetail.OrderNumber
                    .OrderLineNumber = oDetail.OrderLineNumber
                    .LinkedToOrder = True
                    .Comments = "Paid food service created for reservation"
                End With
                oDetail.[ReadOnly]("MeetingRoomScheduleMasterId") = False
                oDetail.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId
                oDetail.FacilityId = Me.FacilityMasterCustomer
            End If
        End Sub

        ''' <summary>
        ''' Adds one option row per facility option of this product, dated to the schedule's start
        ''' and end. It then stamps every FEES line of the bound order with this schedule and
        ''' facility and resets those lines' option dates to the same window.
        ''' </summary>
        Private Sub LinkDetailFoodOptions()
            Dim oOrderDetail As IOrderDetail
            Dim i As Integer
            Dim oOption As IFacilityRoomScheduleOption
            Dim oProductOption As IFacilityProductOption

            'Add Options
            For Each oProductOption In Me.ProductInfo.FacilityProductOptions
                If oProductOption.ProductId = Me.ProductId Then
                    oOption = Me.Options.AddNew
                    oOption.RequirementCode.Code = oProductOption.RequirementCodeString
                    oOption.RequirementSubcode.Code = oProductOption.RequirementSubCodeString
                    oOption.Quantity = 1
                    oOption.OptionStartDate = Me.StartDate
                    oOption.OptionEndDate = Me.EndDate
                End If
            Next

            For i = 0 To Me._OrderMaster.Details.Count - 1
                oOrderDetail = Me._OrderMaster.Details(i)
                If StringsEqual(oOrderDetail.ProductTypeCodeString, "FEES") Then
                    oOrderDetail.[ReadOnly]("MeetingRoomScheduleMasterId") = False
                    oOrderDetail.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId
                    oOrderDetail.FacilityId = Me.FacilityMasterCustomer
                    For Each oFacilityOrderOption As IFacilityOrderDetailOption In oOrderDetail.FacilityOrderDetailOptions
                        oFacilityOrderOption.OptionBeginDate = Me.StartDate
                        oFacilityOrderOption.OptionEndDate = Me.EndDate
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' The code-to-description table is built once and stored on the container, so every
        ''' schedule in the collection shares it. A status code absent from the table yields
        ''' Nothing, and a code listed twice would make Hashtable.Add throw.
        ''' </summary>
        Public Overrides Function GetRoomReservationDescription() As String
            If DirectCast(Me.Container, MeetingRoomScheduleMasters).RoomReservationDescriptionList Is Nothing Then
                Dim oDescriptionTable As New Hashtable
                For Each oCodeEntry As ICodeEntry In Me.ReservationStatusCode.List
                    oDescriptionTable.Add(oCodeEntry.Code, oCodeEntry.Description)
                Next
                DirectCast(Me.Container, MeetingRoomScheduleMasters).RoomReservationDescriptionList = oDescriptionTable
            End If
            Return DirectCast(Me.Container, MeetingRoomScheduleMasters).RoomReservationDescriptionList(Me.ReservationStatusCodeString)
        End Function

        ''' <summary>
        ''' Adds to the base commands an update of the parent meeting product's facility columns
        ''' when they differ from those of its first room schedule. This happens only for meeting
        ''' products that do not enforce the master block and have at least one schedule.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            Dim cmdSet As IRequestSet
            Dim cmdUpdate As UpdateRequest
            Dim oMeetingProduct As IMeetingProduct
            cmdSet = MyBase.GetCommands

            oMeetingProduct = Nothing
            If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IMeetingProduct Then
                oMeetingProduct = Me.ParentObject
            End If

            If oMeetingProduct IsNot Nothing AndAlso Not oMeetingProduct.EnforceMasterBlockFlag AndAlso oMeetingProduct.RoomScheduleMasters.Count > 0 Then

                If oMeetingProduct.FacilityMasterCustomer <> oMeetingProduct.RoomScheduleMasters(0).FacilityMasterCustomer OrElse oMeetingProduct.FacilitySubCustomer <> oMeetingProduct.RoomScheduleMasters(0).FacilitySubCustomer Then
                    cmdUpdate = New UpdateRequest

                    cmdUpdate.TableName = "MTG_PRODUCT"
                    cmdUpdate.AddColumn("FACILITY_MAST_CUST", oMeetingProduct.RoomScheduleMasters(0).FacilityMasterCustomer, True)
                    cmdUpdate.AddColumn("FACILITY_SUB_CUST", CStr(oMeetingProduct.RoomScheduleMasters(0).FacilitySubCustomer))
                    cmdUpdate.AddColumn("MODOPER", [Global].App.Context.UserId, True)
                    cmdUpdate.AddColumn("MODDATE", "GETDATE()")
                    ' The row is chosen by the first schedule's product id, which is formatted
                    ' directly into the condition text.
                    cmdUpdate.AddCondition(String.Format("PRODUCT_ID = {0}", oMeetingProduct.RoomScheduleMasters(0).ProductId))
                    cmdSet.Add(cmdUpdate)
                End If
            End If

            Return cmdSet
        End Function

        ''' <summary>
        ''' Adds a paid-option line under the reservation line and returns its line number, or
        ''' raises InvalidUserActionIssue and returns 0. The checks run in order: paid options
        ''' exist, an option product is given or defaulted, and an order exists.
        ''' </summary>
        Public Overrides Function CreateOptionsOrderDetail(ByVal SubProductId As Long) As Integer
            Dim oOrderDetail As IOrderDetail
            InvalidUserActionIssue.Assert(False, Me, "")
            If Me.PaidOptionsList Is Nothing OrElse Me.PaidOptionsList.Count = 0 Then
                InvalidUserActionIssue.Assert(True, Me, "The room reservation does not have an Options product defined.Paid options requires a product of type FEES ")
                Return 0
            End If

            If SubProductId <= 0 Then
                SubProductId = GetDefaultOptionProduct()
                If SubProductId = 0 Then
                    InvalidUserActionIssue.Assert(True, Me, "Option product has to be selected to create paid option order line.")
                    Return 0
                End If
            End If

            ' Fails only when there is neither an order number nor a loaded order. Reading
            ' OrderMasters here can itself create an order when the reservation-order flag is set.
            If Me.OrderNumber.Length = 0 AndAlso Me.OrderMasters.Count = 0 Then
                InvalidUserActionIssue.Assert(True, Me, "Reservation order must exists to create paid option order line.")
                Return 0
            End If

            Me._OrderOptionDetail = Me.OrderMasters(0).Details.AddNew
            With Me._OrderOptionDetail
                ' Level 2 with RelatedLineNumber set to the reservation line makes the option a
                ' child line of the room reservation.
                .LineLevel = 2
                .RelatedLineNumber = Me.OrderLineNumber
                .FacilityId = Me.FacilityMasterCustomer
                .[ReadOnly]("MeetingRoomScheduleMasterId") = False
                .MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId
                .ProductId = SubProductId
            End With

            ' If the new line reports itself dirty after the product is set, every dirty line on
            ' the order is removed, including this one, and 0 is returned.
            If Me._OrderOptionDetail.IsLineDirty Then
                Me.OrderMasters(0).RemoveDirtyOrderLines()
                Me._OrderOptionDetail = Nothing
                Return 0
            End If

            Return Me._OrderOptionDetail.OrderLineNumber
        End Function


        ''' <summary>
        ''' Reading this property has side effects. When no order is bound, it binds the single
        ''' loaded order if the schedule has an order number, or otherwise creates one through
        ''' NewOrder when the reservation-order flag is set. It returns the base collection, which
        ''' may still be empty, so callers that index it must check Count.
        ''' </summary>
        Public Overrides ReadOnly Property OrderMasters() As CALNENIX.API.OrderInfo.IOrderMasters
            Get
                Dim oParentMaster As IMeetingProduct
                Dim oOrder As IOrderMaster = Nothing


                If Me._OrderMaster Is Nothing Then
                    If Me.OrderNumber.Length > 0 AndAlso MyBase.OrderMasters.Count = 1 Then
                        Me._OrderMaster = MyBase.OrderMasters.Item(0)
                    Else
                        If Me._IsRoomReservationOrder Then
                            Me._OrderMaster = Me.NewOrder()
                        End If
                    End If
                End If
                Return MyBase.OrderMasters
            End Get
        End Property

        ''' <summary>
        ''' Binds this schedule to a line of an existing order. Both arguments must be valid and the
        ''' schedule must have no order yet. The order must load as exactly one record, and the line
        ''' must be a FAC ROOMRESERVATION line. The method then copies product and customers,
        ''' switches to ORD, builds food and option rows and refreshes the list.
        ''' </summary>
        Public Overrides Function LinkReservationToExistingOrder(ByVal LinkedOrderNumber As String, ByVal LinkedLineNumber As Integer) As Boolean
            InvalidUserActionIssue.Assert(False, Me, "")
            If LinkedOrderNumber.Length = 0 OrElse LinkedLineNumber < 1 Then
                InvalidUserActionIssue.Assert(True, Me, "Invalid parameter values passed to the function LinkReservationToExistingOrder.")
                Return False
            End If

            If Me.OrderNumber.Length > 0 Then
                InvalidUserActionIssue.Assert(True, Me, "Order already assigned to the room. Exisiting order cannot be linked.")
                Return False
            End If

            Dim vFilter As IFilterItem
            vFilter = New CALNENIX.API.Core.FilterItem(Me.OrderMasters.Schema.Item("OrderNumber"), QueryOperatorEnum.Equal, LinkedOrderNumber)
            ' Loads only the order with the given number into this schedule's order collection.
            Me.OrderMasters.Fill(True, vFilter, True, True)

            If Me.OrderMasters.Count = 1 Then
                Me._OrderMaster = Me.OrderMasters(0)
                ' Set only once the existing order is bound, so the reads of OrderMasters above
                ' do not create a new order through NewOrder.
                Me._IsRoomReservationOrder = True
                ' FindObject returns Nothing when the order has no line with that number, which
                ' sends control to the rejection branch.
                Me._ReservationOrderDetail = Me._OrderMaster.Details.FindObject("OrderLineNumber", LinkedLineNumber)
                'Important to validate the order detail. Evan if the order has a line for room reservation for subsystem FAC.
                If Me._ReservationOrderDetail IsNot Nothing AndAlso StringsEqual(Me._ReservationOrderDetail.Subsystem, "FAC") AndAlso StringsEqual(Me._ReservationOrderDetail.ProductTypeCodeString, "ROOMRESERVATION") Then
                    Me.OrderNumber = LinkedOrderNumber
                    Me.OrderLineNumber = LinkedLineNumber
                    Me._ReservationOrderDetail.FacilityId = Me.FacilityMasterCustomer
                    Me._ReservationOrderDetail.[ReadOnly]("MeetingRoomScheduleMasterId") = False
                    Me._ReservationOrderDetail.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId
                    Me.ProductId = Me._ReservationOrderDetail.ProductId
                    Me.ShipMasterCustomerId = Me._ReservationOrderDetail.ShipMasterCustomerId
                    Me.ShipSubCustomerId = Me._ReservationOrderDetail.ShipSubCustomerId
                    Me.BillMasterCustomerId = Me._OrderMaster.BillMasterCustomerId
                    Me.BillSubCustomerId = Me._OrderMaster.BillSubCustomerId
                    Me.ScheduleSourceCode = "ORD"
                    'We need to create Room Schedule Food Services for all the Food Service Product Lines.
                    Me.CreateRoomScheduleFoodServiceFromOrder()
                    'We need to add options rows for each product line item of type 'FEES' and set the MeetingRoomSchedulerasterId

                    Me.LinkDetailFoodOptions()
                    DirectCast(Me.Container, BusinessObjectCollection).RaiseListChanged()
                    Return True
                Else
                    ' Only the line reference is dropped; the loaded order and the
                    ' reservation-order flag set above stay in place.
                    Me._ReservationOrderDetail = Nothing
                    InvalidUserActionIssue.Assert(True, Me, "Invalid order linked. Only facility order of type ROOMRESERVATION can be linked to a reservation.")
                End If
            End If
            Return False
        End Function

        Public Overrides ReadOnly Property ReservationDescription As String
            Get
                ' Rebuilt on every read, so it always reflects the current contact, order, times
                ' and status.
                Return Me.GetFormattedReservationDescription()
            End Get
        End Property


        ''' <summary>
        ''' StartDate minus the setup minutes, with the setter as the inverse. For example,
        ''' StartDate 10:00 with setup 30 reads 9:30, and setting 9:00 stores StartDate 9:30. The
        ''' setter goes through the StartDate override, so revenue recognition can reject it.
        ''' </summary>
        Public Overrides Property EffectiveStartDate() As Date
            Get
                Return Me.StartDate.AddMinutes(-Me.SetupTime)
            End Get
            Set(ByVal value As Date)
                Me.StartDate = value.AddMinutes(Me.SetupTime)
            End Set
        End Property

        ''' <summary>
        ''' EndDate plus the breakdown minutes. For example, EndDate 12:00 with breakdown 15 reads
        ''' 12:15, and setting 13:00 stores EndDate 12:45, subject to the same revenue check.
        ''' </summary>
        Public Overrides Property EffectiveEndDate() As Date
            Get
                Return Me.EndDate.AddMinutes(Me.BreakdownTime)
            End Get
            Set(ByVal value As Date)
                Me.EndDate = value.AddMinutes(-Me.BreakdownTime)
            End Set
        End Property

        ''' <summary>
        ''' Adds a detail row for a sub-product, copying facility, room and times, and forces
        ''' AllScheduleDetails to rebuild. It returns Nothing for a schedule marked for delete, a
        ''' product id of 0 or less, or a missing facility.
        ''' </summary>
        Public Overrides Function AddScheduleDetail(ByVal ProductId As Long) As IMeetingRoomScheduleDetail
            Dim oScheduleDetail As IMeetingRoomScheduleDetail

            oScheduleDetail = Nothing
            If Me.ObjectState <> BusinessObjectState.ForDelete AndAlso ProductId > 0 AndAlso Me.FacilityMasterCustomer.Length > 0 AndAlso Me.FacilityInfo IsNot Nothing Then
                oScheduleDetail = Me.FacilityScheduleDetails.AddNew
                Me._ForceFillScheduleDetail = True
                oScheduleDetail.ProductId = ProductId
                oScheduleDetail.FacilityMasterCustomer = Me.FacilityMasterCustomer
                oScheduleDetail.FacilitySubCustomer = Me.FacilitySubCustomer
                oScheduleDetail.FacilityRoomId = Me.FacilityRoomID
                oScheduleDetail.StartDate = Me.StartDate
                oScheduleDetail.EndDate = Me.EndDate
            End If
            Return oScheduleDetail
        End Function

        ''' <summary>
        ''' Rebuilt when empty or forced. It keeps details whose product is the schedule's product
        ''' or one of its sub-products, and whose start and end lie within the schedule's StartDate
        ''' and EndDate. Assignments to the property are ignored; only this getter fills the list.
        ''' </summary>
        Public Overrides Property AllScheduleDetails() As IMeetingRoomScheduleDetails
            Get
                If MyBase.AllScheduleDetails Is Nothing OrElse Me._ForceFillScheduleDetail Then
                    Dim strIDList As String
                    Dim oProduct As IProduct
                    Dim oScheduleDetail As IMeetingRoomScheduleDetail
                    Me._ForceFillScheduleDetail = False
                    MyBase.AllScheduleDetails = Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleDetails")
                    strIDList = ""
                    If Me.ProductInfo IsNot Nothing Then
                        ' The sub-product list is filled when it holds one entry or fewer, before
                        ' the id list is built from it.
                        If Me.productInfo.SubProductsWithParent.Count <= 1 Then
                            Me.ProductInfo.SubProductsWithParent.Fill(True, True)
                        End If
                        For Each oProduct In Me.ProductInfo.SubProductsWithParent
                            ' Each id is wrapped in colons so matching is exact: for the list
                            ' ":5::112:", a search for ":12:" finds nothing, while ":112:"
                            ' matches.
                            strIDList = strIDList & String.Format(":{0}:", oProduct.ProductId.ToString)
                        Next
                    End If
                    For Each oScheduleDetail In Me.FacilityScheduleDetails
                        If oScheduleDetail.ObjectState <> BusinessObjectState.ForDelete Then
                            If strIDList.IndexOf(String.Format(":{0}:", oScheduleDetail.ProductId.ToString)) >= 0 AndAlso Not IsDBNull(oScheduleDetail.StartDate) AndAlso Not IsDBNull(Me.StartDate) AndAlso Not IsDBNull(oScheduleDetail.EndDate) AndAlso Not IsDBNull(Me.EndDate) AndAlso oScheduleDetail.StartDate >= Me.StartDate AndAlso oScheduleDetail.EndDate <= Me.EndDate Then
                                ' HashCode is set to ObjectUniqueId so that the
                                ' RemoveScheduleDetail overload taking a hash code can find this
                                ' detail again.
                                oScheduleDetail.HashCode = oScheduleDetail.ObjectUniqueId
                                MyBase.AllScheduleDetails.Add(oScheduleDetail)
                            End If
                        End If
                    Next
                End If
                Return MyBase.AllScheduleDetails
            End Get
            Set(ByVal value As IMeetingRoomScheduleDetails)

            End Set
        End Property

        ''' <summary>
        ''' Looks up the room cost for the facility, room and configuration whose effective begin
        ''' date is on or before the start date. It needs all four inputs; otherwise it clears the
        ''' cached cost and returns Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property CostInfo() As IMeetingRoomCost
            Get
                If Me.FacilityMasterCustomer.Length > 0 AndAlso Not Me.FacilityRoomID Is Nothing AndAlso Me.ConfigurationCodeString.Length > 0 AndAlso Me.StartDate <> DateTime.MinValue Then
                    'Asking for the costs once for a given room and config.
                    If Not Me._MeetingRoomCost Is Nothing AndAlso Me._MeetingRoomCost.FacilityMasterCustomer = Me.FacilityMasterCustomer AndAlso _
                    Me._MeetingRoomCost.FacilitySubCustomer = Me.FacilitySubCustomer AndAlso Me._MeetingRoomCost.FacilityRoomId = Me.FacilityRoomIDString AndAlso _
                    Me._MeetingRoomCost.ConfigurationCodeString = Me.ConfigurationCodeString AndAlso Me._MeetingRoomCost.EffectiveBeginDate = Me._StartDateUsed Then
                        'Using the existing MeetingRoomCost object.
                    Else
                        Dim oMeetingRoomCosts As IMeetingRoomCosts
                        oMeetingRoomCosts = Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomCosts")
                        With oMeetingRoomCosts
                            .Filter.Add("FacilityMasterCustomer", Me.FacilityMasterCustomer)
                            .Filter.Add("FacilitySubCustomer", CStr(Me.FacilitySubCustomer))
                            .Filter.Add("FacilityRoomId", Me.FacilityRoomIDString)
                            .Filter.Add("ConfigurationCode", Me.ConfigurationCodeString)
                            .Filter.Add("EffectiveBeginDate", QueryOperatorEnum.LessEqual, InvariantDateFormat(Me.StartDate.Date))
                            .FillMode = CollectionFillModeEnum.ClientFilter
                            .Fill()

                            ' Sorting newest first makes the first record the latest applicable
                            ' rate: with rates effective on day 1 and day 10 and a start on day
                            ' 15, both match and the day-10 rate is returned.
                            If .Count > 1 Then
                                .Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)
                            End If

                            If .Count > 0 Then
                                Return oMeetingRoomCosts(0)
                            Else
                                ' With no cost found, the start date is recorded and the cached
                                ' cost field is returned.
                                Me._StartDateUsed = Me.StartDate
                            End If
                        End With
                    End If
                Else
                    Me._MeetingRoomCost = Nothing
                End If
                Return Me._MeetingRoomCost
            End Get
        End Property

        Public Overrides ReadOnly Property FacilityLabelName() As String
            Get
                Dim strLabelName As String = ""
                If Me.FacilityInfo IsNot Nothing Then
                    strLabelName = Me.FacilityInfo.LabelName
                End If
                Return strLabelName
            End Get
        End Property

        ''' <summary>
        ''' Reports whether the room is free for this schedule and adds one RoomAlreadyBlockedIssue
        ''' on the first overlap found. Objects marked for insert pass at once. Otherwise it checks
        ''' siblings in this container with their current values. It then checks stored schedules of
        ''' the same facility, leaving out those deleted in this dataset and those held in the
        ''' container.
        ''' </summary>
        Public Overrides ReadOnly Property IsRoomAssignmentValid As Boolean
            Get

                Dim ExistingScheduleMaster As Boolean = True
                Dim oMasters As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
                Dim oChangeTable As DataTable
                oMasters = Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters")
                ' DataTable.GetChanges returns Nothing when no rows are deleted, which the later
                ' check allows for.
                oChangeTable = Me.Container.DataSet.Tables("MTG_ROOM_SCHEDULE_MASTER").GetChanges(DataRowState.Deleted)
                If Me.ObjectState = BusinessObjectState.ForInsert Then
                    Return True
                End If
                Dim oRoomAlreadyBlockedIssue As RoomAlreadyBlockedIssue
                Dim strIssueKey As String

                'First check the changes to the current schedule
                For Each oRoomSchedule As IMeetingRoomScheduleMaster In Me.Container
                    ' Only other schedules on the same facility, sub-customer and room are
                    ' compared, and only when this schedule has a parent object.
                    If oRoomSchedule.MeetingRoomScheduleMasterId <> Me.MeetingRoomScheduleMasterId AndAlso Not Me.ParentObject Is Nothing AndAlso StringsEqual(oRoomSchedule.FacilityMasterCustomer, Me.FacilityMasterCustomer) AndAlso oRoomSchedule.FacilitySubCustomer = Me.FacilitySubCustomer AndAlso StringsEqual(oRoomSchedule.FacilityRoomIDString, Me.FacilityRoomIDString) Then

                        If ((TypeOf (Me.ParentObject) Is IMeetingProduct) AndAlso (DirectCast(Me.ParentObject, IMeetingProduct).RoomScheduleMasters IsNot Nothing)) OrElse ((TypeOf (Me.ParentObject) Is IMeetingProductLocation) AndAlso (DirectCast(Me.ParentObject, IMeetingProductLocation).RoomScheduleMasters IsNot Nothing)) Then

                            ' Intervals are compared on effective times and treated as half-open,
                            ' so back-to-back bookings pass. For example, 9:00–10:00 and
                            ' 10:00–11:00 do not overlap, but a second booking starting at 9:30
                            ' does.
                            If ((Me.EffectiveStartDate >= oRoomSchedule.EffectiveStartDate) AndAlso (Me.EffectiveStartDate < oRoomSchedule.EffectiveEndDate)) OrElse ((oRoomSchedule.EffectiveStartDate >= Me.EffectiveStartDate) AndAlso (oRoomSchedule.EffectiveStartDate < Me.EffectiveEndDate)) Then

                                Dim Key As String = RoomAlreadyBlockedIssue.GetKey(Me)
                                ' The issue key is per object, so repeated calls add at most one
                                ' blocked-room issue; Validate removes old ones before calling
                                ' again.
                                If Not Me.ValidationIssues.Contains(Key) Then
                                    oRoomAlreadyBlockedIssue = New RoomAlreadyBlockedIssue(Me)
                                    ' A blocking schedule with no product is named "facility" in
                                    ' the message.
                                    If oRoomSchedule.ProductId = 0 Then
                                        oRoomAlreadyBlockedIssue.ProductName = "facility"
                                    Else
                                        oRoomAlreadyBlockedIssue.ProductName = oRoomSchedule.ProductInfo.ShortName
                                    End If

                                    oRoomAlreadyBlockedIssue.Room = Me.FacilityRoomIDString
                                    oRoomAlreadyBlockedIssue.StartTime = CStr(Me.EffectiveStartDate)
                                    oRoomAlreadyBlockedIssue.EndTime = CStr(Me.EffectiveEndDate)
                                    oRoomAlreadyBlockedIssue.IsRoomAlreadyBlocked = True
                                    Me.ValidationIssues.Add(oRoomAlreadyBlockedIssue)
                                End If
                                ExistingScheduleMaster = False

                                Return ExistingScheduleMaster
                            End If

                        End If

                    End If
                Next oRoomSchedule


                ' Then check against existing Db schedule/checking in the Db
                oMasters.Filter.Add("FacilityMasterCustomer", Me.FacilityMasterCustomer)
                oMasters.Filter.Add("FacilitySubCustomer", CStr(Me.FacilitySubCustomer))
                oMasters.Fill()


                If oMasters.Count = 0 Then
                    Return True
                Else

                    'after deleting schedule master from the delete schedule master from transaction table

                    If Not oChangeTable Is Nothing AndAlso oChangeTable.Rows.Count > 0 Then

                        For i As Integer = 0 To oChangeTable.Rows.Count - 1
                            ' Deleted rows expose only their original values; reading the current
                            ' version of a deleted DataRow throws, so the Original version is
                            ' read.
                            oMasters.Remove(oMasters.FindObject("MeetingRoomScheduleMasterId", CLng(oChangeTable.Rows(i).Item("MTG_ROOM_SCHEDULE_MASTER_ID", DataRowVersion.Original))))
                        Next

                    End If


                    If oMasters.Count = 0 Then
                        Return True
                    End If


                    For Each oSchedule As IMeetingRoomScheduleMaster In oMasters
                        'A stored schedule restricts the user from assigning this schedule to its room; those held
                        'in this container were checked above with their current values
                        If Me.Container.FindObject("MeetingRoomScheduleMasterId", oSchedule.MeetingRoomScheduleMasterId) Is Nothing Then
                            If oSchedule.FacilityRoomIDString = Me.FacilityRoomIDString Then
                                If ((TypeOf (Me.ParentObject) Is IMeetingProduct) AndAlso (DirectCast(Me.ParentObject, IMeetingProduct).RoomScheduleMasters IsNot Nothing)) OrElse ((TypeOf (Me.ParentObject) Is IMeetingProductLocation) AndAlso (DirectCast(Me.ParentObject, IMeetingProductLocation).RoomScheduleMasters IsNot Nothing)) Then

                                    If ((Me.EffectiveStartDate >= oSchedule.EffectiveStartDate) AndAlso (Me.EffectiveStartDate < oSchedule.EffectiveEndDate)) OrElse ((oSchedule.EffectiveStartDate >= Me.EffectiveStartDate) AndAlso (oSchedule.EffectiveStartDate < Me.EffectiveEndDate)) Then
                                        If oSchedule.MeetingRoomScheduleMasterId <> Me.MeetingRoomScheduleMasterId Then

                                            strIssueKey = RoomAlreadyBlockedIssue.GetKey(Me)
                                            If Not Me.ValidationIssues.Contains(strIssueKey) Then
                                                oRoomAlreadyBlockedIssue = New RoomAlreadyBlockedIssue(Me)

                                                If oSchedule.ProductId = 0 Then
                                                    oRoomAlreadyBlockedIssue.ProductName = "facility"
                                                Else
                                                    oRoomAlreadyBlockedIssue.ProductName = oSchedule.ProductInfo.ShortName
                                                End If
                                                oRoomAlreadyBlockedIssue.Room = oSchedule.FacilityRoomIDString
                                                oRoomAlreadyBlockedIssue.StartTime = CStr(oSchedule.EffectiveStartDate)
                                                oRoomAlreadyBlockedIssue.EndTime = CStr(oSchedule.EffectiveEndDate)
                                                oRoomAlreadyBlockedIssue.IsRoomAlreadyBlocked = True
                                                Me.ValidationIssues.Add(oRoomAlreadyBlockedIssue)

                                            End If

                                            ExistingScheduleMaster = False
                                            Return ExistingScheduleMaster

                                        End If
                                    End If
                                End If
                            End If

                        End If
                    Next
                    Return True
                End If
            End Get

        End Property

        Public Overrides ReadOnly Property ProductShortName As String
            Get
                If ProductInfo IsNot Nothing Then
                    Return ProductInfo.ShortName
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides Function RemoveScheduleDetail(ByVal HashCode As Integer) As String
            Dim oScheduleDetail As IMeetingRoomScheduleDetail
            Dim oErrorMessage As String = "Unable to Delete Schedule"
            oScheduleDetail = Nothing
            For Each oScheduleDetail In Me.FacilityScheduleDetails
                If oScheduleDetail.ObjectState <> BusinessObjectState.ForDelete AndAlso oScheduleDetail.ObjectUniqueId = HashCode Then
                    oErrorMessage = ""
                    Exit For
                End If
            Next

            If oErrorMessage.Length = 0 Then
                Me.FacilityScheduleDetails.Remove(oScheduleDetail)
                Me._ForceFillScheduleDetail = True
            End If

            Return oErrorMessage
        End Function

        Public Overrides Function RemoveScheduleDetail(ByVal FacilityRoomId As String, ByVal StartDate As DateTime) As String
            Dim oScheduleDetail As IMeetingRoomScheduleDetail
            Dim oErrorMessage As String = "Unable to Delete Schedule"
            oScheduleDetail = Nothing
            For Each oScheduleDetail In Me.FacilityScheduleDetails
                If oScheduleDetail.ObjectState <> BusinessObjectState.ForDelete AndAlso oScheduleDetail.FacilityRoomIdString = FacilityRoomId AndAlso oScheduleDetail.StartDate = StartDate Then
                    oErrorMessage = ""
                    Exit For
                End If
            Next

            If oErrorMessage.Length = 0 Then
                Me.FacilityScheduleDetails.Remove(oScheduleDetail)
                Me._ForceFillScheduleDetail = True
            End If

            Return oErrorMessage
        End Function

        Public Overrides ReadOnly Property RoomName() As String
            Get
                If Room IsNot Nothing Then
                    Return Room.Description
                End If
                Return String.Empty
            End Get
        End Property


        Public Overrides ReadOnly Property RoomCapacity() As Long
            Get
                ' The capacity is held as Decimal and returned as Long, so a fractional capacity
                ' is rounded to the nearest even whole number, for example 10.5 becomes 10.
                Dim lRoomCapacity As Decimal = 0

                If Me.CapacityInfo IsNot Nothing Then
                    lRoomCapacity = Me.CapacityInfo.Capacity
                End If
                Return lRoomCapacity
            End Get
        End Property

        Public Overrides ReadOnly Property RoomCost() As Decimal
            Get
                Dim decRoomCost As Decimal = 0

                ' Goes through CostInfo, so the cost follows the current room, configuration and
                ' start date.
                If Me.CostInfo IsNot Nothing Then
                    decRoomCost = Me.CostInfo.Cost
                End If
                Return decRoomCost
            End Get
        End Property

        Public Overrides ReadOnly Property RoomLength() As Decimal
            Get
                Dim lRoomLength As Decimal = 0
                If Me.Room IsNot Nothing Then
                    lRoomLength = Me.Room.Length
                End If

                Return lRoomLength
            End Get
        End Property

        Public Overrides ReadOnly Property RoomWidth() As Decimal
            Get
                Dim lRoomWidth As Decimal = 0
                If Me.Room IsNot Nothing Then
                    lRoomWidth = Me.Room.Width
                End If

                Return lRoomWidth
            End Get
        End Property

        ''' <summary>
        ''' Changing the room makes the configuration editable only when a room is set, and resets
        ''' the configuration code. It requires a configuration only for non-FAC products under a
        ''' meeting product that does not enforce the master block. New objects also get the room's
        ''' default setup and breakdown times.
        ''' </summary>
        Public Overrides Property FacilityRoomID As CALNENIX.API.Core.ICode
            Get
                Return MyBase.FacilityRoomID
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.FacilityRoomID = value
                Me.[ReadOnly]("ConfigurationCode") = String.IsNullOrEmpty(MyBase.FacilityRoomIDString)
                Me.ConfigurationCode.ResetCodeValue()
                Me.Required("ConfigurationCode") = (Not String.IsNullOrEmpty(Me.FacilityRoomIDString) AndAlso Me.ProductId > 0 AndAlso Me.productInfo IsNot Nothing AndAlso Not Me.productInfo.IsFACProduct AndAlso MyBase.MeetingProduct IsNot Nothing AndAlso Not MyBase.MeetingProduct.EnforceMasterBlockFlag)
                'Set Deafult set-up and breakdown time
                If Me.FacilityRoomIDString.Length > 0 AndAlso Me.IsNewObjectFlag Then
                    Me.SetDefaultSetUpBreakDownTime()
                End If

            End Set
        End Property

        ''' <summary>
        ''' Choosing a meeting product switches the schedule to MTG with MEETING status. Replacing
        ''' one non-zero product with another on a pricing-only reservation that has a reservation
        ''' line removes every line of the first order. It then falls back to FAC and refreshes the
        ''' list.
        ''' </summary>
        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                Dim lProductId As Long = MyBase.ProductId
                MyBase.ProductId = value
                If Me.ProductId > 0 AndAlso Me.productInfo IsNot Nothing AndAlso Me.productInfo.IsMTGProduct Then
                    Me.ScheduleSourceCode = "MTG"
                    Me.ReservationStatusCode.Code = "MEETING"
                End If
                ' Reading OrderDetailReservation may bind the order through OrderMasters before
                ' the line is looked up.
                If lProductId <> 0 AndAlso lProductId <> value AndAlso Me.IsPricingOnly AndAlso Not Me.OrderDetailReservation Is Nothing Then
                    Me.OrderMasters(0).Details.RemoveAll()
                    Me._ReservationOrderDetail = Nothing
                    Me.ScheduleSourceCode = "FAC"
                    DirectCast(Me.Container, BusinessObjectCollection).RaiseListChanged()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order of steps: reset product and date issues, drop old blocked-room issues, run base
        ''' validation and stop if it raised anything. Next it normalises the status from the source
        ''' code and order line, and validates product and dates. Only when those pass does it
        ''' propagate dates, check the room and prepare order commands.
        ''' </summary>
        Public Overrides Sub Validate()
            If Me.ObjectState = BusinessObjectState.ForDelete Then
                Exit Sub
            End If

            InvalidProductCodeIssue.Assert(False, Me, "")
            StartAndEndDatesIssue.Assert(False, Me, "STARTDATE")
            StartAndEndDatesIssue.Assert(False, Me, "ENDDATE")
            StartAndEndDatesIssue.Assert(False, Me, "REQUIREMENTSTARTDATE")
            StartAndEndDatesIssue.Assert(False, Me, "REQUIREMENTENDDATE")
            ' Iterates backwards so removing an issue does not shift the indexes still to be
            ' visited.
            For i As Integer = Me.ValidationIssues.Count - 1 To 0 Step -1

                Dim validationIssue As IIssue = Me.ValidationIssues(i)
                If validationIssue IsNot Nothing AndAlso TypeOf validationIssue Is RoomAlreadyBlockedIssue Then
                    Me.ValidationIssues.Remove(validationIssue)

                End If

            Next
            MyBase.Validate()

            If Me.ValidationIssues.Count > 0 Then
                Exit Sub
            End If
            ' Property-change notifications are suspended while Validate rewrites status and order
            ' fields, and are turned back on at the end of the method.
            Me.Container.DisableNotifyPropertyChange(True)
            Me.Required("ConfigurationCode") = (Not String.IsNullOrEmpty(Me.FacilityRoomIDString) AndAlso Me.ProductId > 0 AndAlso Me.productInfo IsNot Nothing AndAlso Not Me.productInfo.IsFACProduct AndAlso MyBase.MeetingProduct IsNot Nothing AndAlso Not MyBase.MeetingProduct.EnforceMasterBlockFlag)

            If Not Me.ObjectState = BusinessObjectState.ForDelete Then

                ' Meeting schedules always carry MEETING status.
                If Me.ScheduleSourceCode = "MTG" Then
                    Me.ReservationStatusCode.Code = "MEETING"
                ElseIf Me.ScheduleSourceCode = "ORD" Then
                    ' An ORD schedule that is internal, on hold or pricing-only with an unsaved
                    ' order drops that order and returns to FAC, nulling the order number and
                    ' line. Otherwise the reservation line's status gives the status: "P" gives
                    ' PENDING_CONFIRMATION, "A" gives CONFIRMED.
                    If (Me.InternalReservationFlag OrElse Me.PlaceOnHold OrElse Me.IsPricingOnly) AndAlso Me._OrderMaster.IsNewObjectFlag Then
                        Me.OrderMasters.RemoveAll()
                        Me.ScheduleSourceCode = "FAC"
                        Me.SetNull("OrderNumber")
                        Me.SetNull("OrderLineNumber")
                        Me._ReservationOrderDetail = Nothing
                    ElseIf StringsEqual(Me.OrderDetailReservation.LineStatusCodeString, "P") Then
                        Me.ReservationStatusCode.Code = "PENDING_CONFIRMATION"
                    ElseIf StringsEqual(Me.OrderDetailReservation.LineStatusCodeString, "A") Then
                        Me.ReservationStatusCode.Code = "CONFIRMED"
                    End If
                End If

                Me.ValidateProduct()
                Me.ValidateStartAndEndDates()

                If Me.ValidationIssues.Count = 0 Then
                    Me.PropogateDatesToFoodAndOptions()

                    If Me.ProductId > 0 AndAlso Me.productInfo IsNot Nothing AndAlso Me.productInfo.IsMTGProduct Then
                        Me.ValidateFacilityRoom()
                        If (TypeOf (Me.ParentObject) Is IMeetingProduct) OrElse (TypeOf (Me.ParentObject) Is IMeetingProductLocation) Then
                            ' The result is not kept; the call is made for the
                            ' RoomAlreadyBlockedIssue it adds when the room is taken.
                            Dim bRoomAssignmentValid As Boolean = Me.IsRoomAssignmentValid
                        End If
                    End If

                    ' For a saved order, the order's GetCommands is called; its return value is
                    ' not kept here.
                    If Me.ScheduleSourceCode = "ORD" AndAlso Not Me._OrderMaster.IsNewObjectFlag AndAlso Me.OrderMasters.Count > 0 Then
                        Me.OrderMasters(0).GetCommands()
                    End If

                End If
            End If

            Me.Container.DisableNotifyPropertyChange(False)

        End Sub

        ''' <summary>
        ''' Defaults a newly built row: a meeting product copies its start and end from the meeting
        ''' product and sets MTG, and anything else starts as FAC. The configuration code stays
        ''' read-only until a room is chosen.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            If Me.ProductInfo IsNot Nothing AndAlso Me.ProductInfo.IsMTGProduct Then

                Dim oMeetingProduct As IMeetingProduct = Me.ProductInfo.MeetingProduct
                Me.StartDate = oMeetingProduct.StartDate
                Me.EndDate = oMeetingProduct.EndDate
                ScheduleSourceCode = "MTG"
            Else
                Me.ScheduleSourceCode = "FAC"
            End If
            Me._IsScheduleDetailsFilled = False
            Me.[ReadOnly]("ConfigurationCode") = String.IsNullOrEmpty(Me.FacilityRoomIDString)

        End Sub


        Public Overrides Sub FillCompleted()
            MyBase.FillCompleted()
            ' The internal flag is derived before the hold flag, so SetPlaceOnHold sees the loaded
            ' internal state and the two flags stay exclusive.
            Me.SetInternalReservation()
            Me.SetPlaceOnHold()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Once loaded, the facility can no longer be edited on the schedule.
            Me.[ReadOnly]("FacilityMasterCustomer") = True
        End Sub

        Public Overrides ReadOnly Property IsFoodServiceProductAvailable As Boolean
            Get
                ' Tests the backing field, so it reports False until PaidFoodServicesList has been
                ' read once and built.
                If Me._PaidFoodServicesList IsNot Nothing AndAlso Me.PaidFoodServicesList.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property IsOptionProductAvailable As Boolean
            Get
                ' Tests the backing field, so it reports False until PaidOptionsList has been read
                ' once and built.
                If Me._PaidOptionList IsNot Nothing AndAlso Me.PaidOptionsList.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Maps each option product's code to its short name; built on the first read with a
        ''' product set, and Nothing while ProductId is 0.
        ''' </summary>
        Public Overrides ReadOnly Property PaidOptionsList As ICodeList
            Get
                If Me._PaidOptionList Is Nothing AndAlso Me.ProductId > 0 Then
                    Me._PaidOptionList = New CodeList
                    For Each oProduct As IProduct In Me.productInfo.OptionProducts
                        With oProduct
                            Me._PaidOptionList.Add(.ProductCode, .ShortName)
                        End With
                    Next
                End If
                Return Me._PaidOptionList
            End Get
        End Property

        ''' <summary>
        ''' Maps each food service product's code to its short name; built on the first read with a
        ''' product set, and Nothing while ProductId is 0.
        ''' </summary>
        Public Overrides ReadOnly Property PaidFoodServicesList As ICodeList
            Get
                If Me._PaidFoodServicesList Is Nothing AndAlso Me.ProductId > 0 Then
                    Me._PaidFoodServicesList = New CodeList
                    For Each oProduct As IProduct In Me.productInfo.FoodServiceProducts
                        With oProduct
                            Me._PaidFoodServicesList.Add(.ProductCode, .ShortName)
                        End With
                    Next
                End If
                Return Me._PaidFoodServicesList
            End Get
        End Property

        Public Overrides ReadOnly Property OrderDetailReservation As CALNENIX.API.OrderInfo.IOrderDetail
            Get
                ' Evaluating OrderMasters.Count binds the order first, so the later _OrderMaster
                ' check sees the getter's effect. The lookup matches both this schedule's id and
                ' the ROOMRESERVATION type.
                If Me._ReservationOrderDetail Is Nothing AndAlso Me.ProductId > 0 AndAlso Me.OrderMasters.Count = 1 AndAlso Me._OrderMaster IsNot Nothing Then
                    Dim oDictionary As New ListDictionary
                    oDictionary.Add("MeetingRoomScheduleMasterId", Me.MeetingRoomScheduleMasterId)
                    oDictionary.Add("ProductTypeCode", "ROOMRESERVATION")
                    Me._ReservationOrderDetail = Me._OrderMaster.Details.FindObject(oDictionary)
                End If
                Return Me._ReservationOrderDetail
            End Get
        End Property

        ''' <summary>
        ''' Prepares a room reservation order, or only a pricing review when ForReviewOnly is set.
        ''' It requires a non-meeting ROOMRESERVATION product, bill and ship customers, and a
        ''' non-internal reservation. It returns True when exactly one order with a reservation line
        ''' results; a saved order also ends pricing and hold mode.
        ''' </summary>
        Public Overrides Function CreateReservationOrder(ByVal ForReviewOnly As Boolean) As Boolean
            FacilityOrderCannotBeCreatedIssue.Assert(False, Me, "")
            If Not (Me.ProductId > 0 AndAlso Me.productInfo IsNot Nothing AndAlso Not Me.productInfo.IsMTGProduct AndAlso StringsEqual(Me.productInfo.ProductTypeCodeString, "ROOMRESERVATION")) Then
                FacilityOrderCannotBeCreatedIssue.Assert(True, Me, "Facility Room Reservation type of Product is required.")
                Return False
            End If

            If Me.BillMasterCustomerId.Length = 0 OrElse Me.ShipMasterCustomerId.Length = 0 Then
                FacilityOrderCannotBeCreatedIssue.Assert(True, Me, "Reservation Customer is required to review pricing or to create an order.")
                Return False
            End If


            If Me.InternalReservationFlag Then
                FacilityOrderCannotBeCreatedIssue.Assert(True, Me, "This is an internal reservation, pricing cannot be determined.")
                Return False
            End If

            ' A real order (not for review) leaves hold mode and becomes ORD; a review keeps the
            ' current source code.
            Me.IsPricingOnly = ForReviewOnly
            If Not ForReviewOnly Then
                Me.PlaceOnHold = False
                Me.ScheduleSourceCode = "ORD"
            End If

            Me._IsRoomReservationOrder = True
            If Me.IsPricingOnly AndAlso Me._ReservationOrderDetail Is Nothing Then
                ' Clearing the bound order makes the next OrderMasters read bind it again; an
                ' already loaded order gets a new reservation line here.
                Me._OrderMaster = Nothing
                If Me.OrderNumber.Length > 0 AndAlso MyBase.OrderMasters.Count = 1 Then
                    Me._ReservationOrderDetail = Me.AddOrderDetail
                End If
            End If
            ' With the flag now set, this read of OrderMasters creates the order through NewOrder
            ' when none exists, which also adds the reservation line.
            If Me.OrderMasters.Count = 1 AndAlso Me._ReservationOrderDetail IsNot Nothing Then
                If Not Me._OrderMaster.IsNewObjectFlag Then
                    Me.IsPricingOnly = False
                    Me.PlaceOnHold = False
                End If
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Hold is allowed only for non-internal reservations without a saved order, and it sets
        ''' ON_HOLD status. A pricing-only reservation becomes ORD, but a non-pricing ORD
        ''' reservation keeps ON_HOLD status with the flag reset to False. A refused or cleared hold
        ''' wipes ON_HOLD status.
        ''' </summary>
        Public Overrides Property PlaceOnHold() As Boolean
            Get
                Return MyBase.PlaceOnHold
            End Get
            Set(ByVal value As Boolean)

                If value AndAlso Not Me.InternalReservationFlag AndAlso (Me._OrderMaster Is Nothing OrElse Me._OrderMaster.IsNewObjectFlag) Then
                    Me.ReservationStatusCode.Code = "ON_HOLD"
                    MyBase.PlaceOnHold = value
                    If Me.IsPricingOnly Then
                        Me.ScheduleSourceCode = "ORD"
                    ElseIf Not Me.IsPricingOnly AndAlso Me.ScheduleSourceCode = "ORD" Then
                        MyBase.PlaceOnHold = False
                    End If
                ElseIf Me.ReservationStatusCodeString = "ON_HOLD" Then
                    Me.ReservationStatusCode.Code = ""
                    MyBase.PlaceOnHold = False
                End If
                Me.NotifyPropertyChanged("ReservationStatusCode")
            End Set
        End Property

        ''' <summary>
        ''' Restores the hold flag from the loaded status. An ON_HOLD reservation that is internal
        ''' or order-driven (ORD) ends with the flag False.
        ''' </summary>
        Private Sub SetPlaceOnHold()
            Dim bIsOnHold As Boolean = StringsEqual(MyBase.ReservationStatusCodeString, "ON_HOLD")
            If bIsOnHold AndAlso Not Me.InternalReservationFlag Then
                MyBase.PlaceOnHold = bIsOnHold
                If Me.ScheduleSourceCode = "ORD" Then
                    MyBase.PlaceOnHold = False
                End If
            ElseIf Me.ReservationStatusCodeString = "ON_HOLD" Then
                MyBase.PlaceOnHold = False
            End If
        End Sub

        ''' <summary>
        ''' Restores the internal flag from the loaded status; an INTERNAL status on a schedule that
        ''' has an order number leaves the flag False.
        ''' </summary>
        Private Sub SetInternalReservation()
            Dim bIsInternalReservationFlag As Boolean = StringsEqual(MyBase.ReservationStatusCodeString, "INTERNAL")
            If bIsInternalReservationFlag AndAlso Me.OrderNumber.Length = 0 Then
                MyBase.InternalReservationFlag = bIsInternalReservationFlag
            ElseIf Me.ReservationStatusCodeString = "INTERNAL" Then
                MyBase.InternalReservationFlag = False
            End If
        End Sub

        Public Overrides Property InternalReservationFlag() As Boolean
            Get
                Return MyBase.InternalReservationFlag
            End Get
            Set(ByVal value As Boolean)
                ' Internal is allowed only without an order, or in pricing-only mode, and never
                ' while on hold, mirroring the hold setter so the two flags stay exclusive.
                If value AndAlso (Me.OrderNumber.Length = 0 OrElse Me.IsPricingOnly) AndAlso Not Me.PlaceOnHold Then
                    Me.ReservationStatusCode.Code = "INTERNAL"
                    MyBase.InternalReservationFlag = value
                ElseIf Me.ReservationStatusCodeString = "INTERNAL" Then
                    Me.ReservationStatusCode.Code = ""
                    MyBase.InternalReservationFlag = False
                End If
                Me.NotifyPropertyChanged("ReservationStatusCode")
            End Set
        End Property

        ''' <summary>
        ''' A contact with a known customer record fills contact name, email and phone. An empty
        ''' bill customer is defaulted to the contact, which through the bill setter can also
        ''' default the ship customer and the product.
        ''' </summary>
        Public Overrides Property PrimaryContactCustomerID() As String
            Get
                Return MyBase.PrimaryContactCustomerID
            End Get
            Set(ByVal value As String)
                MyBase.PrimaryContactCustomerID = value
                'Set primarycontact name and bill customerid is null
                If Me.PrimaryContactCustomerID.Length > 0 AndAlso Me.ContactCustomer IsNot Nothing Then
                    Me.PrimaryContact = Me.ContactCustomer.LabelName
                    Me.ContactEmail = Me.ContactCustomer.PrimaryEmailAddress
                    Me.ContactPhone = Me.ContactCustomer.PrimaryPhone
                    If Me.BillMasterCustomerId.Length = 0 Then
                        Me.BillMasterCustomerId = Me.PrimaryContactCustomerID
                        Me.BillSubCustomerId = Me.PrimaryContactSubCustomer
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' A non-empty bill customer defaults an empty ship customer and, when no product is set,
        ''' picks the default reservation product. Clearing the bill customer while a different ship
        ''' customer exists puts the ship customer back as bill. With an order number, the first
        ''' order's bill customer is kept in step, and its sub-customer is reset to 0.
        ''' </summary>
        Public Overrides Property BillMasterCustomerId() As String
            Get
                Return MyBase.BillMasterCustomerId
            End Get
            Set(ByVal value As String)

                MyBase.BillMasterCustomerId = value

                If Me.BillMasterCustomerId.Length > 0 Then
                    If Me.ShipMasterCustomerId.Length = 0 Then
                        Me.ShipMasterCustomerId = Me.BillMasterCustomerId
                        Me.ShipSubCustomerId = Me.BillSubCustomerId
                    End If
                    If Me.ProductId = 0 Then
                        Me.ProductId = Me.GetDefaultProductId()
                    End If
                ElseIf Me.ShipMasterCustomerId.Length > 0 AndAlso value.Length = 0 AndAlso Not StringsEqual(Me.BillMasterCustomerId, Me.ShipMasterCustomerId) Then
                    MyBase.BillMasterCustomerId = Me.ShipMasterCustomerId
                    MyBase.BillSubCustomerId = Me.ShipSubCustomerId
                End If


                ' OrderMasters.Item(0) expects the order to be loaded whenever the schedule has an
                ' order number.
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderMasters IsNot Nothing AndAlso Not StringsEqual(Me.OrderMasters.Item(0).BillMasterCustomerId, Me.BillMasterCustomerId) Then
                    Me.OrderMasters.Item(0).BillMasterCustomerId = Me.BillMasterCustomerId
                    Me.OrderMasters.Item(0).BillSubCustomerId = 0
                End If

            End Set
        End Property

        ''' <summary>
        ''' A ship customer entered with no bill customer fills the bill customer from the primary
        ''' contact. Clearing the ship customer while a different bill customer exists puts the bill
        ''' customer back as ship. An order's ship customer is kept in step, and its sub-customer is
        ''' reset to 0.
        ''' </summary>
        Public Overrides Property ShipMasterCustomerId() As String
            Get
                Return MyBase.ShipMasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.ShipMasterCustomerId = value
                If Me.ShipMasterCustomerId.Length > 0 AndAlso Me.BillMasterCustomerId.Length = 0 Then
                    If Not StringsEqual(Me.BillMasterCustomerId, Me.PrimaryContactCustomerID) Then
                        Me.BillMasterCustomerId = Me.PrimaryContactCustomerID
                        Me.BillSubCustomerId = Me.PrimaryContactSubCustomer
                    End If
                ElseIf Me.BillMasterCustomerId.Length > 0 AndAlso value.Length = 0 AndAlso Not StringsEqual(Me.ShipMasterCustomerId, Me.BillMasterCustomerId) Then
                    MyBase.ShipMasterCustomerId = Me.BillMasterCustomerId
                    MyBase.ShipSubCustomerId = Me.BillSubCustomerId
                End If


                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderMasters IsNot Nothing AndAlso Not StringsEqual(Me.OrderMasters.Item(0).ShipMasterCustomerId, Me.ShipMasterCustomerId) Then
                    Me.OrderMasters.Item(0).ShipMasterCustomerId = Me.ShipMasterCustomerId
                    Me.OrderMasters.Item(0).ShipSubCustomerId = 0
                End If

            End Set
        End Property

        ''' <summary>
        ''' An unset end defaults to one hour after the new start, for example start 9:00 gives end
        ''' 10:00. If revenue is already recognised for the new dates, only the start is reverted,
        ''' and a defaulted end stays.
        ''' </summary>
        Public Overrides Property StartDate() As Date
            Get
                Return MyBase.StartDate
            End Get
            Set(value As Date)
                Dim dtold As Date = MyBase.StartDate
                MyBase.StartDate = value
                If MyBase.EndDate = Date.MinValue Then
                    MyBase.EndDate = MyBase.StartDate.AddMinutes(60)
                End If

                If IsRevenueRecognized(value, Me.EndDate) Then
                    MyBase.StartDate = dtold
                End If

            End Set
        End Property

        ''' <summary>
        ''' The old end date is restored when the new dates would move a reservation whose revenue
        ''' is already recognised.
        ''' </summary>
        Public Overrides Property EndDate() As Date
            Get
                Return MyBase.EndDate
            End Get
            Set(value As Date)
                Dim dtold As Date = MyBase.EndDate
                MyBase.EndDate = value

                If IsRevenueRecognized(Me.StartDate, value) Then
                    MyBase.EndDate = dtold
                End If
            End Set
        End Property

        ''' <summary>
        ''' Applies only to saved FAC-product schedules with an order. It uses the product account
        ''' in force on the order date: method BEGIN tests the new start, while END, SPECDATE and
        ''' YEAREND test the new end. Any other method never blocks, and the result also sets or
        ''' clears the date-change issue.
        ''' </summary>
        Public Overrides Function IsRevenueRecognized(NewStartDate As Date, NewEndDate As Date) As Boolean
            Dim bIsRevenueRecognized As Boolean = False
            InvalidDateChangeAfterRevenueRecognized.Assert(False, Me)
            If Not Me.IsNewObjectFlag AndAlso Me.OrderNumber.Length > 0 AndAlso Me.ProductId > 0 AndAlso Me.ProductInfo.IsFACProduct Then
                Dim FACOrderAccount As IProductAccount
                FACOrderAccount = Me.ProductInfo.Accounts.GetProductAccountForDate(Me.OrderDetailReservation.OrderDate)
                If FACOrderAccount IsNot Nothing Then
                    If StringsEqual(FACOrderAccount.RevenueRecogMethodCodeString, "BEGIN") Then
                        bIsRevenueRecognized = Me.IsRevenueRecognizedForDate(NewStartDate)
                    ElseIf StringInArr(FACOrderAccount.RevenueRecogMethodCodeString, {"END", "SPECDATE", "YEAREND"}) Then
                        bIsRevenueRecognized = Me.IsRevenueRecognizedForDate(NewEndDate)
                    End If
                End If
            End If

            InvalidDateChangeAfterRevenueRecognized.Assert(bIsRevenueRecognized, Me)
            Return bIsRevenueRecognized

        End Function

        ''' <summary>
        ''' Returns a new collection on every read, holding every line of the first order that
        ''' carries this schedule's id.
        ''' </summary>
        Public Overrides ReadOnly Property ReservationOrderDetails As IOrderDetails
            Get
                Dim oOrderDetailreservation As IOrderDetail
                Dim oOrderDetails As IOrderDetails
                Dim oOrderDetailreservations() As IBusinessObject

                oOrderDetails = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetails")
                If oOrderDetails IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.OrderNumber) Then
                    oOrderDetailreservations = Me.OrderMasters.Item(0).Details.FindAll("MeetingRoomScheduleMasterId", Me.MeetingRoomScheduleMasterId)
                    For i As Integer = 0 To oOrderDetailreservations.Length - 1
                        oOrderDetails.Add(DirectCast(oOrderDetailreservations(i), IOrderDetail))
                    Next
                End If

                Return oOrderDetails

            End Get
        End Property

        Public Overrides ReadOnly Property ReservationOtherFeesUnitPrice() As Decimal
            Get
                Dim decOtherFeesUnitPrice As Decimal = 0

                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then

                    ' Other fees are the FEES and FOODSERVICE lines of this schedule, with unit
                    ' price multiplied by quantity.
                    decOtherFeesUnitPrice = Me.SumAmounts("DisplayUnitPrice", "OTHER")

                End If
                Return decOtherFeesUnitPrice
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationOtherFees() As Decimal
            Get

                Dim decOtherFees As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    decOtherFees = Me.SumAmounts("DisplayTotalAmount", "OTHER")
                End If
                Return decOtherFees
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationUnitPrice() As Decimal
            Get
                Dim decUnitPrice As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then

                    decUnitPrice = SumAmounts("DisplayUnitPrice", "RESERVATION")

                End If
                Return decUnitPrice
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationTaxAmount() As Decimal
            Get
                Dim decTaxAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then

                    ' Tax, discount, coupon, cancellation and paid amounts sum the named value
                    ' over every line of this schedule.
                    decTaxAmount = SumAmounts("DisplayTaxAmount", "ALL")

                End If
                Return decTaxAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationConsolidatedTotalAmount() As Decimal
            Get
                ' Room reservation total plus other fees; each part is already 0 when there is no
                ' order or reservation line.
                Return Decimal.Add(ReservationTotalAmount, ReservationOtherFees)
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationDiscountAmount() As Decimal
            Get
                Dim decDiscountAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    decDiscountAmount = SumAmounts("DisplayUnitDiscount", "ALL")
                End If
                Return decDiscountAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationCouponAmount() As Decimal
            Get
                Dim decCouponAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    decCouponAmount = SumAmounts("DisplayCouponAmount", "ALL")
                End If
                Return decCouponAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationCancellationAmount() As Decimal
            Get
                Dim decCancellationAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    decCancellationAmount = SumAmounts("DisplayCancellationAmount", "ALL")
                End If
                Return decCancellationAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationPaidAmount() As Decimal
            Get
                Dim decPaidAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    decPaidAmount = SumAmounts("PaidAmount", "ALL")
                End If
                Return decPaidAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReservationBalanceAmount() As Decimal
            Get
                Dim decBalanceAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then
                    ' Balance is reservation total plus other fees minus paid, for example 300 +
                    ' 40 - 100 = 240.
                    decBalanceAmount = Decimal.Subtract(Decimal.Add(Me.ReservationTotalAmount, Me.ReservationOtherFees), Me.ReservationPaidAmount)
                End If
                Return decBalanceAmount
            End Get
        End Property


        Public Overrides ReadOnly Property ReservationTotalAmount() As Decimal
            Get
                Dim decTotalAmount As Decimal = 0
                If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then

                    If Not String.IsNullOrEmpty(Me.OrderNumber) AndAlso Me.OrderDetailReservation IsNot Nothing Then

                        decTotalAmount = SumAmounts("DisplayTotalAmount", "RESERVATION")

                    End If
                End If
                Return decTotalAmount
            End Get
        End Property

        ''' <summary>
        ''' Sums a named value over the first order's lines that carry this schedule's id.
        ''' RESERVATION keeps ROOMRESERVATION lines, OTHER keeps FEES and FOODSERVICE lines, and ALL
        ''' keeps every line. An unknown sum type returns 0.
        ''' </summary>
        Private Function SumAmounts(ByVal PropertyName As String, ByVal SumType As String) As Decimal
            Dim SumAmount As Decimal = 0

            Select Case SumType
                Case "RESERVATION"
                    For Each oOrderDetailFea As IOrderDetail In Me.OrderMasters(0).Details

                        If StringsEqual(oOrderDetailFea.ProductTypeCodeString, "ROOMRESERVATION") AndAlso oOrderDetailFea.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId Then

                            ' Unit prices are weighted by order quantity, so a line priced 50 with
                            ' quantity 3 adds 150, while other properties are added as they are.
                            If StringsEqual(PropertyName, "DisplayUnitPrice") Then
                                SumAmount = Decimal.Add(SumAmount, Decimal.Multiply(CDec(oOrderDetailFea.GetPropertyValue(PropertyName)), CDec(oOrderDetailFea.OrderQuantity)))

                            Else
                                SumAmount = Decimal.Add(SumAmount, CDec(oOrderDetailFea.GetPropertyValue(PropertyName)))

                            End If


                        End If


                    Next
                Case "ALL"
                    For Each oOrderDetail As IOrderDetail In Me.OrderMasters(0).Details
                        If oOrderDetail.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId Then
                            SumAmount = Decimal.Add(SumAmount, CDec(oOrderDetail.GetPropertyValue(PropertyName)))
                        End If
                    Next
                Case "OTHER"
                    For Each oOrderDetail As IOrderDetail In Me.OrderMasters(0).Details

                        If StringInArr(oOrderDetail.ProductTypeCodeString, {"FEES", "FOODSERVICE"}) AndAlso oOrderDetail.MeetingRoomScheduleMasterId = Me.MeetingRoomScheduleMasterId Then

                            If StringsEqual(PropertyName, "DisplayUnitPrice") Then
                                SumAmount = Decimal.Add(SumAmount, Decimal.Multiply(CDec(oOrderDetail.GetPropertyValue(PropertyName)), CDec(oOrderDetail.OrderQuantity)))
                            Else
                                SumAmount = Decimal.Add(SumAmount, CDec(oOrderDetail.GetPropertyValue(PropertyName)))
                            End If
                        End If
                    Next

            End Select

            Return SumAmount
        End Function

    End Class
End Namespace

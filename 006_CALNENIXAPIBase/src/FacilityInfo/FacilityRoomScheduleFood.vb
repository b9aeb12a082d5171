' Models a food service scheduled within a room reservation and, when it is marked as paid, ties
' it to an order line on that reservation's order. The reservation is the parent object, cached by
' RoomReservation. Reading IsRoomReservationOrderExists also loads the reservation's first order
' master into _OrderMaster, which FoodServiceDetail, CreateFoodServicesOrderDetail and
' DeleteOrderLine then use, so that check must run before them. The LinkedToOrder setter creates
' or removes the order line, and the date setters keep the food dates inside the reservation's
' window.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.IssueTypes
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo

Namespace FacilityInfo
    <Serializable()> _
    Public Class FacilityRoomScheduleFood
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityRoomScheduleFood

        ''' <summary>
        ''' Loaded only as a side effect of reading IsRoomReservationOrderExists.
        ''' </summary>
        Private _OrderMaster As IOrderMaster
        ''' <summary>
        ''' Holds the paid order line, which FoodServiceDetail finds or
        ''' CreateFoodServicesOrderDetail makes, and which DeleteOrderLine clears.
        ''' </summary>
        Private _OrderFoodServiceDetail As IOrderDetail
        Private _RoomReservation As IMeetingRoomScheduleMaster

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Private functional part"

        ''' <summary>
        ''' This getter has a side effect: each read reassigns _OrderMaster from OrderMasters(0), so
        ''' the result reflects the reservation's first order at that moment.
        ''' </summary>
        Private ReadOnly Property IsRoomReservationOrderExists() As Boolean
            Get
                If RoomReservation Is Nothing Then
                    Return False
                End If

                _OrderMaster = RoomReservation.OrderMasters(0)

                If _OrderMaster Is Nothing Then
                    Return False
                End If

                Return True
            End Get
        End Property

        ''' <summary>
        ''' Matches the product code against the reservation's food service products; a code not in
        ''' that list returns 0.
        ''' </summary>
        Private Function GetFoodServiceProductId(ByVal FoodServiceProduct As String) As Long
            Dim oProduct As IProduct, ProductId As Long

            ProductId = 0

            oProduct = RoomReservation.ProductInfo.FoodServiceProducts.FindObject("ProductCode", FoodServiceProduct)

            If Not oProduct Is Nothing Then
                ProductId = oProduct.ProductId
            End If

            Return ProductId

        End Function

        Private Sub SetDefaultFoodServiceProduct()

            ' A default is chosen only when exactly one food service product exists. With two or
            ' more, the code stays empty, and the LinkedToOrder setter then reports that a product
            ' must be selected.
            If RoomReservation.ProductInfo.FoodServiceProducts.Count = 1 Then
                Me.FoodServiceProduct = RoomReservation.ProductInfo.FoodServiceProducts(0).ProductCode
            End If

        End Sub

        ''' <summary>
        ''' Clearing the cached line and both order keys stops FoodServiceDetail from finding the
        ''' removed line again, since its lookup needs a non-empty OrderNumber. This relies on
        ''' _OrderMaster having been loaded.
        ''' </summary>
        Private Sub DeleteOrderLine()

            _OrderMaster.Details.Remove(Me.FoodServiceDetail)

            _OrderFoodServiceDetail = Nothing

            SetNull("OrderNumber")
            SetNull("OrderLineNumber")

        End Sub

#End Region


#Region "Properties"

        Public Overrides ReadOnly Property IsDeleteAllowed() As Boolean
            Get
                ' order detail exits, but not paid food
                If Not RoomReservation Is Nothing AndAlso Not FoodServiceDetail Is Nothing Then
                    ' For example, a saved food with an invoiced line in status P and nothing paid
                    ' returns False from this first test, before the unpaid-P branch is reached.
                    If Not Me.IsNewObjectFlag AndAlso FoodServiceDetail.InvoiceNumber.Length > 0 AndAlso Not StringsEqual(FoodServiceDetail.LineStatusCodeString, "C") Then
                        Return False
                        'paid food order and not paid
                    ElseIf StringsEqual(FoodServiceDetail.LineStatusCodeString, "P") AndAlso FoodServiceDetail.PaidAmount = 0 Then
                        Return True
                        'order detail exists and paid
                    ElseIf FoodServiceDetail.PaidAmount > 0 Then
                        Return False
                    End If
                End If

                Return True
            End Get
        End Property

#End Region

#Region "Methods"
        Public Overrides Sub Validate()

            MyBase.Validate()

        End Sub

        ''' <summary>
        ''' New rows take the reservation's dates through the overriding setters, so the range
        ''' checks run and pass for these values.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            If Not RoomReservation Is Nothing Then
                StartDate = RoomReservation.StartDate
                EndDate = RoomReservation.EndDate
            End If

        End Sub

        ''' <summary>
        ''' Restores the product code of a loaded, linked row from its order line's ProductCode.
        ''' </summary>
        Public Overrides Sub OnFillComplete()

            MyBase.OnFillComplete()

            ' complete input for room services
            If OrderNumber.Length > 0 AndAlso Not FoodServiceDetail Is Nothing Then
                FoodServiceProduct = FoodServiceDetail.ProductCode
            End If
        End Sub

#End Region

#Region "IOrderedScheduleReservation  custom part"

        ''' <summary>
        ''' Filled once from a parent that is a room schedule master and then kept; later reads do
        ''' not look at ParentObject again.
        ''' </summary>
        Private ReadOnly Property RoomReservation() As IMeetingRoomScheduleMaster
            Get
                If _RoomReservation Is Nothing AndAlso Not Me.ParentObject Is Nothing _
                   AndAlso TypeOf Me.ParentObject Is IMeetingRoomScheduleMaster Then

                    _RoomReservation = ParentObject

                End If

                Return _RoomReservation
            End Get
        End Property

        Public Overrides Property LinkedToOrder() As Boolean
            Get
                Return MyBase.LinkedToOrder
            End Get

            Set(ByVal value As Boolean)
                ' Without a reservation or its order, the link is forced off and nothing else
                ' runs. Otherwise the value is stored and earlier user-action issues are cleared.
                If RoomReservation Is Nothing OrElse Not IsRoomReservationOrderExists Then
                    MyBase.LinkedToOrder = False
                    Return
                Else
                    MyBase.LinkedToOrder = value
                    InvalidUserActionIssue.Assert(False, Me, "")
                End If

                ' Turning the link on with no line yet proceeds in steps. With no paid food
                ' products, the link reverts with an issue. A blank code tries the single-product
                ' default. A line is then created for the code, or the link reverts with a request
                ' to pick a product.
                If value Then
                    ' adding record and order detail is not exists, create order detail
                    If FoodServiceDetail Is Nothing Then
                        If RoomReservation.PaidFoodServicesList.Count = 0 Then
                            ' food service product does not exists
                            MyBase.LinkedToOrder = False
                            InvalidUserActionIssue.Assert(True, Me, "The room reservation does not have a food services product defined." + _
                                                                    "Paid food services requires a product of type FOODSERVICE ")
                            Return
                        ElseIf FoodServiceProduct.Length = 0 Then
                            SetDefaultFoodServiceProduct()
                        End If

                        ' GetFoodServiceProductId returns 0 when the code is not among the
                        ' reservation's products, and that id is passed on as given.
                        If FoodServiceProduct.Length > 0 Then
                            ' adding record and order detail is not exists, create order detail
                            CreateFoodServicesOrderDetail(GetFoodServiceProductId(FoodServiceProduct))
                        Else
                            MyBase.LinkedToOrder = False
                            InvalidUserActionIssue.Assert(True, Me, "Food services product has to be selected before a paid food services order line can be created.")
                        End If

                    End If
                Else
                    ' was originically add paid food order, now click against
                    If Not FoodServiceDetail Is Nothing AndAlso Not Me.IsDeletedFromOrder Then
                        ' order detail exists and paid food not paid - delete it
                        If FoodServiceDetail.IsNewObjectFlag OrElse _
                           (StringsEqual(FoodServiceDetail.LineStatusCodeString, "P") AndAlso FoodServiceDetail.PaidAmount = 0) Then
                            ' Reached when the link is turned off for a line that is new, or in
                            ' status P with PaidAmount 0. Removing the line also clears the
                            ' product, so the row returns to an unlinked state.
                            DeleteOrderLine()
                            MyBase.LinkedToOrder = False
                            FoodServiceProduct = String.Empty
                            'order exists and it is paid, do nothing
                        Else
                            ' Any other line, for instance one with 25 paid, stays on the order,
                            ' and the link is set back to True.
                            MyBase.LinkedToOrder = True
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' The line is looked up lazily by OrderNumber and OrderLineNumber. The AndAlso order
        ''' matters, because IsRoomReservationOrderExists loads _OrderMaster just before it is
        ''' searched. The found line stays cached until DeleteOrderLine clears it.
        ''' </summary>
        Public Overrides ReadOnly Property FoodServiceDetail() As IOrderDetail
            Get

                If _OrderFoodServiceDetail Is Nothing AndAlso OrderNumber.Length > 0 AndAlso IsRoomReservationOrderExists Then
                    Dim Keys As New System.Collections.Specialized.ListDictionary()

                    Keys.Add("OrderNumber", OrderNumber)
                    Keys.Add("OrderLineNumber", OrderLineNumber)

                    _OrderFoodServiceDetail = _OrderMaster.Details.FindObject(Keys)
                End If

                Return _OrderFoodServiceDetail

            End Get
        End Property

        ''' <summary>
        ''' Builds a second-level line related to the reservation's own order line and copies the
        ''' facility and product onto it. It then writes the new line's order number and line number
        ''' back to this row, so FoodServiceDetail can find the line later.
        ''' </summary>
        Public Overrides Function CreateFoodServicesOrderDetail(ByVal SubProductId As Long) As Boolean

            InvalidUserActionIssue.Assert(False, Me, "")

            If Not IsRoomReservationOrderExists Then
                InvalidUserActionIssue.Assert(True, Me, "Room Reservation order must exists to create paid food services order line.")
                Return False
            End If

            'create a new order line
            _OrderFoodServiceDetail = _OrderMaster.Details.AddNew

            With _OrderFoodServiceDetail

                .LineLevel = 2
                ' _RoomReservation is already filled here because IsRoomReservationOrderExists
                ' went through the RoomReservation property.
                .RelatedLineNumber = _RoomReservation.OrderLineNumber
                .FacilityId = _RoomReservation.FacilityMasterCustomer

                .ProductId = SubProductId

                'Allow write on the reservation
                .[ReadOnly]("MeetingRoomScheduleMasterId") = False
                ' The read-only flag on MeetingRoomScheduleMasterId is lifted just before this
                ' write so that the line can carry the reservation id.
                .MeetingRoomScheduleMasterId = _RoomReservation.MeetingRoomScheduleMasterId

                OrderNumber = _OrderFoodServiceDetail.OrderNumber
                OrderLineNumber = _OrderFoodServiceDetail.OrderLineNumber

            End With

            ' The result comes from the new line's dirty flag, not from whether AddNew succeeded.
            Return Not _OrderFoodServiceDetail.IsLineDirty

        End Function

        ''' <summary>
        ''' This getter can change data. An unpaid status P line is unlinked, which deletes it
        ''' through the LinkedToOrder setter. Any other numbered line is passed to its order
        ''' master's Delete, and a False result stops the deletion. Only after that does the base
        ''' decision apply.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim Result As Boolean = True

                InvalidUserActionIssue.Assert(False, Me, "")

                If Not RoomReservation Is Nothing AndAlso Not FoodServiceDetail Is Nothing Then

                    If Not IsCanDelete() Then
                        Return False
                    End If


                    If StringsEqual(FoodServiceDetail.LineStatusCodeString, "P") AndAlso _
                       FoodServiceDetail.PaidAmount = 0 Then
                        LinkedToOrder = False
                    ElseIf FoodServiceDetail.OrderLineNumber <> 0 Then
                        ' A line number of 0 skips this call, so such a line is neither deleted
                        ' nor blocks deletion here.
                        Result = FoodServiceDetail.OrderMaster.Delete(FoodServiceDetail.OrderLineNumber)

                        If Not Result Then
                            Return False
                        End If
                    End If

                End If

                Return MyBase.CanDelete

            End Get
        End Property

        ''' <summary>
        ''' Blocks deletion when this row is still new but its order line is already saved.
        ''' </summary>
        Private Function IsCanDelete() As Boolean

            If Not RoomReservation Is Nothing AndAlso Not FoodServiceDetail Is Nothing Then
                ' cannot delete, if header is not saved
                If Me.IsNewObjectFlag AndAlso Not FoodServiceDetail.IsNewObjectFlag Then
                    Return False
                End If
            End If

            Return True

        End Function


        ''' <summary>
        ''' The new date is kept even when it is too early. The setter clears the shared date issue,
        ''' raises it again when the reservation starts later (for example, reservation 9:00 and
        ''' value 8:30), and notifies so that views refresh.
        ''' </summary>
        Public Overrides Property StartDate() As Date
            Get
                Return MyBase.StartDate
            End Get

            Set(ByVal value As Date)
                Dim OldDate As Date = MyBase.StartDate
                MyBase.StartDate = value
                InvalidDateIssue.Assert(Me, False, "")

                If Not Me.RoomReservation Is Nothing Then
                    ' date cannot be less than room reservation start date
                    If (RoomReservation.StartDate > value) Then
                        InvalidDateIssue.Assert(Me, True, "Food service start date cannot be less than the Room Reservation start date.")
                        NotifyPropertyChanged("StartDate")
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' An end later than the reservation end, say 19:00 against 18:00, is stored but flagged,
        ''' and the notification lets views refresh.
        ''' </summary>
        Public Overrides Property EndDate() As Date
            Get
                Return MyBase.EndDate
            End Get

            Set(ByVal value As Date)
                Dim OldDate As Date = MyBase.EndDate
                MyBase.EndDate = value
                InvalidDateIssue.Assert(Me, False, "")

                If Not Me.RoomReservation Is Nothing Then
                    ' the start date keeps its own check while the shared issue is reset
                    If (RoomReservation.StartDate > MyBase.StartDate) Then
                        InvalidDateIssue.Assert(Me, True, "Food service start date cannot be less than the Room Reservation start date.")
                    End If
                    ' date cannot be greater than room reservation end date
                    If (RoomReservation.EndDate < value) Then
                        InvalidDateIssue.Assert(Me, True, "Food service end date cannot be greater than the Room Reservation end date.")
                        NotifyPropertyChanged("EndDate")
                    End If
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace

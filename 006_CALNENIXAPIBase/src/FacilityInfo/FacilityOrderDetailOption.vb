' Adds reservation-bound date rules to the generated facility order option type. When the parent
' order detail carries a room reservation, the two date setters reject values that fall outside
' that reservation's effective window. A rejected value is rolled back to the prior date and
' reported through InvalidDateIssue. BuildRow also seeds new rows with the reservation's dates and
' a quantity of one.
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.IssueTypes
Imports CALNENIX.API.Base.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo

Namespace FacilityInfo

    <Serializable()> _
    Public Class FacilityOrderDetailOption
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityOrderDetailOption

        ''' <summary>
        ''' Set only when the parent is an order detail, in OnFillComplete or BuildRow. The date
        ''' setters skip the reservation check while it is not set.
        ''' </summary>
        Private _oDetail As IOrderDetail

#Region "Constructors"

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

#End Region

#Region "Declarations"

        ''' <summary>
        ''' Loaded rows only capture the parent here; their stored dates are not changed.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is IOrderDetail Then
                _oDetail = ParentObject

            End If

        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is IOrderDetail Then
                _oDetail = ParentObject

                ' Seeding uses the reservation's StartDate and EndDate, while the setters compare
                ' against EffectiveStartDate and EffectiveEndDate.
                If (_oDetail.MeetingRoomScheduleMasterId > 0) AndAlso Not _oDetail.RoomReservationInfo Is Nothing Then
                    ' These assignments go through the overridden setters below, so the seed
                    ' values are checked against the same reservation as they are stored.
                    Me.OptionBeginDate = _oDetail.RoomReservationInfo.StartDate
                    Me.OptionEndDate = _oDetail.RoomReservationInfo.EndDate
                    Me.Quantity = 1
                End If

            End If

        End Sub


        Public Overrides Property OptionBeginDate() As Date
            Get
                Return MyBase.OptionBeginDate
            End Get

            Set(ByVal value As Date)
                ' The old value is kept so that a rejected date can be restored. The new value is
                ' stored first, and the shared date issue is cleared before the check runs.
                Dim OldDate = MyBase.OptionBeginDate

                MyBase.OptionBeginDate = value
                InvalidDateIssue.Assert(Me, False, "")


                If Not _oDetail Is Nothing AndAlso (_oDetail.MeetingRoomScheduleMasterId > 0) AndAlso Not _oDetail.RoomReservationInfo Is Nothing Then
                    ' For example, an effective start of 9:00 with a value of 8:00 raises the
                    ' issue and restores the old date, while a value of 9:00 is accepted because
                    ' only a strictly later start rejects it.
                    If _oDetail.RoomReservationInfo.EffectiveStartDate > value Then
                        InvalidDateIssue.Assert(Me, True, "Option start date cannot be less than the Room Reservation start date.")
                        MyBase.OptionBeginDate = OldDate
                        NotifyPropertyChanged("OptionBeginDate")
                    End If
                End If

            End Set
        End Property

        Public Overrides Property OptionEndDate() As Date
            Get
                Return MyBase.OptionEndDate
            End Get

            Set(ByVal value As Date)
                Dim OldDate = MyBase.OptionEndDate
                MyBase.OptionEndDate = value
                InvalidDateIssue.Assert(Me, False, "")

                If Not _oDetail Is Nothing AndAlso (_oDetail.MeetingRoomScheduleMasterId > 0) AndAlso Not _oDetail.RoomReservationInfo Is Nothing Then
                    ' This mirrors the begin-date rule: an end after the effective end, say 18:30
                    ' against 18:00, is rolled back, and the notification lets bound views reread
                    ' the restored value.
                    If _oDetail.RoomReservationInfo.EffectiveEndDate < value Then
                        InvalidDateIssue.Assert(Me, True, "Option end date cannot be greater than the Room Reservation end date.")
                        MyBase.OptionEndDate = OldDate
                        NotifyPropertyChanged("OptionEndDate")
                    End If
                End If

            End Set
        End Property


#End Region

    End Class
End Namespace

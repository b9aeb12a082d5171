' Adds reservation-aware behaviour to a facility room schedule option, and defines two validation
' issue types that this and other objects raise. When the option's parent is a meeting room
' schedule master, BuildRow seeds the option's dates from it. The overridden date setters then
' compare the option's dates with the reservation's effective dates and record or clear an
' InvalidDateIssue. Each issue class keys itself by the owning object's Guid plus its own type
' name, so Assert can later find and remove the same issue. The reservation is read through a
' lazily cached property, so the date checks apply only once the parent is attached.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo

Namespace FacilityInfo

#Region "FacilityRoomScheduleOption"

    <Serializable()> Public Class FacilityRoomScheduleOption
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityRoomScheduleOption

#Region "Instance Declarations"

        ''' <summary>
        ''' Holds the first order master of the reservation; only IsRoomReservationOrderExists
        ''' writes it, as a side effect of being read.
        ''' </summary>
        Private _OrderMaster As IOrderMaster
        ''' <summary>
        ''' Cache for the parent reservation, filled on the first successful read of RoomReservation
        ''' and not reset afterwards.
        ''' </summary>
        Private _RoomReservation As IMeetingRoomScheduleMaster

#End Region

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Returns the parent as a schedule master when it implements that interface, and caches
        ''' it. While the parent is missing or of another type it returns Nothing and tries again on
        ''' the next read.
        ''' </summary>
        Private ReadOnly Property RoomReservation As IMeetingRoomScheduleMaster
            Get
                If _RoomReservation Is Nothing AndAlso Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMeetingRoomScheduleMaster Then
                    _RoomReservation = CType(Me.ParentObject, IMeetingRoomScheduleMaster)
                End If
                Return _RoomReservation
            End Get
        End Property

        ''' <summary>
        ''' True only when a reservation parent exists and its first order master is not Nothing;
        ''' reading it also replaces _OrderMaster with that first entry.
        ''' </summary>
        Private ReadOnly Property IsRoomReservationOrderExists As Boolean
            Get
                Dim OrderExists As Boolean = True
                If RoomReservation Is Nothing Then
                    OrderExists = False
                Else
                    _OrderMaster = RoomReservation.OrderMasters(0)
                    If _OrderMaster Is Nothing Then
                        OrderExists = False
                    End If
                End If
                Return OrderExists
            End Get
        End Property

        Public Overrides Property OptionStartDate As Date
            Get
                Return MyBase.OptionStartDate
            End Get
            Set(ByVal value As Date)
                Dim OldValue As Date = MyBase.OptionStartDate
                MyBase.OptionStartDate = value
                ' Clears any earlier date issue first, so the issue reflects only the latest
                ' assignment. Both date setters share one issue key. Setting the start date
                ' therefore clears an end-date issue, while the end-date setter checks both dates.
                InvalidDateIssue.Assert(Me, False, "")
                ' For example, with a reservation effective from day 10, a start of day 9 raises
                ' the issue, while day 10 or later leaves it cleared; without a reservation parent
                ' no check runs.
                If RoomReservation IsNot Nothing AndAlso RoomReservation.EffectiveStartDate > value Then
                    InvalidDateIssue.Assert(Me, True, "Option start date cannot be less than the Room Reservation start date.")
                    Me.NotifyPropertyChanged("OptionStartDate")
                End If
            End Set
        End Property

        Public Overrides Property OptionEndDate As Date
            Get
                Return MyBase.OptionEndDate
            End Get
            Set(ByVal value As Date)
                Dim OldValue As Date = MyBase.OptionEndDate
                MyBase.OptionEndDate = value
                ' Re-checks the stored start date before the new end date, so a start-date problem
                ' keeps priority; only one message can stand at a time because both checks share
                ' the issue key.
                InvalidDateIssue.Assert(Me, False, "")
                If RoomReservation IsNot Nothing AndAlso RoomReservation.EffectiveStartDate > MyBase.OptionStartDate Then
                    InvalidDateIssue.Assert(Me, True, "Option start date cannot be less than the Room Reservation start date.")
                ElseIf RoomReservation IsNot Nothing AndAlso RoomReservation.EffectiveEndDate < value Then
                    ' Reached only when the start date passes; an end after the reservation's
                    ' effective end, such as day 21 against an end of day 20, raises this issue.
                    InvalidDateIssue.Assert(Me, True, "Option end date cannot be greater than the Room Reservation end date.")
                    Me.NotifyPropertyChanged("OptionEndDate")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' After the base row is built, seeds a new option from a schedule master parent: its
        ''' StartDate and EndDate (not the effective dates), a quantity of one, and a read-only link
        ''' field.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMeetingRoomScheduleMaster Then
                ' Assigns through the overridden setters so the date checks run; start is set
                ' before end because the end setter re-reads the stored start date.
                OptionStartDate = CType(Me.ParentObject, IMeetingRoomScheduleMaster).StartDate
                OptionEndDate = CType(Me.ParentObject, IMeetingRoomScheduleMaster).EndDate
                Me.Quantity = 1
                Me.[ReadOnly]("MeetingRoomScheduleMasterId") = True
            End If
        End Sub

#End Region

    End Class

#End Region

#Region "Issues"

    ''' <summary>
    ''' Error-level issue that carries a caller-supplied message under a fixed caption.
    ''' </summary>
    <Serializable()> Public Class InvalidUserActionIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrMessage, New String() {})
            MyBase.Caption = "Invalid User Action Issue"
        End Sub

        ''' <summary>
        ''' Builds the lookup key from the object's Guid and this type's full name, so Assert finds
        ''' the issue for one object whatever its message.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidUserActionIssue).FullName)
        End Function

        ''' <summary>
        ''' Takes the condition first, unlike InvalidDateIssue.Assert. When true it adds the issue,
        ''' then removes it again if the issue stored under the key is already marked Responded;
        ''' when false it removes it.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal ErrrMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidUserActionIssue(BusinessObject, ErrrMessage))
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)).Responded Then
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()> Public Class InvalidDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Same add-or-remove pattern, with the object first and the condition second; passing
        ''' False with any message clears the issue, as the option date setters do before
        ''' re-checking.
        ''' </summary>
        Public Shared Sub Assert(ByVal BusinessObject As IBusinessObject, ByVal Expression As Boolean, ByVal ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, ErrorMessage))
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)).Responded Then
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

#End Region

End Namespace

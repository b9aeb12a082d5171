' Maps one meeting schedule record onto typed properties: a reservation key, a recurrence pattern,
' daily, weekly and monthly recurrence settings, a multiday date range and audit fields. Each
' property passes its column name to the inherited Getter or Setter. The result of Getter is then
' converted to the declared type, so the base BusinessObject owns the stored values. Code-valued
' fields also have a String companion that reads the code's value and writes by looking the string
' up in that code's list. The shared PropertyDescriptors function gives data-binding callers the
' bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace MeetingInfo
    ''' <summary>
    ''' Marked Serializable, and paired with the SerializationInfo constructor below, so an instance
    ''' can be written out and rebuilt with the values kept by the base class.
    ''' </summary>
    <Serializable>
    <Description("Meeting Schedule Parameter")>
    Public Class MeetingScheduleParameter
        Inherits BusinessObject
        Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter


        ''' <summary>
        ''' The parameterless form leaves all setup to the base constructor, with no container, row
        ''' or schema supplied.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' The Nothing is cast to DataRow so the call binds to the base overload that takes a
            ' container and a row, which gives an object tied to a collection but with no backing
            ' row yet.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub
        ''' <summary>
        ''' Wraps an existing DataRow, so the property getters below read that row's values through
        ''' Getter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This is the constructor signature that runtime deserialization calls on a type whose
        ''' base implements ISerializable, so removing it would stop Serializable instances from
        ''' being rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection type that holds these objects, so base-class code that builds or
        ''' checks a container knows to use MeetingScheduleParameters.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(MeetingScheduleParameters)
            End Get
        End Property

        ''' <summary>
        ''' Every property below follows this pattern: the string passed to Getter and Setter must
        ''' match the column name exactly and must also match its entry in PropertyDescriptors, or
        ''' reads, writes and binding order fall out of step.
        ''' </summary>
        <Bindable(True)> Public Overridable Property MeetingScheduleParameterId As Int64 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MeetingScheduleParameterId
            Get
                ' CLng converts whatever the base returns; in Visual Basic a Nothing result
                ' becomes 0 rather than an error.
                Return CLng(Getter("MeetingScheduleParameterId"))
            End Get
            Set(ByVal Value As Int64)
                Setter("MeetingScheduleParameterId", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property ReservationId As Int64 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.ReservationId
            Get
                Return CLng(Getter("ReservationId"))
            End Get
            Set(ByVal Value As Int64)
                Setter("ReservationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds an ICode object rather than a raw value; RecurrencePatternString gives the text
        ''' form of the same field.
        ''' </summary>
        <Bindable(True)> Public Overridable Property RecurrencePattern As ICode Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.RecurrencePattern
            Get
                Return CType(Getter("RecurrencePattern"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RecurrencePattern", Value)
            End Set
        End Property

        ''' <summary>
        ''' RecurrencePattern As String Accessor Property
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>A String representation of the "value" of the RecurrencePattern property.</returns>
        <Bindable(True)> Public Property RecurrencePatternString As String
            Get
                ' The extra True argument to Getter selects the string value of the code, so this
                ' reads the same column as RecurrencePattern but returns text.
                Return CStr(Getter("RecurrencePattern", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup runs through the code object already held, taking its List, finding
                ' the entry for Value and turning it into a new code object. RecurrencePattern
                ' must therefore already hold a code before this setter is used. Assigning the
                ' property, not calling Setter directly, sends the write through the overridable
                ' RecurrencePattern setter.
                RecurrencePattern = RecurrencePattern.List(Value).ToCodeObject
            End Set
        End Property


        <Bindable(True)> Public Overridable Property DailyRecurMethod As ICode Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.DailyRecurMethod
            Get
                Return CType(Getter("DailyRecurMethod"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DailyRecurMethod", Value)
            End Set
        End Property

        ''' <summary>
        ''' DailyRecurMethod As String Accessor Property
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>A String representation of the "value" of the DailyRecurMethod property.</returns>
        <Bindable(True)> Public Property DailyRecurMethodString As String
            Get
                Return CStr(Getter("DailyRecurMethod", True))
            End Get
            Set(ByVal Value As String)
                ' Same lookup as RecurrencePatternString: the current DailyRecurMethod code
                ' supplies the list that the string is resolved against.
                DailyRecurMethod = DailyRecurMethod.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Stored as Int32 and passed to the base unchanged; this class applies no range check, so
        ''' zero or negative counts are left to other layers.
        ''' </summary>
        <Bindable(True)> Public Overridable Property DailyRecurEvery As Int32 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.DailyRecurEvery
            Get
                Return CInt(Getter("DailyRecurEvery"))
            End Get
            Set(ByVal Value As Int32)
                Setter("DailyRecurEvery", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MonthlyRecurMethod As ICode Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyRecurMethod
            Get
                Return CType(Getter("MonthlyRecurMethod"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("MonthlyRecurMethod", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyRecurMethod As String Accessor Property
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>A String representation of the "value" of the MonthlyRecurMethod property.</returns>
        <Bindable(True)> Public Property MonthlyRecurMethodString As String
            Get
                Return CStr(Getter("MonthlyRecurMethod", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the list of the MonthlyRecurMethod code already held,
                ' then assigns the new code object through the property.
                MonthlyRecurMethod = MonthlyRecurMethod.List(Value).ToCodeObject
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MonthlyNthDayNum As Int32 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyNthDayNum
            Get
                Return CInt(Getter("MonthlyNthDayNum"))
            End Get
            Set(ByVal Value As Int32)
                Setter("MonthlyNthDayNum", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyNthMonth and MonthlyNthMonth2 are separate columns with separate entries in
        ''' PropertyDescriptors, so a change to one does not touch the other.
        ''' </summary>
        <Bindable(True)> Public Overridable Property MonthlyNthMonth As Int32 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyNthMonth
            Get
                Return CInt(Getter("MonthlyNthMonth"))
            End Get
            Set(ByVal Value As Int32)
                Setter("MonthlyNthMonth", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MonthlyNthCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyNthCode
            Get
                Return CType(Getter("MonthlyNthCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("MonthlyNthCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyNthCode As String Accessor Property
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>A String representation of the "value" of the MonthlyNthCode property.</returns>
        <Bindable(True)> Public Property MonthlyNthCodeString As String
            Get
                Return CStr(Getter("MonthlyNthCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the list of the MonthlyNthCode object already held.
                MonthlyNthCode = MonthlyNthCode.List(Value).ToCodeObject
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MonthlyNthDayCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyNthDayCode
            Get
                Return CType(Getter("MonthlyNthDayCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("MonthlyNthDayCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyNthDayCode As String Accessor Property
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>A String representation of the "value" of the MonthlyNthDayCode property.</returns>
        <Bindable(True)> Public Property MonthlyNthDayCodeString As String
            Get
                Return CStr(Getter("MonthlyNthDayCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the list of the MonthlyNthDayCode object already held.
                MonthlyNthDayCode = MonthlyNthDayCode.List(Value).ToCodeObject
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MonthlyNthMonth2 As Int32 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MonthlyNthMonth2
            Get
                Return CInt(Getter("MonthlyNthMonth2"))
            End Get
            Set(ByVal Value As Int32)
                Setter("MonthlyNthMonth2", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklyEveryNth As Int32 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyEveryNth
            Get
                Return CInt(Getter("WeeklyEveryNth"))
            End Get
            Set(ByVal Value As Int32)
                Setter("WeeklyEveryNth", Value)
            End Set
        End Property

        ''' <summary>
        ''' The seven weekday flags are independent Boolean columns; CBool turns a Nothing result
        ''' into False, so an unset day reads as not selected.
        ''' </summary>
        <Bindable(True)> Public Overridable Property WeeklyMondayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyMondayFlag
            Get
                Return CBool(Getter("WeeklyMondayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklyMondayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklyTuesdayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyTuesdayFlag
            Get
                Return CBool(Getter("WeeklyTuesdayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklyTuesdayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklyWednesdayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyWednesdayFlag
            Get
                Return CBool(Getter("WeeklyWednesdayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklyWednesdayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklyThursdayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyThursdayFlag
            Get
                Return CBool(Getter("WeeklyThursdayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklyThursdayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklyFridayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklyFridayFlag
            Get
                Return CBool(Getter("WeeklyFridayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklyFridayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklySaturdayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklySaturdayFlag
            Get
                Return CBool(Getter("WeeklySaturdayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklySaturdayFlag", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property WeeklySundayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.WeeklySundayFlag
            Get
                Return CBool(Getter("WeeklySundayFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WeeklySundayFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' CDate converts the stored value; a Nothing result becomes the minimum Date rather than
        ''' raising an error.
        ''' </summary>
        <Bindable(True)> Public Overridable Property MultidayStartDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MultidayStartDate
            Get
                Return CDate(Getter("MultidayStartDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("MultidayStartDate", Value)
            End Set
        End Property

        <Bindable(True)> Public Overridable Property MultidayEndDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.MultidayEndDate
            Get
                Return CDate(Getter("MultidayEndDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("MultidayEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have no setter here, so callers can only read them; any values must
        ''' come through the row or the base class.
        ''' </summary>
        <Bindable(True)> Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        <Bindable(True)> Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        <Bindable(True)> Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        <Bindable(True)> Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only and returned as stored, so this class never changes it; whatever the base does
        ''' with it for concurrency checks happens outside these members.
        ''' </summary>
        <Bindable(True)> Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Returns a related collection through the same Getter by name. It is not in the
        ''' PropertyDescriptors name list, so it gets no fixed position in that order.
        ''' </summary>
        <Bindable(True)> Public Overridable ReadOnly Property RoomScheduleMasters As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.MeetingInfo.IMeetingScheduleParameter.RoomScheduleMasters
            Get
                Return CType(Getter("RoomScheduleMasters"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
            End Get
        End Property

        ''' <summary>
        ''' Builds the descriptor set used for data binding. Properties come from the API type
        ''' mapped to IMeetingScheduleParameter and are filtered to those marked Bindable(True). The
        ''' result is then reordered to follow the column order of the record.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Attributes(0) As Attribute
            ' Visual Basic array bounds are upper indexes, so PropertyNames(25) holds 26 slots,
            ' indexes 0 through 25, one for each name assigned below.
            Dim PropertyNames(25) As String, pdc As PropertyDescriptorCollection
            PropertyNames(0) = "MeetingScheduleParameterId"
            PropertyNames(1) = "ReservationId"
            PropertyNames(2) = "RecurrencePattern"
            PropertyNames(3) = "DailyRecurMethod"
            PropertyNames(4) = "DailyRecurEvery"
            PropertyNames(5) = "MonthlyRecurMethod"
            PropertyNames(6) = "MonthlyNthDayNum"
            PropertyNames(7) = "MonthlyNthMonth"
            PropertyNames(8) = "MonthlyNthCode"
            PropertyNames(9) = "MonthlyNthDayCode"
            PropertyNames(10) = "MonthlyNthMonth2"
            PropertyNames(11) = "WeeklyEveryNth"
            PropertyNames(12) = "WeeklyMondayFlag"
            PropertyNames(13) = "WeeklyTuesdayFlag"
            PropertyNames(14) = "WeeklyWednesdayFlag"
            PropertyNames(15) = "WeeklyThursdayFlag"
            PropertyNames(16) = "WeeklyFridayFlag"
            PropertyNames(17) = "WeeklySaturdayFlag"
            PropertyNames(18) = "WeeklySundayFlag"
            PropertyNames(19) = "MultidayStartDate"
            PropertyNames(20) = "MultidayEndDate"
            PropertyNames(21) = "AddedBy"
            PropertyNames(22) = "AddedOn"
            PropertyNames(23) = "ChangedBy"
            PropertyNames(24) = "ChangedOn"
            PropertyNames(25) = "ConcurrencyId"
            ' This single attribute is the filter passed to GetProperties, so a property loses its
            ' place in the result if its Bindable(True) mark is removed.
            Attributes(0) = New BindableAttribute(True)
            ' Descriptors are looked up on the API type found for the interface, not on
            ' GetType(Me), through the cache held by Global.App.
            pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingScheduleParameter)), Attributes)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
            ' properties first, in array order. Any other bindable properties follow in the
            ' collection's default order. For example, RecurrencePattern is third because it sits
            ' at index 2.
            Return pdc.Sort(PropertyNames)
        End Function
    End Class

End Namespace

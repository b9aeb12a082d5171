' Exposes one reporting schedule record as a bindable business object whose typed properties keep
' no fields of their own. Each property reads and writes a named value through the inherited
' Getter and Setter. The fields cover start, end, last-run and next-run dates, hourly, daily,
' weekly and monthly recurrence settings, per-weekday flags and audit columns, and several of them
' are read-only here. Two extra string properties wrap the monthly ICode values, so a text value
' can be turned into a code object through the current code's list. The shared PropertyDescriptors
' function builds a fixed-order, Bindable-filtered descriptor set for the interface type.
' ContainerType tells callers that ReportingScheduleSetupList is the collection that holds these
' objects.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo
Namespace ReportingInfo

    ''' <summary>
    ''' Component-model tools show the Description text as the type's display name. Serializable
    ''' works together with the SerializationInfo constructor further down.
    ''' </summary>
    <Serializable, System.ComponentModel.Description("Reporting Schedule Setup")> _
    Public Class ReportingScheduleSetup
        Inherits BusinessObject
        Implements IReportingScheduleSetup

        ''' <summary>
        ''' All setup is left to the parameterless base constructor.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Acts like the two-argument form with Row set to Nothing, so the object is tied to
        ''' Container without a row being handed over.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Container is the owning collection and Row the data row; both go to the base unchanged,
        ''' and nothing is validated here.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the object from a schema instead of a container or row, forwarded as is.
        ''' </summary>
        Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature .NET deserialization uses for ISerializable types and passes the
        ''' stored state straight to the base, so the class adds nothing of its own to the
        ''' serialized form.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                        ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Collection code can ask any instance which list type should contain it, without knowing
        ''' the concrete class.
        ''' </summary>
        Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ReportingScheduleSetupList)
            End Get
        End Property


        ''' <summary>
        ''' Every property below follows one pattern: the getter assigns Getter(key) to the property
        ''' name, so the value is converted to the declared type, and the setter hands the value to
        ''' Setter(key). When renaming, keep the key string, the property name and the sortArr entry
        ''' in PropertyDescriptors in step.
        ''' </summary>
        Public Overridable Property ReportingScheduleSetupId() As Long Implements IReportingScheduleSetup.ReportingScheduleSetupId
            Get
                ReportingScheduleSetupId = Getter("ReportingScheduleSetupId")
            End Get
            Set(Value As Long)
                Setter("ReportingScheduleSetupId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application is stored as plain text under its own key; no format is enforced here.
        ''' </summary>
        Public Overridable Property Application() As String Implements IReportingScheduleSetup.Application
            Get
                Application = Getter("Application")
            End Get
            Set(Value As String)
                Setter("Application", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrganizationId and OrganizationUnitId are separate keys with no link between them in
        ''' this class.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IReportingScheduleSetup.OrganizationId
            Get
                OrganizationId = Getter("OrganizationId")
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IReportingScheduleSetup.OrganizationUnitId
            Get
                OrganizationUnitId = Getter("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' SubmitByUser is a plain string and is settable, unlike the AddedBy and ChangedBy audit
        ''' names further down.
        ''' </summary>
        Public Overridable Property SubmitByUser() As String Implements IReportingScheduleSetup.SubmitByUser
            Get
                SubmitByUser = Getter("SubmitByUser")
            End Get
            Set(Value As String)
                Setter("SubmitByUser", Value)
            End Set
        End Property

        ''' <summary>
        ''' Assigning Getter's result to a Date return value means the stored value must convert to
        ''' Date; the same holds for the other date properties.
        ''' </summary>
        Public Overridable Property ScheduleStartDate() As Date Implements IReportingScheduleSetup.ScheduleStartDate
            Get
                ScheduleStartDate = Getter("ScheduleStartDate")
            End Get
            Set(Value As Date)
                Setter("ScheduleStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' ScheduleEndDate is checked against ScheduleStartDate nowhere in this class; any ordering
        ''' rule must live elsewhere.
        ''' </summary>
        Public Overridable Property ScheduleEndDate() As Date Implements IReportingScheduleSetup.ScheduleEndDate
            Get
                ScheduleEndDate = Getter("ScheduleEndDate")
            End Get
            Set(Value As Date)
                Setter("ScheduleEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' This count has no setter, so it can be read back by key but never assigned through this
        ''' class.
        ''' </summary>
        Public Overridable ReadOnly Property SubmitedJobCount() As Long Implements IReportingScheduleSetup.SubmitedJobCount
            Get
                SubmitedJobCount = Getter("SubmitedJobCount")
            End Get
        End Property

        ''' <summary>
        ''' Read-only like SubmitedJobCount.
        ''' </summary>
        Public Overridable ReadOnly Property LastRunReportingJobId() As Long Implements IReportingScheduleSetup.LastRunReportingJobId
            Get
                LastRunReportingJobId = Getter("LastRunReportingJobId")
            End Get
        End Property

        ''' <summary>
        ''' LastRunDate is read-only, while NextRunDate just below can be set directly.
        ''' </summary>
        Public Overridable ReadOnly Property LastRunDate() As Date Implements IReportingScheduleSetup.LastRunDate
            Get
                LastRunDate = Getter("LastRunDate")
            End Get
        End Property

        ''' <summary>
        ''' NextRunDate is settable and is not derived here from LastRunDate or the recurrence
        ''' fields.
        ''' </summary>
        Public Overridable Property NextRunDate() As Date Implements IReportingScheduleSetup.NextRunDate
            Get
                NextRunDate = Getter("NextRunDate")
            End Get
            Set(Value As Date)
                Setter("NextRunDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The EveryNth integers for hourly, daily, weekly and monthly are independent keys;
        ''' nothing here makes only one of them apply.
        ''' </summary>
        Public Overridable Property HourlyEveryNth() As Integer Implements IReportingScheduleSetup.HourlyEveryNth
            Get
                HourlyEveryNth = Getter("HourlyEveryNth")
            End Get
            Set(Value As Integer)
                Setter("HourlyEveryNth", Value)
            End Set
        End Property

        Public Overridable Property DailyEveryNth() As Integer Implements IReportingScheduleSetup.DailyEveryNth
            Get
                DailyEveryNth = Getter("DailyEveryNth")
            End Get
            Set(Value As Integer)
                Setter("DailyEveryNth", Value)
            End Set
        End Property

        Public Overridable Property WeeklyEveryNth() As Integer Implements IReportingScheduleSetup.WeeklyEveryNth
            Get
                WeeklyEveryNth = Getter("WeeklyEveryNth")
            End Get
            Set(Value As Integer)
                Setter("WeeklyEveryNth", Value)
            End Set
        End Property

        ''' <summary>
        ''' Each weekday has its own Boolean key, so any combination of the seven flags can be
        ''' stored.
        ''' </summary>
        Public Overridable Property WeeklyMondayFlag() As Boolean Implements IReportingScheduleSetup.WeeklyMondayFlag
            Get
                WeeklyMondayFlag = Getter("WeeklyMondayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklyMondayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklyTuesdayFlag() As Boolean Implements IReportingScheduleSetup.WeeklyTuesdayFlag
            Get
                WeeklyTuesdayFlag = Getter("WeeklyTuesdayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklyTuesdayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklyWednesdayFlag() As Boolean Implements IReportingScheduleSetup.WeeklyWednesdayFlag
            Get
                WeeklyWednesdayFlag = Getter("WeeklyWednesdayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklyWednesdayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklyThursdayFlag() As Boolean Implements IReportingScheduleSetup.WeeklyThursdayFlag
            Get
                WeeklyThursdayFlag = Getter("WeeklyThursdayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklyThursdayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklyFridayFlag() As Boolean Implements IReportingScheduleSetup.WeeklyFridayFlag
            Get
                WeeklyFridayFlag = Getter("WeeklyFridayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklyFridayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklySaturdayFlag() As Boolean Implements IReportingScheduleSetup.WeeklySaturdayFlag
            Get
                WeeklySaturdayFlag = Getter("WeeklySaturdayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklySaturdayFlag", Value)
            End Set
        End Property

        Public Overridable Property WeeklySundayFlag() As Boolean Implements IReportingScheduleSetup.WeeklySundayFlag
            Get
                WeeklySundayFlag = Getter("WeeklySundayFlag")
            End Get
            Set(Value As Boolean)
                Setter("WeeklySundayFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyNthDayNum is an Integer, kept apart from the ICode-based MonthlyNthCode and
        ''' MonthlyNthDayCode.
        ''' </summary>
        Public Overridable Property MonthlyNthDayNum() As Integer Implements IReportingScheduleSetup.MonthlyNthDayNum
            Get
                MonthlyNthDayNum = Getter("MonthlyNthDayNum")
            End Get
            Set(Value As Integer)
                Setter("MonthlyNthDayNum", Value)
            End Set
        End Property

        ''' <summary>
        ''' MonthlyEveryNth and MonthlyEveryNth2 further down are stored under different keys and
        ''' never read each other.
        ''' </summary>
        Public Overridable Property MonthlyEveryNth() As Integer Implements IReportingScheduleSetup.MonthlyEveryNth
            Get
                MonthlyEveryNth = Getter("MonthlyEveryNth")
            End Get
            Set(Value As Integer)
                Setter("MonthlyEveryNth", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property holds an ICode object rather than a string, which is why a separate string
        ''' wrapper follows.
        ''' </summary>
        Public Overridable Property MonthlyNthCode() As ICode Implements IReportingScheduleSetup.MonthlyNthCode
            Get
                MonthlyNthCode = Getter("MonthlyNthCode")
            End Get
            Set(Value As ICode)
                Setter("MonthlyNthCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' This is a text view of MonthlyNthCode for binding. It is not part of the interface, is
        ''' not Overridable and is absent from sortArr. The getter reads the same key through a
        ''' Getter overload whose second argument is True.
        ''' </summary>
        <System.ComponentModel.Description("Monthly Nth")>
        Public Property MonthlyNthCodeString() As String
            Get
                MonthlyNthCodeString = Getter("MonthlyNthCode", True)
            End Get
            Set(Value As String)
                ' The new code is found through the list of the code currently held, so a
                ' MonthlyNthCode must already be present before this setter runs. The result then
                ' goes through the typed MonthlyNthCode setter.
                MonthlyNthCode = MonthlyNthCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property MonthlyNthDayCode() As ICode Implements IReportingScheduleSetup.MonthlyNthDayCode
            Get
                MonthlyNthDayCode = Getter("MonthlyNthDayCode")
            End Get
            Set(Value As ICode)
                Setter("MonthlyNthDayCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as MonthlyNthCodeString, applied to MonthlyNthDayCode.
        ''' </summary>
        <System.ComponentModel.Description("Monthly Nth Day Of Week")>
        Public Property MonthlyNthDayCodeString() As String
            Get
                MonthlyNthDayCodeString = Getter("MonthlyNthDayCode", True)
            End Get
            Set(Value As String)
                ' Needs an existing MonthlyNthDayCode to reach the list that turns Value into a
                ' code object.
                MonthlyNthDayCode = MonthlyNthDayCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property MonthlyEveryNth2() As Integer Implements IReportingScheduleSetup.MonthlyEveryNth2
            Get
                MonthlyEveryNth2 = Getter("MonthlyEveryNth2")
            End Get
            Set(Value As Integer)
                Setter("MonthlyEveryNth2", Value)
            End Set
        End Property

        ''' <summary>
        ''' Comments is free text with no length or content check in this class.
        ''' </summary>
        Public Overridable Property Comments() As String Implements IReportingScheduleSetup.Comments
            Get
                Comments = Getter("Comments")
            End Get
            Set(Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so this class can only read
        ''' the audit values.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IReportingScheduleSetup.AddedBy
            Get
                AddedBy = Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IReportingScheduleSetup.AddedOn
            Get
                AddedOn = Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IReportingScheduleSetup.ChangedBy
            Get
                ChangedBy = Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IReportingScheduleSetup.ChangedOn
            Get
                ChangedOn = Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only and is only exposed here; this class never compares it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IReportingScheduleSetup.ConcurrencyId
            Get
                ConcurrencyId = Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' ActiveFlag can be set, while ProcessingFlag just below can only be read.
        ''' </summary>
        Public Overridable Property ActiveFlag() As Boolean Implements IReportingScheduleSetup.ActiveFlag
            Get
                ActiveFlag = Getter("ActiveFlag")
            End Get
            Set(Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property ProcessingFlag() As Boolean Implements IReportingScheduleSetup.ProcessingFlag
            Get
                ProcessingFlag = Getter("ProcessingFlag")
            End Get
        End Property

        Public Overridable Property SetupCode() As String Implements IReportingScheduleSetup.SetupCode
            Get
                SetupCode = Getter("SetupCode")
            End Get
            Set(Value As String)
                Setter("SetupCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This returns a single IReportingUserSetup taken from Getter and has no setter. It is the
        ''' one interface property that sortArr in PropertyDescriptors does not name.
        ''' </summary>
        Public Overridable ReadOnly Property UserSetupList() As IReportingUserSetup Implements IReportingScheduleSetup.UserSetupList
            Get
                UserSetupList = Getter("UserSetupList")
            End Get
        End Property

        ''' <summary>
        ''' SchedulePatternCode, DailyRecurMethod and MonthlyRecurMethod are plain strings, not
        ''' ICode objects, so no list lookup applies to them.
        ''' </summary>
        Public Overridable Property SchedulePatternCode() As String Implements IReportingScheduleSetup.SchedulePatternCode
            Get
                SchedulePatternCode = Getter("SchedulePatternCode")
            End Get
            Set(Value As String)
                Setter("SchedulePatternCode", Value)
            End Set
        End Property

        Public Overridable Property DailyRecurMethod() As String Implements IReportingScheduleSetup.DailyRecurMethod
            Get
                DailyRecurMethod = Getter("DailyRecurMethod")
            End Get
            Set(Value As String)
                Setter("DailyRecurMethod", Value)
            End Set
        End Property

        Public Overridable Property MonthlyRecurMethod() As String Implements IReportingScheduleSetup.MonthlyRecurMethod
            Get
                MonthlyRecurMethod = Getter("MonthlyRecurMethod")
            End Get
            Set(Value As String)
                Setter("MonthlyRecurMethod", Value)
            End Set
        End Property


        ''' <summary>
        ''' Builds the descriptor set used for binding. It asks the type cache for the properties of
        ''' the API type mapped to IReportingScheduleSetup, keeping only those that match the
        ''' Bindable(True) attribute, and then reorders them by sortArr.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim pb() As Attribute
            ' VB array bounds are upper indexes, so 38 - 1 gives 38 slots, 0 through 37, one for
            ' each name assigned below.
            Dim sortArr(38 - 1) As String
            ' The array gets a single slot, index 0, for the one filter attribute.
            ReDim pb(1 - 1)
            ' The names below fix the column order for binding; each must match a property name
            ' exactly, or it cannot take part in the ordering.
            sortArr(0) = "ReportingScheduleSetupId"
            sortArr(1) = "Application"
            sortArr(2) = "OrganizationId"
            sortArr(3) = "OrganizationUnitId"
            sortArr(4) = "SubmitByUser"
            sortArr(5) = "ScheduleStartDate"
            sortArr(6) = "ScheduleEndDate"
            sortArr(7) = "SubmitedJobCount"
            sortArr(8) = "LastRunReportingJobId"
            sortArr(9) = "LastRunDate"
            sortArr(10) = "NextRunDate"
            sortArr(11) = "HourlyEveryNth"
            sortArr(12) = "DailyEveryNth"
            sortArr(13) = "WeeklyEveryNth"
            sortArr(14) = "WeeklyMondayFlag"
            sortArr(15) = "WeeklyTuesdayFlag"
            sortArr(16) = "WeeklyWednesdayFlag"
            sortArr(17) = "WeeklyThursdayFlag"
            sortArr(18) = "WeeklyFridayFlag"
            sortArr(19) = "WeeklySaturdayFlag"
            sortArr(20) = "WeeklySundayFlag"
            sortArr(21) = "MonthlyNthDayNum"
            sortArr(22) = "MonthlyEveryNth"
            sortArr(23) = "MonthlyNthCode"
            sortArr(24) = "MonthlyNthDayCode"
            sortArr(25) = "MonthlyEveryNth2"
            sortArr(26) = "Comments"
            sortArr(27) = "AddedBy"
            sortArr(28) = "AddedOn"
            sortArr(29) = "ChangedBy"
            sortArr(30) = "ChangedOn"
            sortArr(31) = "ConcurrencyId"
            sortArr(32) = "ActiveFlag"
            sortArr(33) = "ProcessingFlag"
            sortArr(34) = "SetupCode"
            sortArr(35) = "SchedulePatternCode"
            sortArr(36) = "DailyRecurMethod"
            sortArr(37) = "MonthlyRecurMethod"
            ' Only properties matching Bindable(True) are asked for, so this attribute decides
            ' which properties the collection can contain.
            pb(0) = New System.ComponentModel.BindableAttribute(True)

            Dim _PropertyDescriptors1 As System.ComponentModel.PropertyDescriptorCollection
            ' The lookup runs on whatever type App.GetAPITypeForInterface returns for the
            ' interface, not on this class by name.
            _PropertyDescriptors1 = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IReportingScheduleSetup)), pb)
            ' PropertyDescriptorCollection.Sort puts the named properties first, in sortArr order.
            ' Any remaining descriptors follow in the collection's default order, which is how
            ' UserSetupList would be placed if it is present.
            _PropertyDescriptors1 = _PropertyDescriptors1.Sort(sortArr)

            ' The function keeps no copy of its own, so each call repeats the lookup and the sort.
            Return _PropertyDescriptors1
        End Function

    End Class

End Namespace

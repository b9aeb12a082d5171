' Defines a bindable, serializable collection of reporting schedule setup items and a schema
' describing how each item maps onto the TRS_SCHEDULE_SETUP table. InitializeClass records the
' list and item interfaces and resolves their concrete API types through
' App.GetAPITypeForInterface. InitializeSchema names its schema from the list interface's full
' name, so it depends on that field having been set first. Typed wrappers over the untyped base
' collection cast between IBusinessObject and IReportingScheduleSetup, and the id-based Fill
' rewrites the shared Filter before the parameterless Fill runs. A shared function exposes the
' item type's property descriptors for data binding.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations
Imports System.Collections.Generic
Imports CALNENIX.Shared.Utility.DataAccess
Imports System.ComponentModel

Namespace ReportingInfo
''' <summary>
''' A collection of Reporting Schedule Setup objects
''' </summary>
<Global.System.Serializable(), Global.System.ComponentModel.Description("A collection of Reporting Schedule Setup objects"), Global.System.ComponentModel.ListBindable(True), Global.System.ComponentModel.Bindable(True)>
Public Class ReportingScheduleSetupList
    Inherits BusinessObjectCollection
    Implements IReportingScheduleSetupList

#Region "Class Lifetime Code"

    ''' <summary>
    ''' Each constructor forwards to the matching base constructor and adds no state of its own.
    ''' This class supplies its setup only through the overridden InitializeClass and
    ''' InitializeSchema.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub
    ''' <summary>
    ''' The organization and org unit ids are passed straight to the base class, and this class
    ''' keeps no copy of either value.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub
    ''' <summary>
    ''' Creates the list under a name and a parent business object. InitializeClass replaces the
    ''' name only when it is empty, so a non-blank name given here is not overwritten there.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub
    ''' <summary>
    ''' Uses the standard deserialization signature, which is needed because the class is marked
    ''' Serializable. Restoring state from info and context is left entirely to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub
    ''' <summary>
    ''' Sets the type metadata the collection works from. Within each pair, the interface field is
    ''' assigned first and the concrete type is then resolved from it. Swapping those two lines
    ''' would pass an unset interface to App.GetAPITypeForInterface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only a zero-length name is replaced. Name.Length is read directly, so Name must not be
        ' Nothing when this runs.
        If Me.Name.Length = 0 Then Me.Name = "ReportingScheduleSetupList"
        CALNENIXNamespace = NamespaceEnum.ReportingInfo
        ' InitializeSchema reads _ListInterface.FullName to name its schema, so this field must be
        ' set before the schema is built.
        _ListInterface = GetType(IReportingScheduleSetupList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' The item type resolved here comes from the same interface, IReportingScheduleSetup, that
        ' PropertyDescriptors resolves on its own.
        _ItemInterface = GetType(IReportingScheduleSetup)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Typed indexer that hides the base indexer and returns IReportingScheduleSetup. An
    ''' out-of-range index yields Nothing instead of throwing. With three items, index 2 returns the
    ''' last item, while 3 or -1 return Nothing, so callers have to check the result.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IReportingScheduleSetup
        Get

            ' The valid range is 0 through Items.Count minus one, inclusive on both ends.
            If nIndex >= 0 And nIndex < Me.Items.Count Then

                ' CType throws InvalidCastException if the stored object does not implement
                ' IReportingScheduleSetup.
                Return CType(MyBase.Item(nIndex), IReportingScheduleSetup)
            Else
                Return Nothing

            End If
        End Get
    End Property
#End Region

#Region "Expositional Interface"

    ''' <summary>
    ''' Provides an abridged data filling experience for Reporting Schedule Setup objects
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ReportingScheduleSetupId As Long)

        ' Filter is collection state that the parameterless Fill works from. Resetting it first
        ' keeps criteria from an earlier call from being combined with the id criterion added
        ' next.
        Filter.Reset()

        ' The key is the schema property name, not the TRS_SCHEDULE_SETUP_ID column, and the value
        ' is passed as text. For example, id 42 becomes the pair ReportingScheduleSetupId and
        ' "42".
        Filter.Add("ReportingScheduleSetupId", CStr(ReportingScheduleSetupId))
        ' The load itself happens in the parameterless Fill. After this returns, Filter still
        ' holds the id criterion until the next Reset.
        Fill()
    End Sub
    ''' <summary>
    ''' Interactively/Programmatically adds a Reporting Schedule Setup object to the collection
    ''' </summary>
    Public Shadows Function Add(ByVal Item As IReportingScheduleSetup) As Integer

        ' The item is widened to IBusinessObject for the untyped base Add. Because this member
        ' uses Shadows rather than Overrides, a caller holding a base-typed reference reaches the
        ' base Add directly, not this one.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The index is derived from the count after adding. A list of 2 items grows to 3 and Add
        ' returns 2, which is the new item's position when the base appends at the end.
        Return (Count - 1)
    End Function
    ''' <summary>
    ''' Interactively/Programmatically adds a Reporting Schedule Setup object to the collection
    ''' </summary>
    Public Shadows Function AddNew() As IReportingScheduleSetup

        ' Shadows the base AddNew only to narrow its return type. Creating the item is left to the
        ' base method, and the cast back to IReportingScheduleSetup throws if that item does not
        ' implement the interface.
        Return CType(MyBase.AddNew(), IReportingScheduleSetup)

    End Function
    ''' <summary>
    ''' Interactively/Programmatically creates a new Reporting Schedule Setup object
    ''' </summary>
    ''' <remarks>
    ''' This method is used so the developer does not need to import the namespace for proper 
    ''' object creation, or access the factory directly.  It is here for convenience.
    ''' </remarks>
    Public Function CreateNew() As IReportingScheduleSetup

        ' Unlike AddNew, this builds the object through BaseCreateNew and flags it itself. The
        ' method makes no Add call of its own.
        Dim o As IBusinessObject

        o = BaseCreateNew()
        ' The flag is set before the object is returned, so the caller never receives the object
        ' without it.
        o.IsNewObjectFlag = True
        Return CType(o, IReportingScheduleSetup)
    End Function
    ''' <summary>
    ''' Removes Reporting Schedule Setup item from the colleciton
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IReportingScheduleSetup)

        ' Widens the item to IBusinessObject for the base Remove. As with Add, this typed version
        ' runs only when called through a ReportingScheduleSetupList or derived reference.
        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub
#End Region

#Region "Schema"
    ''' <summary>
    ''' Builds one schema for TRS_SCHEDULE_SETUP. Each property info pairs an API property Name with
    ''' a database ColumnName and carries metadata such as the required flag, maximum length,
    ''' numeric range, capitalization rule, default value and type reference.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As Schema = New Schema

        With oSchema

            ' The schema is named after the list interface's full name, which InitializeClass
            ' sets. ItemCaption is the readable label for one item.
            .Name = _ListInterface.FullName
            .ItemCaption = "Reporting Schedule Setup"
            .TableName = "TRS_SCHEDULE_SETUP"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' ReportingScheduleSetupId is the only property in this schema given a KeyPosition,
            ' which makes it the single key column. It is also the property that Fill(Long)
            ' filters on.
            Dim _ReportingScheduleSetupId As New LongValuePropertyInfo

            With _ReportingScheduleSetupId
                .Name = "ReportingScheduleSetupId"
                .ColumnName = "TRS_SCHEDULE_SETUP_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Schedule Setup ID"
                .Description = "This value property displays the schedule setup ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                ' Both bounds are twelve nines, -999999999999 to 999999999999, well inside Int64.
                ' LastRunReportingJobId and ConcurrencyId reuse the same bounds.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            .Add(_ReportingScheduleSetupId)

            ' Application is required and limited to 120 characters. Together with OrganizationId,
            ' OrganizationUnitId and SetupCode, it is one of the four names UserSetupList matches
            ' on.
            Dim _Application As New StringValuePropertyInfo
            With _Application
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 120
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE_MEDIUM"
            End With

            .Add(_Application)

            ' Organization and org unit ids share the ORG type reference, an 8-character limit and
            ' an uppercase capitalization rule, and both are required.
            Dim _OrganizationId As New StringValuePropertyInfo
            With _OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With

            .Add(_OrganizationId)

            Dim _OrganizationUnitId As New StringValuePropertyInfo
            With _OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With

            .Add(_OrganizationUnitId)

            ' SubmitByUser is the only property in this schema marked
            ' IsAvailableforAdvancedSearch. Like AddedBy and ChangedBy, it uses the USER_ID type
            ' reference with a 20-character limit.
            Dim _SubmitByUser As New StringValuePropertyInfo
            With _SubmitByUser
                .Name = "SubmitByUser"
                .ColumnName = "SUBMIT_BY_USER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Submitted By"
                .Description = "This value property allows the report to be submitted by the user."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
                .IsAvailableforAdvancedSearch = True
            End With

            .Add(_SubmitByUser)

            ' The start date is required, while ScheduleEndDate below has no IsRequired setting,
            ' so a schedule may carry no end date.
            Dim _ScheduleStartDate As New DateValuePropertyInfo
            With _ScheduleStartDate
                .Name = "ScheduleStartDate"
                .ColumnName = "SCHEDULE_START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the scheduled start date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_ScheduleStartDate)

            Dim _ScheduleEndDate As New DateValuePropertyInfo
            With _ScheduleEndDate
                .Name = "ScheduleEndDate"
                .ColumnName = "SCHEDULE_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the scheduled end date."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_ScheduleEndDate)

            ' The job count defaults to 0. Its bounds are ten nines, -9999999999 to 9999999999,
            ' two digits narrower than the id columns. Callers must use the property name exactly
            ' as spelled, SubmitedJobCount.
            Dim _SubmitedJobCount As New LongValuePropertyInfo
            With _SubmitedJobCount
                .Name = "SubmitedJobCount"
                .ColumnName = "SUBMITED_JOB_COUNT"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Submitted Job Count"
                .Description = "This value property displays teh submitted job count."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = -9999999999
                .MaxValue = 9999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With

            .Add(_SubmitedJobCount)

            ' The schema sees only Name and ColumnName, so this property is exposed as
            ' LastRunReportingJobId over column LAST_RUN_TRS_JOB_ID, whatever the local variable
            ' is called.
            Dim _LastRunTrsJobId As New LongValuePropertyInfo
            With _LastRunTrsJobId
                .Name = "LastRunReportingJobId"
                .ColumnName = "LAST_RUN_TRS_JOB_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last Run Job"
                .Description = "This value property displays the last run job's ID."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            .Add(_LastRunTrsJobId)

            Dim _LastRunDate As New DateValuePropertyInfo
            With _LastRunDate
                .Name = "LastRunDate"
                .ColumnName = "LAST_RUN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last Run"
                .Description = "This value property displays the last run date."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_LastRunDate)

            ' NextRunDate is marked read-only for both insert and update. No other property in
            ' this schema sets either IsReadOnly flag.
            Dim _NextRunDate As New DateValuePropertyInfo
            With _NextRunDate
                .Name = "NextRunDate"
                .ColumnName = "NEXT_RUN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Next Run"
                .Description = "This value property displays the next run date."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_NextRunDate)

            ' The hourly, daily and weekly intervals share the COUNT_SMALL type reference and
            ' bounds of five nines, -99999 to 99999. None is required or given a default.
            Dim _HourlyEveryNth As New IntegerValuePropertyInfo
            With _HourlyEveryNth
                .Name = "HourlyEveryNth"
                .ColumnName = "HOURLY_EVERY_NTH"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Hourly Every Nth"
                .Description = "This value property displays the amount of hours between running the job."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_HourlyEveryNth)

            Dim _DailyEveryNth As New IntegerValuePropertyInfo
            With _DailyEveryNth
                .Name = "DailyEveryNth"
                .ColumnName = "DAILY_EVERY_NTH"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Daily Every Nth"
                .Description = "This value property displays the amount of days between running the job."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_DailyEveryNth)

            Dim _WeeklyEveryNth As New IntegerValuePropertyInfo
            With _WeeklyEveryNth
                .Name = "WeeklyEveryNth"
                .ColumnName = "WEEKLY_EVERY_NTH"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Weekly Every Nth"
                .Description = "This value property displays the amount of weeks between running the job."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_WeeklyEveryNth)

            ' All seven weekday flags default to False, so a new schedule has no weekday selected
            ' until one is set.
            Dim _WeeklyMondayFlag As New BooleanValuePropertyInfo
            With _WeeklyMondayFlag
                .Name = "WeeklyMondayFlag"
                .ColumnName = "WEEKLY_MONDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Monday"
                .Description = "This value property allows for the setting of the Monday flag. The report will be run each Monday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklyMondayFlag)

            Dim _WeeklyTuesdayFlag As New BooleanValuePropertyInfo
            With _WeeklyTuesdayFlag
                .Name = "WeeklyTuesdayFlag"
                .ColumnName = "WEEKLY_TUESDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tuesday"
                .Description = "This value property allows for the setting of the Tuesday flag. The report will be run each Tuesday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklyTuesdayFlag)

            Dim _WeeklyWednesdayFlag As New BooleanValuePropertyInfo
            With _WeeklyWednesdayFlag
                .Name = "WeeklyWednesdayFlag"
                .ColumnName = "WEEKLY_WEDNESDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Wednesday"
                .Description = "This value property allows for the setting of the Wednesday flag. The report will be run each Wednesday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklyWednesdayFlag)

            Dim _WeeklyThursdayFlag As New BooleanValuePropertyInfo
            With _WeeklyThursdayFlag
                .Name = "WeeklyThursdayFlag"
                .ColumnName = "WEEKLY_THURSDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Thursday"
                .Description = "This value property allows for the setting of the Thursday flag. The report will be run each Thursday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklyThursdayFlag)

            Dim _WeeklyFridayFlag As New BooleanValuePropertyInfo
            With _WeeklyFridayFlag
                .Name = "WeeklyFridayFlag"
                .ColumnName = "WEEKLY_FRIDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Friday"
                .Description = "This value property allows for the setting of the Friday flag. The report will be run each Friday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklyFridayFlag)

            Dim _WeeklySaturdayFlag As New BooleanValuePropertyInfo
            With _WeeklySaturdayFlag
                .Name = "WeeklySaturdayFlag"
                .ColumnName = "WEEKLY_SATURDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Saturday"
                .Description = "This value property allows for the setting of the Saturday flag. The report will be run each Saturday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklySaturdayFlag)

            Dim _WeeklySundayFlag As New BooleanValuePropertyInfo
            With _WeeklySundayFlag
                .Name = "WeeklySundayFlag"
                .ColumnName = "WEEKLY_SUNDAY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sunday"
                .Description = "This value property allows for the setting of the Sunday flag. The report will be run each Sunday."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_WeeklySundayFlag)

            ' The three monthly numeric fields reuse the COUNT_SMALL bounds of -99999 to 99999
            ' and, like the other intervals, are optional.
            Dim _MonthlyNthDayNum As New IntegerValuePropertyInfo
            With _MonthlyNthDayNum
                .Name = "MonthlyNthDayNum"
                .ColumnName = "MONTHLY_NTH_DAY_NUM"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Monthly Nth Day Num"
                .Description = "This value property displays which day (numbered) of the month the report will be run, as well as the amount of interim months between reports."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_MonthlyNthDayNum)

            Dim _MonthlyEveryNth As New IntegerValuePropertyInfo
            With _MonthlyEveryNth
                .Name = "MonthlyEveryNth"
                .ColumnName = "MONTHLY_EVERY_NTH"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Monthly Every Nth"
                .Description = "This value property displays which day (numbered) of the month the report will be run each month."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_MonthlyEveryNth)

            Dim _MonthlyEveryNth2 As New IntegerValuePropertyInfo
            With _MonthlyEveryNth2
                .Name = "MonthlyEveryNth2"
                .ColumnName = "MONTHLY_EVERY_NTH2"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Monthly Every Nth2"
                .Description = "This value property displays which day (numbered) of the month the report will be run (bimonthly)."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With

            .Add(_MonthlyEveryNth2)

            ' Comments allows up to 2000 characters, the longest limit in this schema, and is not
            ' required.
            Dim _Comments As New StringValuePropertyInfo
            With _Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With

            .Add(_Comments)

            ' Among the audit fields, AddedBy and AddedOn are required, while ChangedBy and
            ' ChangedOn are not, so a record can exist without modification details.
            Dim _AddedBy As New StringValuePropertyInfo
            With _AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With

            .Add(_AddedBy)

            Dim _AddedOn As New DateValuePropertyInfo
            With _AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_AddedOn)

            Dim _ChangedBy As New StringValuePropertyInfo
            With _ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With

            .Add(_ChangedBy)

            Dim _ChangedOn As New DateValuePropertyInfo
            With _ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            .Add(_ChangedOn)

            ' ConcurrencyId is required and defaults to 0, using the same twelve-nine bounds as
            ' the key.
            Dim _Concurrency As New LongValuePropertyInfo
            With _Concurrency
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With

            .Add(_Concurrency)

            ' ActiveFlag is the only Boolean in this schema that defaults to True. ProcessingFlag
            ' and the weekday flags all default to False.
            Dim _Active As New BooleanValuePropertyInfo
            With _Active
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_Active)

            Dim _Processing As New BooleanValuePropertyInfo
            With _Processing
                .Name = "ProcessingFlag"
                .ColumnName = "PROCESSING_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Process"
                .Description = "This value property allows for the setting of the Processing flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            .Add(_Processing)

            ' SetupCode and SchedulePatternCode are required uppercase codes with no MaxLength
            ' set. SetupCode is also one of the four names UserSetupList matches on.
            Dim _SetupCode As New StringValuePropertyInfo
            With _SetupCode
                .Name = "SetupCode"
                .ColumnName = "SETUP_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Setup Code"
                .Description = "This value property displays the setup code."
                .IsValueType = True
                .IsRequired = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With

            .Add(_SetupCode)

            Dim _SchedulePatternCode As New StringValuePropertyInfo
            With _SchedulePatternCode
                .Name = "SchedulePatternCode"
                .ColumnName = "SCHEDULE_PATTERN_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Schedule Pattern"
                .Description = "This value property displays the schedule pattern code."
                .IsValueType = True
                .IsRequired = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With

            .Add(_SchedulePatternCode)

            ' The daily and monthly recurrence methods are optional uppercase codes that share the
            ' CODE_CODE type reference.
            Dim _DailyRecurMethod As New StringValuePropertyInfo
            With _DailyRecurMethod
                .Name = "DailyRecurMethod"
                .ColumnName = "DAILY_RECUR_METHOD"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Daily Recur Method"
                .Description = "This value property displays the daily recurrence method."
                .IsValueType = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With

            .Add(_DailyRecurMethod)

            Dim _MonthlyRecurMethod As New StringValuePropertyInfo
            With _MonthlyRecurMethod
                .Name = "MonthlyRecurMethod"
                .ColumnName = "MONTHLY_RECUR_METHOD"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Monthly Recur Method"
                .Description = "This value property displays the monthly recurrence method."
                .IsValueType = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With

            .Add(_MonthlyRecurMethod)

            ' Unlike the string codes above, this is a CodeProperty typed as AppCode with no
            ' TypeRef. It passes Type = MONTHLY_NTH as its code parameter, and MonthlyNthDayCode
            ' below does the same with MONTHLY_NTH_DAY.
            Dim _MonthlyNthCode As New CodePropertyInfo
            With _MonthlyNthCode
                .Name = "MonthlyNthCode"
                .ColumnName = "MONTHLY_NTH_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Monthly Nth Code"
                .Description = "Monthly Nth Code"
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "MONTHLY_NTH", False))
            End With

            .Add(_MonthlyNthCode)

            Dim _MonthlyNthDayCode As New CodePropertyInfo
            With _MonthlyNthDayCode
                .Name = "MonthlyNthDayCode"
                .ColumnName = "MONTHLY_NTH_DAY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Monthly Nth Day Code"
                .Description = "Monthly Nth Day Code"
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "MONTHLY_NTH_DAY", False))
            End With

            .Add(_MonthlyNthDayCode)

            ' Child list of IReportingUserSetup items joined by criteria rather than through a
            ' column of its own, so it sets no ColumnName. Its four RelationshipPairs match
            ' OrganizationId, OrganizationUnitId, Application and SetupCode by the same name on
            ' both sides, each with no value propagation.
            Dim _UserSetupList As New ListPropertyInfo
            With _UserSetupList
                .Name = "UserSetupList"
                .Type = GetType(IReportingUserSetup)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the user setup list."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingUserSetupList)
                ' With MinOccurs 0 and MaxOccurs 1, the relationship may be absent or present
                ' once.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("SetupCode", "SetupCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.CriteriaBased
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            End With

            .Add(_UserSetupList)

            ' The schema is added to Schemas only after every property info has been added to it.
            Schemas.Add(oSchema)

        End With

    End Sub
#End Region

#Region "Property Descriptors"
    ''' <summary>
    ''' Shared function that returns the descriptors of the item type, not of the list. It resolves
    ''' the concrete item type and looks for a public shared PropertyDescriptors method on that type
    ''' or its base classes (FlattenHierarchy). If one is found, it is invoked with no target and no
    ''' arguments.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim oMethod As System.Reflection.MethodInfo
        Dim oType As System.Type = App.GetAPITypeForInterface(GetType(IReportingScheduleSetup))

        oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the descriptors are read through
        ' TypeDescriptor.GetProperties instead, so both paths return a
        ' PropertyDescriptorCollection.
        If oMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        End If
        ' The Invoke result is converted with CType, so a method of that name returning another
        ' type throws InvalidCastException here.
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

    End Function
#End Region

End Class
End Namespace

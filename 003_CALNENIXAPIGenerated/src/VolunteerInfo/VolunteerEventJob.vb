' Represents one volunteer event job as a business object, and every data property reads and
' writes through the base class Getter and Setter with a key string equal to the property's own
' name. The constructors pass their container, row, schema or serialization data straight to the
' base class, and the class declares no fields of its own. Each code-typed property has a String
' companion. The companion reads with an extra True flag and writes by looking the text up in the
' current code's List, then assigning the result back through the ICode property. A shared
' PropertyDescriptors function returns the bindable properties in a fixed order, and both
' AssignVolunteer overloads throw at this level.
Namespace VolunteerInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below. The Description text is
    ''' what TypeDescriptor-based tools report for this type.
    ''' </summary>
    <Serializable, System.ComponentModel.Description("Volunteer Event Job")> _
    Public Class VolunteerEventJob
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.VolunteerInfo.IVolunteerEventJob

        ''' <summary>
        ''' Forwards to the base parameterless constructor and supplies no container, row or schema
        ''' here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object gets its owning collection but no source
        ''' DataRow at construction.
        ''' </summary>
        Public Sub New(Container As Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Hands the owning collection and the DataRow to the base constructor unchanged. Passing
        ''' Nothing as Row has the same effect as the one-argument overload above.
        ''' </summary>
        Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, without a container or row, and leaves everything
        ''' else to the base constructor.
        ''' </summary>
        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature the .NET serializer calls when it rebuilds an object, and leaves all
        ''' restoring of state to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member so that it reports VolunteerEventJobs as the collection type
        ''' for this object, rather than leaving it to the base class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(VolunteerEventJobs)
            End Get
        End Property

        ''' <summary>
        ''' The key string passed to Getter and Setter must stay identical to the property name. The
        ''' same text appears in the sortOrder array of PropertyDescriptors, so a rename has to
        ''' touch all three places.
        ''' </summary>
        Public Overridable Property VolunteerEventJobId As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteerEventJobId
            Get
                Return Me.Getter("VolunteerEventJobId")
            End Get
            Set(value As Long)
                Me.Setter("VolunteerEventJobId", value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the id of the parent event as a plain Long. EventInfo further down returns the
        ''' related event object through its own Getter key.
        ''' </summary>
        Public Overridable Property VolunteerEventId As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteerEventId
            Get
                Return Me.Getter("VolunteerEventId")
            End Get
            Set(value As Long)
                Me.Setter("VolunteerEventId", value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as a String, paired with OrganizationUnitId below. Both go through the same
        ''' Getter and Setter pattern, with no checks in this class.
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements API.VolunteerInfo.IVolunteerEventJob.OrganizationId
            Get
                Return Me.Getter("OrganizationId")
            End Get
            Set(value As String)
                Me.Setter("OrganizationId", value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements API.VolunteerInfo.IVolunteerEventJob.OrganizationUnitId
            Get
                Return Me.Getter("OrganizationUnitId")
            End Get
            Set(value As String)
                Me.Setter("OrganizationUnitId", value)
            End Set
        End Property

        Public Overridable Property JobDescription As String Implements API.VolunteerInfo.IVolunteerEventJob.JobDescription
            Get
                Return Me.Getter("JobDescription")
            End Get
            Set(value As String)
                Me.Setter("JobDescription", value)
            End Set
        End Property

        ''' <summary>
        ''' The ICode form of the recurrence code. Its String companion on the next property reads
        ''' this key with an added flag and writes back through this setter.
        ''' </summary>
        Public Overridable Property JobRecurrenceCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.JobRecurrenceCode
            Get
                Return Me.Getter("JobRecurrenceCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("JobRecurrenceCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text view of JobRecurrenceCode. It is not part of the interface and is not named in the
        ''' PropertyDescriptors sort order.
        ''' </summary>
        Public Property JobRecurrenceCodeString As String
            Get
                ' Passes True as a second argument to Getter, which the ICode property does not,
                ' and returns the result as a String.
                Return Me.Getter("JobRecurrenceCode", True)
            End Get
            Set(value As String)
                ' Reads the current JobRecurrenceCode first, so that value must not be Nothing or
                ' the List call fails before anything is assigned. The looked-up entry becomes a
                ' new code object through ToCodeObject and is stored via the ICode setter, so the
                ' write still ends in Setter("JobRecurrenceCode").
                Me.JobRecurrenceCode = Me.JobRecurrenceCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Same ICode pattern as JobRecurrenceCode, under the ScheduleTypeCode key.
        ''' </summary>
        Public Overridable Property ScheduleTypeCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.ScheduleTypeCode
            Get
                Return Me.Getter("ScheduleTypeCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("ScheduleTypeCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Reads with the True flag and, when set, maps the text through the current
        ''' ScheduleTypeCode's List. A Nothing ScheduleTypeCode therefore makes assignment
        ''' impossible through this property.
        ''' </summary>
        Public Property ScheduleTypeCodeString As String
            Get
                Return Me.Getter("ScheduleTypeCode", True)
            End Get
            Set(value As String)
                Me.ScheduleTypeCode = Me.ScheduleTypeCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' ICode property for the job category, written directly or through JobCategoryCodeString.
        ''' </summary>
        Public Overridable Property JobCategoryCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.JobCategoryCode
            Get
                Return Me.Getter("JobCategoryCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("JobCategoryCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text companion of JobCategoryCode. Setting it assigns JobCategoryCode, so anything
        ''' overriding that Overridable setter also runs for string assignments.
        ''' </summary>
        Public Property JobCategoryCodeString As String
            Get
                Return Me.Getter("JobCategoryCode", True)
            End Get
            Set(value As String)
                Me.JobCategoryCode = Me.JobCategoryCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' JobStartDate and JobEndDate are stored independently, and this class does not check that
        ''' the start precedes the end.
        ''' </summary>
        Public Overridable Property JobStartDate As Date Implements API.VolunteerInfo.IVolunteerEventJob.JobStartDate
            Get
                Return Me.Getter("JobStartDate")
            End Get
            Set(value As Date)
                Me.Setter("JobStartDate", value)
            End Set
        End Property

        Public Overridable Property JobEndDate As Date Implements API.VolunteerInfo.IVolunteerEventJob.JobEndDate
            Get
                Return Me.Getter("JobEndDate")
            End Get
            Set(value As Date)
                Me.Setter("JobEndDate", value)
            End Set
        End Property

        ''' <summary>
        ''' ICode property for the security level, with the same string companion pattern as the
        ''' other codes.
        ''' </summary>
        Public Overridable Property SecurityLevelCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.SecurityLevelCode
            Get
                Return Me.Getter("SecurityLevelCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("SecurityLevelCode", value)
            End Set
        End Property

        ''' <summary>
        ''' The setter depends on the existing SecurityLevelCode to reach its List. Assigning the
        ''' ICode property directly avoids that lookup.
        ''' </summary>
        Public Property SecurityLevelCodeString As String
            Get
                Return Me.Getter("SecurityLevelCode", True)
            End Get
            Set(value As String)
                Me.SecurityLevelCode = Me.SecurityLevelCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' ICode property for the volunteer level.
        ''' </summary>
        Public Overridable Property VolunteerLevelCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.VolunteerLevelCode
            Get
                Return Me.Getter("VolunteerLevelCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("VolunteerLevelCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text companion of VolunteerLevelCode, with the same lookup through the current code's
        ''' List on write.
        ''' </summary>
        Public Property VolunteerLevelCodeString As String
            Get
                Return Me.Getter("VolunteerLevelCode", True)
            End Get
            Set(value As String)
                Me.VolunteerLevelCode = Me.VolunteerLevelCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Decimal rate, passed through as is and not validated here.
        ''' </summary>
        Public Overridable Property HourlyRate As Decimal Implements API.VolunteerInfo.IVolunteerEventJob.HourlyRate
            Get
                Return Me.Getter("HourlyRate")
            End Get
            Set(value As Decimal)
                Me.Setter("HourlyRate", value)
            End Set
        End Property

        ''' <summary>
        ''' VolunteersQuantity and the assigned, confirmed and unassigned counts below are four
        ''' separate keys. Nothing in this class keeps them consistent with one another, for example
        ''' requiring assigned plus unassigned to equal the total.
        ''' </summary>
        Public Overridable Property VolunteersQuantity As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteersQuantity
            Get
                Return Me.Getter("VolunteersQuantity")
            End Get
            Set(value As Long)
                Me.Setter("VolunteersQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' Writable count of assigned volunteers, stored under its own key regardless of the other
        ''' quantities.
        ''' </summary>
        Public Overridable Property VolunteersAssignedQuantity As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteersAssignedQuantity
            Get
                Return Me.Getter("VolunteersAssignedQuantity")
            End Get
            Set(value As Long)
                Me.Setter("VolunteersAssignedQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' Writable count of confirmed volunteers.
        ''' </summary>
        Public Overridable Property VolunteersConfirmedQuantity As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteersConfirmedQuantity
            Get
                Return Me.Getter("VolunteersConfirmedQuantity")
            End Get
            Set(value As Long)
                Me.Setter("VolunteersConfirmedQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' Writable count of unassigned volunteers. It is separate from the UnassignedVolunteers
        ''' collection property further down, which has its own key.
        ''' </summary>
        Public Overridable Property VolunteersUnassignedQuantity As Long Implements API.VolunteerInfo.IVolunteerEventJob.VolunteersUnassignedQuantity
            Get
                Return Me.Getter("VolunteersUnassignedQuantity")
            End Get
            Set(value As Long)
                Me.Setter("VolunteersUnassignedQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' The primary contact is identified by a String master id plus the Integer sub id on the
        ''' next property. The two are set independently.
        ''' </summary>
        Public Overridable Property PrimaryContactMasterCustomer As String Implements API.VolunteerInfo.IVolunteerEventJob.PrimaryContactMasterCustomer
            Get
                Return Me.Getter("PrimaryContactMasterCustomer")
            End Get
            Set(value As String)
                Me.Setter("PrimaryContactMasterCustomer", value)
            End Set
        End Property

        ''' <summary>
        ''' Integer half of the primary contact identity, read and written under its own key.
        ''' </summary>
        Public Overridable Property PrimaryContactSubCustomer As Integer Implements API.VolunteerInfo.IVolunteerEventJob.PrimaryContactSubCustomer
            Get
                Return Me.Getter("PrimaryContactSubCustomer")
            End Get
            Set(value As Integer)
                Me.Setter("PrimaryContactSubCustomer", value)
            End Set
        End Property

        ''' <summary>
        ''' Contact phone and email below are free strings, and no format is checked in this class.
        ''' </summary>
        Public Overridable Property PrimaryContactPhone As String Implements API.VolunteerInfo.IVolunteerEventJob.PrimaryContactPhone
            Get
                Return Me.Getter("PrimaryContactPhone")
            End Get
            Set(value As String)
                Me.Setter("PrimaryContactPhone", value)
            End Set
        End Property

        Public Overridable Property PrimaryContactEmail As String Implements API.VolunteerInfo.IVolunteerEventJob.PrimaryContactEmail
            Get
                Return Me.Getter("PrimaryContactEmail")
            End Get
            Set(value As String)
                Me.Setter("PrimaryContactEmail", value)
            End Set
        End Property

        ''' <summary>
        ''' JobLocation, JobLocationAddr, JobCity and JobCountryCode are plain strings. Unlike the
        ''' ICode properties, the country code has no String companion and no List lookup.
        ''' </summary>
        Public Overridable Property JobLocation As String Implements API.VolunteerInfo.IVolunteerEventJob.JobLocation
            Get
                Return Me.Getter("JobLocation")
            End Get
            Set(value As String)
                Me.Setter("JobLocation", value)
            End Set
        End Property

        Public Overridable Property JobLocationAddr As String Implements API.VolunteerInfo.IVolunteerEventJob.JobLocationAddr
            Get
                Return Me.Getter("JobLocationAddr")
            End Get
            Set(value As String)
                Me.Setter("JobLocationAddr", value)
            End Set
        End Property

        Public Overridable Property JobCity As String Implements API.VolunteerInfo.IVolunteerEventJob.JobCity
            Get
                Return Me.Getter("JobCity")
            End Get
            Set(value As String)
                Me.Setter("JobCity", value)
            End Set
        End Property

        Public Overridable Property JobCountryCode As String Implements API.VolunteerInfo.IVolunteerEventJob.JobCountryCode
            Get
                Return Me.Getter("JobCountryCode")
            End Get
            Set(value As String)
                Me.Setter("JobCountryCode", value)
            End Set
        End Property

        ''' <summary>
        ''' ICode property for assignment permission.
        ''' </summary>
        Public Overridable Property AssignmentPermissionCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.AssignmentPermissionCode
            Get
                Return Me.Getter("AssignmentPermissionCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("AssignmentPermissionCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text companion of AssignmentPermissionCode. It writes through the ICode setter after
        ''' resolving the text against the current code's List.
        ''' </summary>
        Public Property AssignmentPermissionCodeString As String
            Get
                Return Me.Getter("AssignmentPermissionCode", True)
            End Get
            Set(value As String)
                Me.AssignmentPermissionCode = Me.AssignmentPermissionCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Boolean flags such as this one and the two that follow are simple pass-throughs to their
        ''' keys.
        ''' </summary>
        Public Overridable Property PublishToWebFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.PublishToWebFlag
            Get
                Return Me.Getter("PublishToWebFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("PublishToWebFlag", value)
            End Set
        End Property

        Public Overridable Property IncludeInScheduleFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.IncludeInScheduleFlag
            Get
                Return Me.Getter("IncludeInScheduleFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("IncludeInScheduleFlag", value)
            End Set
        End Property

        Public Overridable Property CheckForScheduleConflictsFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.CheckForScheduleConflictsFlag
            Get
                Return Me.Getter("CheckForScheduleConflictsFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("CheckForScheduleConflictsFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal minimum hours, stored as given.
        ''' </summary>
        Public Overridable Property RequiredMinimumHours As Decimal Implements API.VolunteerInfo.IVolunteerEventJob.RequiredMinimumHours
            Get
                Return Me.Getter("RequiredMinimumHours")
            End Get
            Set(value As Decimal)
                Me.Setter("RequiredMinimumHours", value)
            End Set
        End Property

        Public Overridable Property UpdateHoursWorkedFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.UpdateHoursWorkedFlag
            Get
                Return Me.Getter("UpdateHoursWorkedFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("UpdateHoursWorkedFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal default daily hours, stored as given.
        ''' </summary>
        Public Overridable Property DefaultDailyHoursQuantity As Decimal Implements API.VolunteerInfo.IVolunteerEventJob.DefaultDailyHoursQuantity
            Get
                Return Me.Getter("DefaultDailyHoursQuantity")
            End Get
            Set(value As Decimal)
                Me.Setter("DefaultDailyHoursQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' ICode property for the rule that goes with UpdateHoursWorkedFlag. The class does not
        ''' link the two.
        ''' </summary>
        Public Overridable Property UpdateHoursRuleCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.UpdateHoursRuleCode
            Get
                Return Me.Getter("UpdateHoursRuleCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("UpdateHoursRuleCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text companion of UpdateHoursRuleCode, using the same True-flag read and List-based
        ''' write.
        ''' </summary>
        Public Property UpdateHoursRuleCodeString As String
            Get
                Return Me.Getter("UpdateHoursRuleCode", True)
            End Get
            Set(value As String)
                Me.UpdateHoursRuleCode = Me.UpdateHoursRuleCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Free-text comments, stored as given.
        ''' </summary>
        Public Overridable Property Comments As String Implements API.VolunteerInfo.IVolunteerEventJob.Comments
            Get
                Return Me.Getter("Comments")
            End Get
            Set(value As String)
                Me.Setter("Comments", value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have only getters here, so
        ''' callers of this class cannot assign them. They are still listed in the
        ''' PropertyDescriptors sort order.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.VolunteerInfo.IVolunteerEventJob.AddedBy
            Get
                Return Me.Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements API.VolunteerInfo.IVolunteerEventJob.AddedOn
            Get
                Return Me.Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.VolunteerInfo.IVolunteerEventJob.ChangedBy
            Get
                Return Me.Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements API.VolunteerInfo.IVolunteerEventJob.ChangedOn
            Get
                Return Me.Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only Long exposed from the ConcurrencyId key. No code in this class writes or
        ''' compares it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.VolunteerInfo.IVolunteerEventJob.ConcurrencyId
            Get
                Return Me.Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' The seven day-of-week flags from MondayFlag to SundayFlag are independent Booleans, each
        ''' under its own key, and are listed in that order in PropertyDescriptors.
        ''' </summary>
        Public Overridable Property MondayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.MondayFlag
            Get
                Return Me.Getter("MondayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("MondayFlag", value)
            End Set
        End Property

        Public Overridable Property TuesdayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.TuesdayFlag
            Get
                Return Me.Getter("TuesdayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("TuesdayFlag", value)
            End Set
        End Property

        Public Overridable Property WednesdayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.WednesdayFlag
            Get
                Return Me.Getter("WednesdayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("WednesdayFlag", value)
            End Set
        End Property

        Public Overridable Property ThursdayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.ThursdayFlag
            Get
                Return Me.Getter("ThursdayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("ThursdayFlag", value)
            End Set
        End Property

        Public Overridable Property FridayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.FridayFlag
            Get
                Return Me.Getter("FridayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("FridayFlag", value)
            End Set
        End Property

        Public Overridable Property SaturdayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.SaturdayFlag
            Get
                Return Me.Getter("SaturdayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("SaturdayFlag", value)
            End Set
        End Property

        Public Overridable Property SundayFlag As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.SundayFlag
            Get
                Return Me.Getter("SundayFlag")
            End Get
            Set(value As Boolean)
                Me.Setter("SundayFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Job code string, distinct from the ICode-typed JobStateCode that follows.
        ''' </summary>
        Public Overridable Property JobCode As String Implements API.VolunteerInfo.IVolunteerEventJob.JobCode
            Get
                Return Me.Getter("JobCode")
            End Get
            Set(value As String)
                Me.Setter("JobCode", value)
            End Set
        End Property

        ''' <summary>
        ''' ICode property for the job state.
        ''' </summary>
        Public Overridable Property JobStateCode As API.Core.ICode Implements API.VolunteerInfo.IVolunteerEventJob.JobStateCode
            Get
                Return Me.Getter("JobStateCode")
            End Get
            Set(value As API.Core.ICode)
                Me.Setter("JobStateCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text companion of JobStateCode. As with the others, the write needs a non-Nothing
        ''' current JobStateCode to reach its List.
        ''' </summary>
        Public Property JobStateCodeString As String
            Get
                Return Me.Getter("JobStateCode", True)
            End Get
            Set(value As String)
                Me.JobStateCode = Me.JobStateCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' EventCode and EventSubCode are plain strings kept apart from the numeric
        ''' VolunteerEventId. This class does not keep them in step.
        ''' </summary>
        Public Overridable Property EventCode As String Implements API.VolunteerInfo.IVolunteerEventJob.EventCode
            Get
                Return Me.Getter("EventCode")
            End Get
            Set(value As String)
                Me.Setter("EventCode", value)
            End Set
        End Property

        Public Overridable Property EventSubCode As String Implements API.VolunteerInfo.IVolunteerEventJob.EventSubCode
            Get
                Return Me.Getter("EventSubCode")
            End Get
            Set(value As String)
                Me.Setter("EventSubCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only collection of customers, returned from the Getter key of the same name. It is
        ''' one of the three properties left out of the PropertyDescriptors sort order.
        ''' </summary>
        Public Overridable ReadOnly Property UnassignedVolunteers As API.CustomerInfo.ICustomers Implements API.VolunteerInfo.IVolunteerEventJob.UnassignedVolunteers
            Get
                Return Me.Getter("UnassignedVolunteers")
            End Get
        End Property

        ''' <summary>
        ''' Read-only collection of job assignments, fetched by key and also absent from the sort
        ''' order.
        ''' </summary>
        Public Overridable ReadOnly Property JobAssignments As API.CustomerInfo.ICustomerVolunteerJobAssignments Implements API.VolunteerInfo.IVolunteerEventJob.JobAssignments
            Get
                Return Me.Getter("JobAssignments")
            End Get
        End Property

        ''' <summary>
        ''' Read-only parent event object behind VolunteerEventId, fetched by key and absent from
        ''' the sort order.
        ''' </summary>
        Public Overridable ReadOnly Property EventInfo As API.VolunteerInfo.IVolunteerEvent Implements API.VolunteerInfo.IVolunteerEventJob.EventInfo
            Get
                Return Me.Getter("EventInfo")
            End Get
        End Property

        ''' <summary>
        ''' AbstractCallCode and SubmissionTypeCode are plain strings. They are the last names in
        ''' the sort order, after the three related-object properties are skipped.
        ''' </summary>
        Public Overridable Property AbstractCallCode As String Implements API.VolunteerInfo.IVolunteerEventJob.AbstractCallCode
            Get
                Return Me.Getter("AbstractCallCode")
            End Get
            Set(value As String)
                Me.Setter("AbstractCallCode", value)
            End Set
        End Property

        Public Overridable Property SubmissionTypeCode As String Implements API.VolunteerInfo.IVolunteerEventJob.SubmissionTypeCode
            Get
                Return Me.Getter("SubmissionTypeCode")
            End Get
            Set(value As String)
                Me.Setter("SubmissionTypeCode", value)
            End Set
        End Property

        ''' <summary>
        ''' This overload always throws NotImplementedException in this class, whatever the
        ''' arguments. A working AssignVolunteer has to come from a class that overrides this
        ''' Overridable member.
        ''' </summary>
        Public Overridable Function AssignVolunteer(MasterCustomerId As String, SubCustomerId As Integer, AssignmentStatus As String) As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.AssignVolunteer
            Throw New NotImplementedException(" AssignVolunteer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Array form of AssignVolunteer. Like the single-volunteer overload, it always throws here
        ''' and does no assignment.
        ''' </summary>
        Public Overridable Function AssignVolunteer(Volunteers() As String, AssignmentStatus As String) As Boolean Implements API.VolunteerInfo.IVolunteerEventJob.AssignVolunteer
            Throw New NotImplementedException(" AssignVolunteer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Shared, so it needs no instance. It returns descriptors for properties marked bindable,
        ''' placed in the order of sortOrder.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Filter array holding a single BindableAttribute(True). Only properties carrying that
            ' attribute value pass the lookup on the next line.
            Dim BindableProperties() As System.Attribute = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}
            ' Resolves the concrete type that App maps to the IVolunteerEventJob interface and
            ' then asks App.TypeCache for its properties. The list therefore describes that mapped
            ' type, which need not be this class.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.VolunteerInfo.IVolunteerEventJob)), BindableProperties)
            Dim sortedpdc As System.ComponentModel.PropertyDescriptorCollection
            ' Names follow the declaration order of this class but skip the five String companions
            ' and the UnassignedVolunteers, JobAssignments and EventInfo properties. A new
            ' property must be added here to get a fixed position.
            Dim sortOrder() As String = {"VolunteerEventJobId", "VolunteerEventId", "OrganizationId", "OrganizationUnitId", "JobDescription", "JobRecurrenceCode", "ScheduleTypeCode", "JobCategoryCode", "JobStartDate", "JobEndDate",
                                "SecurityLevelCode", "VolunteerLevelCode", "HourlyRate", "VolunteersQuantity", "VolunteersAssignedQuantity", "VolunteersConfirmedQuantity", "VolunteersUnassignedQuantity", "PrimaryContactMasterCustomer",
                                "PrimaryContactSubCustomer", "PrimaryContactPhone", "PrimaryContactEmail", "JobLocation", "JobLocationAddr", "JobCity", "JobCountryCode", "AssignmentPermissionCode", "PublishToWebFlag",
                                "IncludeInScheduleFlag", "CheckForScheduleConflictsFlag", "RequiredMinimumHours", "UpdateHoursWorkedFlag", "DefaultDailyHoursQuantity", "UpdateHoursRuleCode", "Comments", "AddedBy", "AddedOn", "ChangedBy",
                                "ChangedOn", "ConcurrencyId", "MondayFlag", "TuesdayFlag", "WednesdayFlag", "ThursdayFlag", "FridayFlag", "SaturdayFlag", "SundayFlag", "JobCode",
                                "JobStateCode", "EventCode", "EventSubCode", "AbstractCallCode", "SubmissionTypeCode"}
            ' PropertyDescriptorCollection.Sort places the named properties first in the array's
            ' order, followed by the rest in the collection's default order. For example, a
            ' returned JobRecurrenceCodeString would come after SubmissionTypeCode.
            sortedpdc = pdc.Sort(sortOrder)
            Return sortedpdc
        End Function

    End Class

End Namespace

' Holds and describes a collection of volunteer event job records, each a row of the VOL_EVENT_JOB
' table. The constructors only forward to the base collection; InitializeClass then fixes the
' collection name and the list and item interfaces, and InitializeSchema turns those into a schema
' that maps every property to its column, range, default, code lookup or child relationship. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap the untyped base calls with casts to
' the job interface, and Fill narrows the load to one key value. InitializeSchema reads
' _ListInterface, so InitializeClass must have run first.
Namespace VolunteerInfo
  ''' <summary>
  ''' Serializable lets instances go through the runtime formatters together with the serialization
  ''' constructor below, while the Bindable and ListBindable attributes let designers and
  ''' data-binding tools treat the collection as a bindable list with the given description.
  ''' </summary>
  <Serializable(), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Volunteer Event Job objects"), ComponentModel.ListBindable(True)>
  Public Class VolunteerEventJobs
    Inherits Core.BusinessObjectCollection
    Implements API.VolunteerInfo.IVolunteerEventJobs

    ''' <summary>
    ''' Instantiates a collection of Volunteer Event Jobs
    ''' </summary>
    Public Sub New()
      ' Creates an empty collection with no organization scope and no parent; the name and types
      ' come later from InitializeClass.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a collection of Volunteer Event Jobs 
    ''' </summary>
    ''' <param name="OrgId">Used to limit the scope of data load to specific organization only</param>
    ''' <param name="OrgUnitId">Used to limit the scope of data load to specific organization unit only</param>
    Public Sub New(OrgId As String, OrgUnitId As String)
      ' Passes both identifiers to the base so later loads are scoped to that organization and
      ' organization unit, as the parameter comments state.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Instantiates a collection of Volunteer Event Jobs 
    ''' </summary>
    ''' <param name="Name">Name of the collection (business object property name for the collection under parent object)</param>
    ''' <param name="ParentObject">Parent business object</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      ' Used when this list is a property of a parent object. The name passed here is kept by
      ' InitializeClass, which only fills in "VolunteerEventJobs" when the name is still empty.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the signature the .NET formatter calls when it deserializes a type that implements
    ''' ISerializable; the stored state is rebuilt entirely by the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes class
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Supplies a default name only when none was given, so a collection built through the parent
      ' constructor keeps the property name its parent chose.
      If Name.Length = 0 Then Name = "VolunteerEventJobs"
      ' Tags the collection with the VolunteerInfo namespace value of the enumeration, next to the
      ' interface and type fields set below.
      CALNENIXNamespace = Enumerations.NamespaceEnum.VolunteerInfo
      ' InitializeSchema later reads _ListInterface.FullName as the schema name, so this
      ' assignment must come before that schema is built or FullName would be read from Nothing.
      _ListInterface = GetType(API.VolunteerInfo.IVolunteerEventJobs)
      ' The concrete list type is not fixed here but looked up from the interface through
      ' [Global].App, so this class names only interfaces and leaves the choice of implementation
      ' to that lookup.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.VolunteerInfo.IVolunteerEventJob)
      ' Resolved in the same way as the list type; the item interface and type describe what each
      ' member of the collection must be.
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns reference to a collection member by index.
    ''' </summary>
    ''' <param name="nIndex">Index of the member starting from 0.</param>
    ''' <returns>API.VolunteerInfo.IVolunteerEventJob</returns>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As API.VolunteerInfo.IVolunteerEventJob
      Get
        ' An out-of-range index returns Nothing instead of raising an error. With three items,
        ' indexes 0 to 2 return members, while 3 or -1 fall to the Else branch. The
        ' non-short-circuit And evaluates both comparisons, which is harmless because both are
        ' simple integer tests.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The base indexer returns an untyped member; the cast gives callers the job interface
          ' and raises InvalidCastException if a stored member does not implement it.
          Return CType(MyBase.Item(nIndex), API.VolunteerInfo.IVolunteerEventJob)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the collection by a single job key. The filter is reset first so that criteria left
    ''' from an earlier Fill do not combine with the new one. The Long is turned into text, so 42
    ''' becomes "42", before it is added under the property name VolunteerEventJobId, which the
    ''' schema maps to column VOL_EVENT_JOB_ID.
    ''' </summary>
    Public Overridable Overloads Sub Fill(VolunteerEventJobId As Long)
      ' Without this reset, a second Fill with a different id would still carry the first id's
      ' criterion in the shared Filter.
      Filter.Reset()
      Filter.Add("VolunteerEventJobId", CStr(VolunteerEventJobId))
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Implements the interface Add by handing the item to the untyped base Add, then reports Count
    ''' - 1. For a collection that held two items before the call this returns 2, which is the new
    ''' item's position when the base appends to the end.
    ''' </summary>
    Public Function Add(Item As API.VolunteerInfo.IVolunteerEventJob) As Integer Implements API.VolunteerInfo.IVolunteerEventJobs.Add
      ' Upcasting to Core.IBusinessObject fails with InvalidCastException when the supplied job
      ' object does not also implement that interface.
      MyBase.Add(CType(Item, Core.IBusinessObject))
      ' The index is computed from Count after the add rather than returned by the base, so it
      ' relies on the item having been placed last.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides the base AddNew so callers of this class and of the interface get the job
    ''' interface back instead of a base object; the work itself is done by the base.
    ''' </summary>
    Public Shadows Function AddNew() As API.VolunteerInfo.IVolunteerEventJob Implements API.VolunteerInfo.IVolunteerEventJobs.AddNew
      Return CType(MyBase.AddNew(), API.VolunteerInfo.IVolunteerEventJob)
    End Function

    ''' <summary>
    ''' Builds a new item through BaseCreateNew and marks it new itself, unlike AddNew, which leaves
    ''' all handling to the base call.
    ''' </summary>
    Public Overloads Function CreateNew() As API.VolunteerInfo.IVolunteerEventJob Implements API.VolunteerInfo.IVolunteerEventJobs.CreateNew
      Dim MyObject As Core.IBusinessObject = MyBase.BaseCreateNew()
      ' Setting IsNewObjectFlag marks the object as new rather than loaded from storage, so later
      ' saving logic that checks this flag sees it as not yet stored.
      MyObject.IsNewObjectFlag = True
      Return CType(MyObject, API.VolunteerInfo.IVolunteerEventJob)
    End Function

    ''' <summary>
    ''' Shadows the base Remove with a typed signature for the interface; the item is upcast and
    ''' removal is done by the base, with the same InvalidCastException risk as Add.
    ''' </summary>
    Public Shadows Sub Remove(item As API.VolunteerInfo.IVolunteerEventJob) Implements API.VolunteerInfo.IVolunteerEventJobs.Remove
      MyBase.Remove(CType(item, Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Initializes schema for the collection
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' A fresh schema object is built on each call, filled with one property descriptor per
      ' field, and registered only at the end, so Schemas never sees a half-built schema.
      Dim MySchema As Core.ISchema = New Core.Schema
      ' Uses the full name of the list interface, which InitializeClass must already have set; a
      ' Nothing _ListInterface would make this line throw NullReferenceException.
      MySchema.Name = _ListInterface.FullName
      MySchema.ItemCaption = "Volunteer Event Job"
      ' The table name and the Table object type tell the data layer that every ColumnName below
      ' refers to a column of VOL_EVENT_JOB.
      MySchema.TableName = "VOL_EVENT_JOB"
      MySchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
      With MySchema

        ' The key of each row: KeyPosition 1 makes it the first and only key part in this schema,
        ' and Fill filters on it. It is auto-numbered with the number generated up front, so a new
        ' row gets its id before being saved; the range 0 to 999999999999 allows up to twelve
        ' digits and no negatives.
        Dim VolunteerEventJobIdInfo As New Core.LongValuePropertyInfo
        With VolunteerEventJobIdInfo
          .Name = "VolunteerEventJobId"
          .ColumnName = "VOL_EVENT_JOB_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteer Event Job Id"
          .Description = "This value property displays the volunteer even's job ID."
          .IsValueType = True
          .IsAutoNumbered = True
          .IsNumberGeneratedUpfront = True
          .IsRequired = True
          .KeyPosition = 1
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(VolunteerEventJobIdInfo)

        ' The owning event's id, required and allowed twelve digits of either sign. Its value is
        ' also what links each job to its event in the EventInfo relationship and to its
        ' assignments in JobAssignments at the end of this schema.
        Dim VolunteerEventIdInfo As New Core.LongValuePropertyInfo
        With VolunteerEventIdInfo
          .Name = "VolunteerEventId"
          .ColumnName = "VOL_EVENT_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteer Event Id"
          .Description = "This value property displays the volunteer event ID."
          .IsValueType = True
          .IsRequired = True
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(VolunteerEventIdInfo)

        ' Organization and unit identifiers are both required, limited to eight characters and set
        ' to uppercase, so "ab12" is held as "AB12"; they pair with the OrgId and OrgUnitId
        ' constructor scope.
        Dim OrganizationIdInfo As New Core.StringValuePropertyInfo
        With OrganizationIdInfo
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Organization Id"
          .Description = "This value property displays the organization ID."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "ORG"
        End With
        .Add(OrganizationIdInfo)

        Dim OrganizationUnitIdInfo As New Core.StringValuePropertyInfo
        With OrganizationUnitIdInfo
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Organization Unit Id"
          .Description = "This value property displays the Org Unit ID."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "ORG"
        End With
        .Add(OrganizationUnitIdInfo)

        ' Required free-text description of up to 255 characters, with no capitalization rule so
        ' the text keeps the case it was entered in.
        Dim JobDescriptionInfo As New Core.StringValuePropertyInfo
        With JobDescriptionInfo
          .Name = "JobDescription"
          .ColumnName = "JOB_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Description"
          .Description = "This value property displays a description of the volunteer job."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 255
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(JobDescriptionInfo)

        ' The start date is required while the end date defined next is optional, so a job may be
        ' open-ended; no rule here checks that the end falls after the start.
        Dim JobStartDateInfo As New Core.DateValuePropertyInfo
        With JobStartDateInfo
          .Name = "JobStartDate"
          .ColumnName = "JOB_START_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Start Date Time"
          .Description = "This value property displays the start date of the volunteer job."
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "datetime"
        End With
        .Add(JobStartDateInfo)

        Dim JobEndDateInfo As New Core.DateValuePropertyInfo
        With JobEndDateInfo
          .Name = "JobEndDate"
          .ColumnName = "JOB_END_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "End Date Time"
          .Description = "This value property displays the end date of the volunteer job."
          .IsValueType = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "datetime"
        End With
        .Add(JobEndDateInfo)

        ' Required decimal rate with two decimal places, between minus and plus 9999999999.99,
        ' meaning ten digits before the point.
        Dim HourlyRateInfo As New Core.DecimalValuePropertyInfo
        With HourlyRateInfo
          .Name = "HourlyRate"
          .ColumnName = "HOURLY_RATE"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Hourly Rate"
          .Description = "This value property displays the approximate pay rate for the given job."
          .IsValueType = True
          .IsRequired = True
          .MinValue = -9999999999.99D
          .MaxValue = 9999999999.99D
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "PRICE"
        End With
        .Add(HourlyRateInfo)

        ' Four quantity counters follow with the same ten-digit signed range. The number needed
        ' defaults to 1, while assigned, confirmed and unassigned default to 0, so a new job
        ' starts as needing one volunteer with nobody assigned. No rule in this schema ties the
        ' four values to each other.
        Dim VolunteersQuantityInfo As New Core.LongValuePropertyInfo
        With VolunteersQuantityInfo
          .Name = "VolunteersQuantity"
          .ColumnName = "VOLUNTEERS_QTY"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteers Quantity"
          .Description = "This value property displays the number of volunteers needed."
          .IsValueType = True
          .DefaultValue = 1
          .MinValue = -9999999999
          .MaxValue = 9999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "QUANTITY"
        End With
        .Add(VolunteersQuantityInfo)

        Dim VolunteersAssignedQuantityInfo As New Core.LongValuePropertyInfo
        With VolunteersAssignedQuantityInfo
          .Name = "VolunteersAssignedQuantity"
          .ColumnName = "VOLUNTEERS_ASSIGNED_QTY"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteers Assigned Quantity"
          .Description = "This value property displays the amount of volunteers that have been assigned."
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = -9999999999
          .MaxValue = 9999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "QUANTITY"
        End With
        .Add(VolunteersAssignedQuantityInfo)

        Dim VolunteersConfirmedQuantityInfo As New Core.LongValuePropertyInfo
        With VolunteersConfirmedQuantityInfo
          .Name = "VolunteersConfirmedQuantity"
          .ColumnName = "VOLUNTEERS_CONFIRMED_QTY"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteers Confirmed Quantity"
          .Description = "This value property displays the number of volunteers who have confirmed they will work the job."
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = -9999999999
          .MaxValue = 9999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "QUANTITY"
        End With
        .Add(VolunteersConfirmedQuantityInfo)

        Dim VolunteersUnassignedQuantityInfo As New Core.LongValuePropertyInfo
        With VolunteersUnassignedQuantityInfo
          .Name = "VolunteersUnassignedQuantity"
          .ColumnName = "VOLUNTEERS_UNASSIGNED_QTY"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Volunteers Unassigned Quantity"
          .Description = "This value property displays the number of volunteers yet to be assigned."
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = -9999999999
          .MaxValue = 9999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "QUANTITY"
        End With
        .Add(VolunteersUnassignedQuantityInfo)

        ' The length limit is read from ApplicationRuntimeParameters.CustomerIDLength each time
        ' the schema is built, so it follows the installation's customer id length instead of a
        ' fixed number. Values are uppercased and configured for left padding with the '0'
        ' character and an empty prefix.
        Dim PrimaryContactMasterCustomerInfo As New Core.StringValuePropertyInfo
        With PrimaryContactMasterCustomerInfo
          .Name = "PrimaryContactMasterCustomer"
          .ColumnName = "PRIMARY_CONTACT_MAST_CUST"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Primary Contact Master Customer"
          .Description = "This value property displays the customer ID of the primary contact."
          .IsValueType = True
          .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(PrimaryContactMasterCustomerInfo)

        ' Paired with the master customer id above; a whole number from -999 to 999.
        Dim PrimaryContactSubCustomerInfo As New Core.IntegerValuePropertyInfo
        With PrimaryContactSubCustomerInfo
          .Name = "PrimaryContactSubCustomer"
          .ColumnName = "PRIMARY_CONTACT_SUB_CUST"
          .Type = GetType(Integer)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Primary Contact Sub Customer"
          .Description = "This value property displays the subcustomer ID for the primary contact."
          .IsValueType = True
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(PrimaryContactSubCustomerInfo)

        ' Phone is stored as text of up to 25 characters with no pattern check, so any formatting
        ' the user types is kept.
        Dim PrimaryContactPhoneInfo As New Core.StringValuePropertyInfo
        With PrimaryContactPhoneInfo
          .Name = "PrimaryContactPhone"
          .ColumnName = "PRIMARY_CONTACT_PHONE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Primary Contact Phone"
          .Description = "This value property displays the primary contact's phone number."
          .IsValueType = True
          .MaxLength = 25
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "PHONE_NUMBER"
        End With
        .Add(PrimaryContactPhoneInfo)

        Dim PrimaryContactEmailInfo As New Core.StringValuePropertyInfo
        With PrimaryContactEmailInfo
          .Name = "PrimaryContactEmail"
          .ColumnName = "PRIMARY_CONTACT_EMAIL"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Primary Contact Email"
          .Description = "This value property displays the primary contact's email address."
          .IsValueType = True
          .MaxLength = 100
          .ValidationExpression = "^.+@[\w-]+\.\w+"
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "EMAIL_ADDRESS"
        End With
        .Add(PrimaryContactEmailInfo)

        ' Location is a short name of up to 100 characters, while the street address below allows
        ' 255.
        Dim JobLocationInfo As New Core.StringValuePropertyInfo
        With JobLocationInfo
          .Name = "JobLocation"
          .ColumnName = "JOB_LOCATION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Location"
          .Description = "This value property displays the job's location."
          .IsValueType = True
          .MaxLength = 100
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "COMMENTS_SHORT"
        End With
        .Add(JobLocationInfo)

        Dim JobLocationAddrInfo As New Core.StringValuePropertyInfo
        With JobLocationAddrInfo
          .Name = "JobLocationAddr"
          .ColumnName = "JOB_LOCATION_ADDR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Job Location Addr"
          .Description = "This value property displays the address where the job will occur."
          .IsValueType = True
          .MaxLength = 255
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "COMMENTS_MEDIUM"
        End With
        .Add(JobLocationAddrInfo)

        ' City uses Proper capitalization, unlike the uppercase identifier fields, and country
        ' code is uppercased and limited to five characters.
        Dim JobCityInfo As New Core.StringValuePropertyInfo
        With JobCityInfo
          .Name = "JobCity"
          .ColumnName = "JOB_CITY"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Job City"
          .Description = "This value property displays the city where the job will occur."
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(JobCityInfo)

        Dim JobCountryCodeInfo As New Core.StringValuePropertyInfo
        With JobCountryCodeInfo
          .Name = "JobCountryCode"
          .ColumnName = "JOB_COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Job Country Code"
          .Description = "This value property displays the country code associated with the job."
          .IsValueType = True
          .MaxLength = 5
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "COUNTRY_CODE"
        End With
        .Add(JobCountryCodeInfo)

        ' Three yes/no options follow, each defaulting to False, so a new job is not published,
        ' not placed in the schedule and not checked for conflicts until someone sets them.
        Dim PublishToWebFlagInfo As New Core.BooleanValuePropertyInfo
        With PublishToWebFlagInfo
          .Name = "PublishToWebFlag"
          .ColumnName = "PUBLISH_TO_WEB_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Publish To Web Flag"
          .Description = "This value property allows for the setting of the Publish To Web flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(PublishToWebFlagInfo)

        Dim IncludeInScheduleFlagInfo As New Core.BooleanValuePropertyInfo
        With IncludeInScheduleFlagInfo
          .Name = "IncludeInScheduleFlag"
          .ColumnName = "INCLUDE_IN_SCHEDULE_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Include In Schedule Flag"
          .Description = "This value property allows for the setting of the Include In Schedule flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(IncludeInScheduleFlagInfo)

        Dim CheckForScheduleConflictsFlagInfo As New Core.BooleanValuePropertyInfo
        With CheckForScheduleConflictsFlagInfo
          .Name = "CheckForScheduleConflictsFlag"
          .ColumnName = "CHECK_FOR_SCHEDULE_CONFLICTS_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Check For Schedule Conflicts Flag"
          .Description = "This value property allows for the setting of the Check For Schedule Conflict flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(CheckForScheduleConflictsFlagInfo)

        ' Required hours value of up to four digits with two decimals, defaulting to 0; the daily
        ' hours default below is narrower, at most 99.99.
        Dim RequiredMinimumHoursInfo As New Core.DecimalValuePropertyInfo
        With RequiredMinimumHoursInfo
          .Name = "RequiredMinimumHours"
          .ColumnName = "REQUIRED_MINIMUM_HOURS"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Required Minimum Hours"
          .Description = "This value property displays the required minimum amount of hours that need to be worked."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -9999.99D
          .MaxValue = 9999.99D
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "numeric"
        End With
        .Add(RequiredMinimumHoursInfo)

        ' Yes/no option defaulting to False; the UpdateHoursRuleCode code property later in this
        ' schema is kept as a separate column.
        Dim UpdateHoursWorkedFlagInfo As New Core.BooleanValuePropertyInfo
        With UpdateHoursWorkedFlagInfo
          .Name = "UpdateHoursWorkedFlag"
          .ColumnName = "UPDATE_HOURS_WORKED_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Update Hours Worked Flag"
          .Description = "This value property allows for the setting of the Update Hours Worked flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(UpdateHoursWorkedFlagInfo)

        Dim DefaultDailyHoursQuantityInfo As New Core.DecimalValuePropertyInfo
        With DefaultDailyHoursQuantityInfo
          .Name = "DefaultDailyHoursQuantity"
          .ColumnName = "DEFAULT_DAILY_HOURS_QTY"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Default Daily Hours Quantity"
          .Description = "This value property displays the default amount of daily hours worked."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -99.99D
          .MaxValue = 99.99D
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "numeric"
        End With
        .Add(DefaultDailyHoursQuantityInfo)

        ' Free text of up to 255 characters, no capitalization rule.
        Dim CommentsInfo As New Core.StringValuePropertyInfo
        With CommentsInfo
          .Name = "Comments"
          .ColumnName = "COMMENTS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Comments"
          .Description = "This value property displays any comments."
          .IsValueType = True
          .MaxLength = 255
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "COMMENTS_MEDIUM"
        End With
        .Add(CommentsInfo)

        ' The audit user fields hold up to 20 uppercase characters. Both creator and last modifier
        ' are marked required, while only the creation date is required and has a default.
        Dim AddedByInfo As New Core.StringValuePropertyInfo
        With AddedByInfo
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Added By"
          .Description = "This value property displays the name of the person who created the record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "USER_ID"
        End With
        .Add(AddedByInfo)

        Dim AddedOnInfo As New Core.DateValuePropertyInfo
        With AddedOnInfo
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Added On"
          .Description = "This value property displays the date the record was created."
          .IsValueType = True
          .IsRequired = True
          ' DateTime.Today.Date is evaluated when this method runs, giving today's date with a
          ' zero time; the default is that captured day rather than the moment a record is later
          ' created.
          .DefaultValue = DateTime.Today.Date
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "datetime"
        End With
        .Add(AddedOnInfo)

        Dim ChangedByInfo As New Core.StringValuePropertyInfo
        With ChangedByInfo
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Changed By"
          .Description = "This value property displays the name of the person who last modified the record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "USER_ID"
        End With
        .Add(ChangedByInfo)

        ' Last-change date is optional, so a record that has never been modified can leave it
        ' empty.
        Dim ChangedOnInfo As New Core.DateValuePropertyInfo
        With ChangedOnInfo
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Changed On"
          .Description = "This value property displays the date the record was last modified."
          .IsValueType = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "datetime"
        End With
        .Add(ChangedOnInfo)

        ' Required number starting at 0 for new objects, stored in its own column with a
        ' twelve-digit signed range.
        Dim ConcurrencyIdInfo As New Core.LongValuePropertyInfo
        With ConcurrencyIdInfo
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Concurrency Id"
          .Description = "This value property displays the concurrency ID."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(ConcurrencyIdInfo)

        ' Seven day flags, Monday through Sunday, each default to False, so a new job occurs on no
        ' weekday until at least one is set. Short captions such as "Mon" keep grid columns
        ' narrow.
        Dim MondayFlagInfo As New Core.BooleanValuePropertyInfo
        With MondayFlagInfo
          .Name = "MondayFlag"
          .ColumnName = "MONDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Mon"
          .Description = "This value property allows for the setting of the Monday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(MondayFlagInfo)

        Dim TuesdayFlagInfo As New Core.BooleanValuePropertyInfo
        With TuesdayFlagInfo
          .Name = "TuesdayFlag"
          .ColumnName = "TUESDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Tue"
          .Description = "This value property allows for the setting of the Tuesday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(TuesdayFlagInfo)

        Dim WednesdayFlagInfo As New Core.BooleanValuePropertyInfo
        With WednesdayFlagInfo
          .Name = "WednesdayFlag"
          .ColumnName = "WEDNESDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Wed"
          .Description = "This value property allows for the setting of the Wednesday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(WednesdayFlagInfo)

        Dim ThursdayFlagInfo As New Core.BooleanValuePropertyInfo
        With ThursdayFlagInfo
          .Name = "ThursdayFlag"
          .ColumnName = "THURSDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Thurs"
          .Description = "This value property allows for the setting of the Thursday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(ThursdayFlagInfo)

        Dim FridayFlagInfo As New Core.BooleanValuePropertyInfo
        With FridayFlagInfo
          .Name = "FridayFlag"
          .ColumnName = "FRIDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Fri"
          .Description = "This value property allows for the setting of the Friday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(FridayFlagInfo)

        Dim SaturdayFlagInfo As New Core.BooleanValuePropertyInfo
        With SaturdayFlagInfo
          .Name = "SaturdayFlag"
          .ColumnName = "SATURDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Sat"
          .Description = "This value property allows for the setting of the Saturday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(SaturdayFlagInfo)

        Dim SundayFlagInfo As New Core.BooleanValuePropertyInfo
        With SundayFlagInfo
          .Name = "SundayFlag"
          .ColumnName = "SUNDAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Sun"
          .Description = "This value property allows for the setting of the Sunday flag. Set this flag if the job will occur on this day."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "YES_NO"
        End With
        .Add(SundayFlagInfo)

        ' Required job code of up to 24 uppercase characters. It is marked read-only on update, so
        ' it can be set when the job is created but not changed afterwards, and it is offered in
        ' advanced search; JobAssignments below matches children on this code.
        Dim JobCodeInfo As New Core.StringValuePropertyInfo
        With JobCodeInfo
          .Name = "JobCode"
          .ColumnName = "JOB_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Event Job"
          .Description = "This value property displays the job code."
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 24
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CODE_CODE"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(JobCodeInfo)

        ' Required and uppercased like the job code, and also offered in advanced search, but not
        ' marked read-only on update.
        Dim EventCodeInfo As New Core.StringValuePropertyInfo
        With EventCodeInfo
          .Name = "EventCode"
          .ColumnName = "EVENT_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Event Code"
          .Description = "This value property displays the event code."
          .IsValueType = True
          .IsRequired = True
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CODE_CODE"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(EventCodeInfo)

        ' Optional subcode, uppercased, with the same CODE_CODE type reference as the event code.
        Dim EventSubCodeInfo As New Core.StringValuePropertyInfo
        With EventSubCodeInfo
          .Name = "EventSubCode"
          .ColumnName = "EVENT_SUBCODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Event SubCode"
          .Description = "This value property displays the event subcode."
          .IsValueType = True
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CODE_CODE"
        End With
        .Add(EventSubCodeInfo)

        ' Both this code and the submission type code are optional, up to 24 uppercase characters,
        ' and read-only on update, so they can only be given when the job is first stored.
        Dim AbstractCallCodeInfo As New Core.StringValuePropertyInfo
        With AbstractCallCodeInfo
          .Name = "AbstractCallCode"
          .ColumnName = "ABS_CALL_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Abstract Call Code"
          .Description = "Abstract Call Code"
          .IsValueType = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 24
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CODE_CODE"
        End With
        .Add(AbstractCallCodeInfo)

        Dim SubmissionTypeCodeInfo As New Core.StringValuePropertyInfo
        With SubmissionTypeCodeInfo
          .Name = "SubmissionTypeCode"
          .ColumnName = "SUBMISSION_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Submission Type Code"
          .Description = "Submission Type Code"
          .IsValueType = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 24
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .TypeRef = "CODE_CODE"
        End With
        .Add(SubmissionTypeCodeInfo)

        ' Code properties hold a Core.AppCode resolved through the lookup parameters added here.
        ' This one needs both a Type of JOB_RECURRENCE and a Subsystem of VOL, and is required.
        Dim JobRecurrenceCodeInfo As New Core.CodePropertyInfo
        With JobRecurrenceCodeInfo
          .Name = "JobRecurrenceCode"
          .ColumnName = "JOB_RECURRENCE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Job Recurrence Code"
          .Description = "This code property displays the Job Recurrence code."
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "JOB_RECURRENCE", False))
          .Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
        End With
        .Add(JobRecurrenceCodeInfo)

        ' Required code with only a Type parameter of SCHEDULE_TYPE and no Subsystem, unlike the
        ' recurrence and category codes.
        Dim ScheduleTypeCodeInfo As New Core.CodePropertyInfo
        With ScheduleTypeCodeInfo
          .Name = "ScheduleTypeCode"
          .ColumnName = "SCHEDULE_TYPE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Schedule Type Code"
          .Description = "This code property displays the Schedule Type code."
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "SCHEDULE_TYPE", False))
        End With
        .Add(ScheduleTypeCodeInfo)

        ' Required code filtered by Type JOB_CATEGORY and Subsystem VOL, the same pair of
        ' parameters used for recurrence.
        Dim JobCategoryCodeInfo As New Core.CodePropertyInfo
        With JobCategoryCodeInfo
          .Name = "JobCategoryCode"
          .ColumnName = "JOB_CATEGORY_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Job Category"
          .Description = "This code property displays the Job Category code."
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "JOB_CATEGORY", False))
          .Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
        End With
        .Add(JobCategoryCodeInfo)

        ' Optional code with only a Type of SECURITY_LEVEL.
        Dim SecurityLevelCodeInfo As New Core.CodePropertyInfo
        With SecurityLevelCodeInfo
          .Name = "SecurityLevelCode"
          .ColumnName = "SECURITY_LEVEL_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Security Level Code"
          .Description = "This code property displays the Security Level code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "SECURITY_LEVEL", False))
        End With
        .Add(SecurityLevelCodeInfo)

        ' Optional code filtered by Type VOLUNTEER_LEVEL and Subsystem VOL.
        Dim VolunteerLevelCodeInfo As New Core.CodePropertyInfo
        With VolunteerLevelCodeInfo
          .Name = "VolunteerLevelCode"
          .ColumnName = "VOLUNTEER_LEVEL_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Volunteer Level"
          .Description = "This code property displays the Volunteer Level code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "VOLUNTEER_LEVEL", False))
          .Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
        End With
        .Add(VolunteerLevelCodeInfo)

        ' Optional code with only a Type of ASSIGNMENT_PERMISSION.
        Dim AssignmentPermissionCodeInfo As New Core.CodePropertyInfo
        With AssignmentPermissionCodeInfo
          .Name = "AssignmentPermissionCode"
          .ColumnName = "ASSIGNMENT_PERMISSION_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Assignment Permission Code"
          .Description = "This code property displays the Assignment Permission code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "ASSIGNMENT_PERMISSION", False))
        End With
        .Add(AssignmentPermissionCodeInfo)

        ' Optional code with only a Type of UPDATE_HOURS_RULE, stored apart from the
        ' UpdateHoursWorkedFlag column.
        Dim UpdateHoursRuleCodeInfo As New Core.CodePropertyInfo
        With UpdateHoursRuleCodeInfo
          .Name = "UpdateHoursRuleCode"
          .ColumnName = "UPDATE_HOURS_RULE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.AppCode)
          .Caption = "Update Hours Rule Code"
          .Description = "This code property displays the Update Hours Rule code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
          .Parameters.Add(New Core.CodeParameter("Type", "UPDATE_HOURS_RULE", False))
        End With
        .Add(UpdateHoursRuleCodeInfo)

        ' Uses Core.StateCode rather than Core.AppCode and adds no lookup parameters, so its
        ' values come from that state type instead of the Type and Subsystem filters used above.
        Dim JobStateCodeInfo As New Core.CodePropertyInfo
        With JobStateCodeInfo
          .Name = "JobStateCode"
          .ColumnName = "JOB_STATE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.StateCode)
          .Caption = "State"
          .Description = "This code property displays the Job State code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
        End With
        .Add(JobStateCodeInfo)

        ' A customer list with no column and no relationship pairs, so nothing in this schema
        ' links its members to the job by key; minimum and maximum occurrences are both set to 0.
        Dim UnassignedVolunteersInfo As New Core.ListPropertyInfo
        With UnassignedVolunteersInfo
          .Name = "UnassignedVolunteers"
          .Type = GetType(API.CustomerInfo.ICustomers)
          .PropertyType = Enumerations.PropertyTypeEnum.CollectionList
          .Caption = "Unassigned Volunteers"
          .Description = "This list property provideds a list of volunteers not assigned to this job."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
        End With
        .Add(UnassignedVolunteersInfo)

        ' Child list of volunteer job assignments joined on two pairs: this job's VolunteerEventId
        ' to the child's VolEventId, and JobCode to JobCode. The names differ on the first pair,
        ' so renaming either side breaks the join. Parent propagation is set on both pairs, and
        ' the relationship is one-to-many.
        Dim JobAssignmentsInfo As New Core.ListPropertyInfo
        With JobAssignmentsInfo
          .Name = "JobAssignments"
          .Type = GetType(API.CustomerInfo.ICustomerVolunteerJobAssignments)
          .PropertyType = Enumerations.PropertyTypeEnum.CollectionList
          .Caption = "Job Assignments"
          .Description = "This list property displays the different job assignments."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerVolunteerJobAssignments)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New Core.RelationshipPair("VolunteerEventId",
            "VolEventId", True,
            CALNENIX.Enumerations.ValuePropogationFlags.Parent))
          .Relationship.Add(New Core.RelationshipPair("JobCode",
            "JobCode", True,
            CALNENIX.Enumerations.ValuePropogationFlags.Parent))
          .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
        End With
        .Add(JobAssignmentsInfo)

        ' The property type is the single event interface while the target collection is the event
        ' list, with at most one occurrence; the job's VolunteerEventId is matched to the event's
        ' VolunteerEventId with no value propagation, so the link only reads the event.
        Dim EventInfoInfo As New Core.ListPropertyInfo
        With EventInfoInfo
          .Name = "EventInfo"
          .Type = GetType(API.VolunteerInfo.IVolunteerEvent)
          .PropertyType = Enumerations.PropertyTypeEnum.CollectionList
          .Caption = "EventInfo"
          .Description = "This list property displays information about the event."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.VolunteerInfo.IVolunteerEvents)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New Core.RelationshipPair("VolunteerEventId", "VolunteerEventId", True,
            CALNENIX.Enumerations.ValuePropogationFlags.None))
          .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ElevatedPlus
        End With
        .Add(EventInfoInfo)

      End With
      ' Registers the finished schema after all properties have been added; before this call the
      ' collection holds no schema built by this method.
      Me.Schemas.Add(MySchema)
    End Sub

    ''' <summary>
    ''' Shared, so it can be used without an instance. It looks up the concrete item type for the
    ''' job interface and prefers a public static PropertyDescriptors method on that type;
    ''' FlattenHierarchy lets an inherited static method count. When none exists it falls back to
    ''' the descriptors TypeDescriptor reports for the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim MyMethodInfo As Reflection.MethodInfo
      ' If the lookup returned Nothing, the GetMethod call below would raise
      ' NullReferenceException.
      Dim MyType As Type = [Global].App.GetAPITypeForInterface(GetType(API.VolunteerInfo.IVolunteerEventJob))
      ' GetMethod by name alone raises AmbiguousMatchException if the type has more than one
      ' public static overload with this name.
      MyMethodInfo = MyType.GetMethod(
          "PropertyDescriptors",
          Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy
        )
      If MyMethodInfo Is Nothing Then
        ' The fallback lists the properties that TypeDescriptor finds for the concrete type, which
        ' includes its public properties and any added through type descriptor providers.
        Return System.ComponentModel.TypeDescriptor.GetProperties(MyType)
      Else
        ' Invoke with Nothing as both target and arguments fits a parameterless static method; a
        ' found method that takes parameters would make Invoke raise
        ' TargetParameterCountException, and the result is cast to the descriptor collection.
        Return CType(MyMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class
End Namespace

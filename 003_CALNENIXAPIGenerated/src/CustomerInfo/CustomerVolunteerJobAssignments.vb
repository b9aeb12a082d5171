' Defines a bindable, serializable collection of customer volunteer job assignment records,
' together with the metadata schema that maps each record's properties to columns of the
' CUS_VOLUNTEER_JOB_ASSIGNMENT table and links it to related job, event and customer lists.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema reads _ListInterface to name the schema, and only
' InitializeClass sets that field here, so it depends on the class setup having run first. The
' typed members cast to and from the item interface and otherwise pass the work to the base
' collection. A shared function exposes the item type's bindable properties, preferring a static
' PropertyDescriptors method on that type when one exists.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
  ''' <summary>
  ''' Bindable and ListBindable let designers and data-binding code treat the collection as a
  ''' bindable list, and Serializable, paired with the four-argument constructor below, allows the
  ''' collection to be stored and restored.
  ''' </summary>
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  <System.Serializable(), System.ComponentModel.Description("A collection of Customer Volunteer Job Assignment objects")> _
  Public Class CustomerVolunteerJobAssignments
    Inherits Core.BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerVolunteerJobAssignments

    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
    ''' constructor and adds no state of its own, so any setup differences between them come from
    ''' the base class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This overload passes the organization and organization unit identifiers straight to the base
    ''' constructor, which scopes the collection to one organization pairing.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Receives a collection name and the owning business object, which the base keeps as the
    ''' parent of this list.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
    ''' signature, used when a serialized collection is read back.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the identity and type metadata that InitializeSchema and the typed members rely on; the
    ''' list and item interfaces must be assigned before their concrete types are looked up from
    ''' them.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A nonempty Name, such as one given through the name-and-parent constructor, is kept; only
      ' an empty name is replaced by the class default.
      If Name.Length = 0 Then
        Name = "CustomerVolunteerJobAssignments"
      End If
      CALNENIXNamespace = NamespaceEnum.CustomerInfo
      ' The interface is stored first because the next line passes it to
      ' App.GetAPITypeForInterface to find the concrete class registered for it.
      _ListInterface = GetType(API.CustomerInfo.ICustomerVolunteerJobAssignments)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' The item interface and its resolved type describe what each element of the list must be;
      ' the typed Item, AddNew and CreateNew members cast to this same interface.
      _ItemInterface = GetType(API.CustomerInfo.ICustomerVolunteerJobAssignment)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' Typed indexer over the base collection's elements that returns the assignment through its
    ''' interface.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerVolunteerJobAssignment
      Get
        ' Out-of-range indexes yield Nothing instead of an exception: with three items, indexes 0
        ' to 2 return elements while -1 and 3 both return Nothing. Both comparisons are evaluated
        ' because And does not short-circuit, which has no side effect here.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' DirectCast throws InvalidCastException if the stored element does not implement the
          ' item interface, rather than returning Nothing.
          Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerVolunteerJobAssignment)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the collection by a single key value. The filter is reset first so criteria left from
    ''' an earlier Fill are not combined with the new one; the parameterless Fill then runs with
    ''' only the VolCustomerJobAssignmentId condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(VolCustomerJobAssignmentId As Long)
      Me.Filter.Reset()
      ' The filter key is the schema property name defined in InitializeSchema, not the database
      ' column name.
      Me.Filter.Add("VolCustomerJobAssignmentId", VolCustomerJobAssignmentId)
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count minus one after the base Add, i.e. the last position: with two items already
    ''' present Count becomes 3 and 2 is returned. That value is the new item's index only if the
    ''' base Add appended it at the end.
    ''' </summary>
    Public Overloads Function Add(Item As API.CustomerInfo.ICustomerVolunteerJobAssignment) As Integer
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Delegates to the base AddNew and only narrows the result to the assignment interface.
    ''' </summary>
    Public Overloads Function AddNew() As API.CustomerInfo.ICustomerVolunteerJobAssignment
      Return DirectCast(MyBase.AddNew, API.CustomerInfo.ICustomerVolunteerJobAssignment)
    End Function
    ''' <summary>
    ''' Builds an object through BaseCreateNew and flags it as new before handing it back. Unlike
    ''' AddNew, nothing here adds the object to the list, so the caller must Add it if it belongs in
    ''' the collection.
    ''' </summary>
    Public Overloads Function CreateNew() As API.CustomerInfo.ICustomerVolunteerJobAssignment
      Dim retValue As Core.IBusinessObject = MyBase.BaseCreateNew
      ' Setting IsNewObjectFlag marks the object as not yet stored, so later processing can tell
      ' it apart from loaded records.
      retValue.IsNewObjectFlag = True
      Return DirectCast(retValue, API.CustomerInfo.ICustomerVolunteerJobAssignment)
    End Function
    ''' <summary>
    ''' Typed wrapper that passes the item to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(Item As API.CustomerInfo.ICustomerVolunteerJobAssignment)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds one schema describing the table and every property of an assignment, then registers
    ''' it in Schemas once all properties are attached.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' Define Schema for ICustomerVolunteerJobAssignments.CustomerVolunteerJobAssignments
      Dim Schema As Core.ISchema = New Core.Schema()

      ' Naming the schema after the list interface ties it to this collection type; _ListInterface
      ' must already be set by InitializeClass, otherwise FullName is read from Nothing and throws
      ' NullReferenceException.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Customer Volunteer Job Assignment"
      Schema.TableName = "CUS_VOLUNTEER_JOB_ASSIGNMENT"
      ' The schema is marked as backed by a table rather than another kind of database object.
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      
      ' Define PropertyInfos
      Dim piCustomerVolunteerJobAssignment As Core.LongValuePropertyInfo
      ' These declarations alone do not put anything in the schema; only the Schema.Add calls
      ' further down do, so declaration order here has no effect.
      Dim piOrganizationId As Core.StringValuePropertyInfo
      Dim piOrganizationUnitId As Core.StringValuePropertyInfo
      Dim piVolEventId As Core.LongValuePropertyInfo
      Dim piMasterCustomerId As Core.StringValuePropertyInfo
      Dim piSubCustomerId As Core.IntegerValuePropertyInfo
      Dim piAssignmentStatusDate As Core.DateValuePropertyInfo
      Dim piAssignmentStatusCode As Core.CodePropertyInfo
      Dim piFulfillingJobPercentage As Core.DecimalValuePropertyInfo
      Dim piJobScheduleId As Core.LongValuePropertyInfo
      Dim piJobAssignmentComments As Core.StringValuePropertyInfo
      Dim piEvaluationComments As Core.StringValuePropertyInfo
      Dim piJobPerformanceScoreCode As Core.CodePropertyInfo
      Dim piAttendanceScoreCode As Core.CodePropertyInfo
      Dim piAddedBy As Core.StringValuePropertyInfo
      Dim piAddedOn As Core.DateValuePropertyInfo
      Dim piChangedBy As Core.StringValuePropertyInfo
      Dim piChangedOn As Core.DateValuePropertyInfo
      Dim piConcurrencyId As Core.LongValuePropertyInfo
      Dim piJobCode As Core.StringValuePropertyInfo
      Dim piMondayFlag As Core.BooleanValuePropertyInfo
      Dim piTuesdayFlag As Core.BooleanValuePropertyInfo
      Dim piWednesdayFlag As Core.BooleanValuePropertyInfo
      Dim piThursdayFlag As Core.BooleanValuePropertyInfo
      Dim piFridayFlag As Core.BooleanValuePropertyInfo
      Dim piSaturdayFlag As Core.BooleanValuePropertyInfo
      Dim piSundayFlag As Core.BooleanValuePropertyInfo
      Dim piVolunteerEventJobId As Core.LongValuePropertyInfo
      Dim piEmployerMasterCustomerId As Core.StringValuePropertyInfo
      Dim piEmployerSubCustomerId As Core.IntegerValuePropertyInfo
      Dim piJobInfo As Core.ListPropertyInfo
      Dim piEventInfo As Core.ListPropertyInfo
      Dim piCustomerInfo As Core.ListPropertyInfo
      Dim piAssignmentStatusDateString As Core.StringValuePropertyInfo
      Dim piCustomerLabelName As Core.StringValuePropertyInfo


      ' Create and define VolCustomerJobAssignmentId Property
      piCustomerVolunteerJobAssignment = New Core.LongValuePropertyInfo
      With piCustomerVolunteerJobAssignment
        .Name = "VolCustomerJobAssignmentId"
        .ColumnName = "VOL_CUSTOMER_JOB_ASSIGNMENT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Vol Customer Job Assignment Id"
        .Description = "This value property displays the volunteer customer job assignment ID."
        .IsValueType = True
        ' This is the single key column (KeyPosition 1) and is auto-numbered with the number
        ' produced before the record is saved, which lets the id be used right after creation.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        ' Allowed range is twelve digits either way, from -999999999999 to 999999999999; the other
        ' numeric id properties reuse these bounds.
        .MinValue = - 999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
        
      End With
      Schema.Add(piCustomerVolunteerJobAssignment)

          ' Create and define OrganizationId Property
      piOrganizationId = New Core.StringValuePropertyInfo
      With piOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the Organization ID."
        .IsValueType = True
        .IsRequired = True
        ' Organization ids are limited to eight characters and marked for uppercase, so "abc" is
        ' expected to be held as "ABC".
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "ORG"
        
      End With
      Schema.Add(piOrganizationId)

          ' Create and define OrganizationUnitId Property
      piOrganizationUnitId = New Core.StringValuePropertyInfo
      With piOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "ORG"
        
      End With
      Schema.Add(piOrganizationUnitId)

          ' Create and define VolEventId Property
      piVolEventId = New Core.LongValuePropertyInfo
      With piVolEventId
        .Name = "VolEventId"
        .ColumnName = "VOL_EVENT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Vol Event Id"
        .Description = "This value property displays the  ID of the volunteer event."
        .IsValueType = True
        .IsRequired = True
        .MinValue = - 999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "NUMERIC_ID"
        
      End With
      Schema.Add(piVolEventId)

          ' Create and define MasterCustomerId Property
      piMasterCustomerId = New Core.StringValuePropertyInfo
      With piMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "This value property displays the master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The length limit comes from the application's runtime parameters rather than a fixed
        ' number, so it follows the configured customer id length; EmployerMasterCustomerId uses
        ' the same setting.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        ' The settings ask for left padding with "0" and no prefix, so a short customer id is
        ' meant to be filled out with leading zeros toward the configured length.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "CUSTOMER_ID"
        
      End With
      Schema.Add(piMasterCustomerId)

          ' Create and define SubCustomerId Property
      piSubCustomerId = New Core.IntegerValuePropertyInfo
      With piSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        ' Sub customer ids are bounded from -999 to 999, three digits on either side of zero.
        .MinValue = - 999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "SUB_SEQUENCE"
        
      End With
      Schema.Add(piSubCustomerId)

          ' Create and define AssignmentStatusDate Property
      piAssignmentStatusDate = New Core.DateValuePropertyInfo
      With piAssignmentStatusDate
        .Name = "AssignmentStatusDate"
        .ColumnName = "ASSIGNMENT_STATUS_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Assignment Status Date"
        .Description = "This value property displays the assignment status date."
        .IsValueType = True
        ' The status date is required, while the status code below is also required, so both must
        ' be set for a valid assignment.
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "datetime"
        
      End With
      Schema.Add(piAssignmentStatusDate)

          ' Create and define FulfillingJobPercentage Property
      piFulfillingJobPercentage = New Core.DecimalValuePropertyInfo
      With piFulfillingJobPercentage
        .Name = "FulfillingJobPercentage"
        .ColumnName = "FULFILLING_JOB_PERCENTAGE"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job Fulfillment"
        .Description = "This value property displays the fulfilling job percentage."
        .IsValueType = True
        ' A new assignment starts at 100 percent fulfillment, and values are bounded from 0 to
        ' 100; 100 is the highest accepted value and anything above it is outside the range.
        .DefaultValue = 100
        .MinValue = Decimal.Zero
        .MaxValue = CDec(100)
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "PERCENTAGE"
        
      End With
      Schema.Add(piFulfillingJobPercentage)

          ' Create and define JobScheduleId Property
      piJobScheduleId = New Core.LongValuePropertyInfo
      With piJobScheduleId
        .Name = "JobScheduleId"
        .ColumnName = "JOB_SCHEDULE_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job Schedule Id"
        .Description = "This value property displays the job schedule ID."
        .IsValueType = True
        ' The job schedule id is optional, since IsRequired is not set, but shares the
        ' twelve-digit id bounds.
        .MinValue = - 999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "NUMERIC_ID"
        
      End With
      Schema.Add(piJobScheduleId)

          ' Create and define JobAssignmentComments Property
      piJobAssignmentComments = New Core.StringValuePropertyInfo
      With piJobAssignmentComments
        .Name = "JobAssignmentComments"
        .ColumnName = "JOB_ASSIGNMENT_COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job Assignment Comments"
        .Description = "This value property displays any job assignment comments."
        .IsValueType = True
        ' Both comment fields are capped at 255 characters.
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "COMMENTS_MEDIUM"
        
      End With
      Schema.Add(piJobAssignmentComments)

          ' Create and define EvaluationComments Property
      piEvaluationComments = New Core.StringValuePropertyInfo
      With piEvaluationComments
        .Name = "EvaluationComments"
        .ColumnName = "EVALUATION_COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Evaluation Comments"
        .Description = "This value property displays any evaluation comments."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "COMMENTS_MEDIUM"
        
      End With
      Schema.Add(piEvaluationComments)

          ' Create and define AddedBy Property
      piAddedBy = New Core.StringValuePropertyInfo
      With piAddedBy
        .Name = "AddedBy"
        ' Audit fields map to short legacy column names (ADDOPER, ADDDATE, MODOPER, MODDATE)
        ' rather than to names derived from the property.
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "USER_ID"
        
      End With
      Schema.Add(piAddedBy)

          ' Create and define AddedOn Property
      piAddedOn = New Core.DateValuePropertyInfo
      With piAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        ' DateTime.Today.Date is evaluated once, at the moment InitializeSchema runs, so the
        ' default holds that build day rather than the day each record is created.
        .DefaultValue = DateTime.Today.Date
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "datetime"
        
      End With
      Schema.Add(piAddedOn)

          ' Create and define ChangedBy Property
      piChangedBy = New Core.StringValuePropertyInfo
      With piChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        ' ChangedBy and ChangedOn are optional, unlike AddedBy and AddedOn, so a record that was
        ' never modified can leave them empty.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "USER_ID"
        
      End With
      Schema.Add(piChangedBy)

          ' Create and define ChangedOn Property
      piChangedOn = New Core.DateValuePropertyInfo
      With piChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "datetime"
        
      End With
      Schema.Add(piChangedOn)

          ' Create and define ConcurrencyId Property
      piConcurrencyId = New Core.LongValuePropertyInfo
      With piConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is required and starts at 0 for a new record.
        .DefaultValue = 0
        .MinValue = - 999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "CONCURRENCY_ID"
        
      End With
      Schema.Add(piConcurrencyId)

          ' Create and define JobCode Property
      piJobCode = New Core.StringValuePropertyInfo
      With piJobCode
        .Name = "JobCode"
        .ColumnName = "JOB_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job"
        .Description = "This value property displays the job code."
        .IsValueType = True
        .IsRequired = True
        ' JobCode is required and marked read-only on update, so it can be set when the record is
        ' inserted but not changed afterwards.
        .IsReadOnly.OnUpdate = True
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "CODE_CODE"
        
      End With
      Schema.Add(piJobCode)

          ' Create and define MondayFlag Property
      piMondayFlag = New Core.BooleanValuePropertyInfo
      With piMondayFlag
        .Name = "MondayFlag"
        .ColumnName = "MONDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Mon"
        .Description = "This value property allows setting the Monday flag."
        .IsValueType = True
        ' Each of the seven weekday flags defaults to False, so a new assignment has no days
        ' selected until one is set.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piMondayFlag)

          ' Create and define TuesdayFlag Property
      piTuesdayFlag = New Core.BooleanValuePropertyInfo
      With piTuesdayFlag
        .Name = "TuesdayFlag"
        .ColumnName = "TUESDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Tue"
        .Description = "This value property allows setting the Tuesday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piTuesdayFlag)

          ' Create and define WednesdayFlag Property
      piWednesdayFlag = New Core.BooleanValuePropertyInfo
      With piWednesdayFlag
        .Name = "WednesdayFlag"
        .ColumnName = "WEDNESDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Wed"
        .Description = "This value property allows setting the Wednesday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piWednesdayFlag)

          ' Create and define ThursdayFlag Property
      piThursdayFlag = New Core.BooleanValuePropertyInfo
      With piThursdayFlag
        .Name = "ThursdayFlag"
        .ColumnName = "THURSDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Thu"
        .Description = "This value property allows setting the Thursday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piThursdayFlag)

          ' Create and define FridayFlag Property
      piFridayFlag = New Core.BooleanValuePropertyInfo
      With piFridayFlag
        .Name = "FridayFlag"
        .ColumnName = "FRIDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fri"
        .Description = "This value property allows setting the Friday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piFridayFlag)

          ' Create and define SaturdayFlag Property
      piSaturdayFlag = New Core.BooleanValuePropertyInfo
      With piSaturdayFlag
        .Name = "SaturdayFlag"
        .ColumnName = "SATURDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sat"
        .Description = "This value property allows setting the Saturday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piSaturdayFlag)

          ' Create and define SundayFlag Property
      piSundayFlag = New Core.BooleanValuePropertyInfo
      With piSundayFlag
        .Name = "SundayFlag"
        .ColumnName = "SUNDAY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sun"
        .Description = "This value property allows setting the Sunday flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "YES_NO"
        
      End With
      Schema.Add(piSundayFlag)

          ' Create and define VolunteerEventJobId Property
      piVolunteerEventJobId = New Core.LongValuePropertyInfo
      With piVolunteerEventJobId
        .Name = "VolunteerEventJobId"
        .ColumnName = "VOL_EVENT_JOB_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Volunteer Event Job Id"
        .Description = "This value property shows volunteer event job id."
        ' No range, length or required rule is set for VolunteerEventJobId, so this schema places
        ' no limit on its value.
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "NUMERIC_ID"
        
      End With
      Schema.Add(piVolunteerEventJobId)

          ' Create and define EmployerMasterCustomerId Property
      piEmployerMasterCustomerId = New Core.StringValuePropertyInfo
      With piEmployerMasterCustomerId
        .Name = "EmployerMasterCustomerId"
        .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Employer Master Customer Id"
        .Description = "This value property displays the primary employer's master customer id"
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "CUSTOMER_ID"
        
      End With
      Schema.Add(piEmployerMasterCustomerId)

          ' Create and define EmployerSubCustomerId Property
      piEmployerSubCustomerId = New Core.IntegerValuePropertyInfo
      With piEmployerSubCustomerId
        .Name = "EmployerSubCustomerId"
        .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Employer Sub Customer Id"
        .Description = "This value property displays the primary employer's sub customer id"
        .IsValueType = True
        ' Only an upper bound of 999 is set here, so unlike SubCustomerId no lower limit is
        ' declared.
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public_
        .TypeRef = "SUB_SEQUENCE"
        
      End With
      Schema.Add(piEmployerSubCustomerId)

          ' Create and define AssignmentStatusCode Property
      piAssignmentStatusCode = New Core.CodePropertyInfo
      With piAssignmentStatusCode
        .Name = "AssignmentStatusCode"
        .ColumnName = "ASSIGNMENT_STATUS_CODE"
        .IsValueType = True
        ' Code properties use PropertyTypeEnum.CodeProperty and hold an AppCode instead of a plain
        ' value.
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Assignment Status"
        .Description = "This code property displays the Assignment Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public_
        ' The Type and Subsystem parameters select which code list the status values come from;
        ' the two score codes below pass only a Type.
        .Parameters.Add(New Core.CodeParameter("Type", "ASSIGNMENT_STATUS"))
        .Parameters.Add(New Core.CodeParameter("Subsystem", "VOL"))
        
      End With
      Schema.Add(piAssignmentStatusCode)

          ' Create and define AttendanceScoreCode Property
      piAttendanceScoreCode = New Core.CodePropertyInfo
      With piAttendanceScoreCode
        .Name = "AttendanceScoreCode"
        .ColumnName = "ATTENDANCE_SCORE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Attendance Score Code"
        .Description = "This code property displays the Attendance Score code."
        .AccessModifier = AccessModifiers.Public_
        ' AttendanceScoreCode and JobPerformanceScoreCode are optional, unlike
        ' AssignmentStatusCode.
        .Parameters.Add(New Core.CodeParameter("Type", "ATTENDANCE_SCORE"))
        
      End With
      Schema.Add(piAttendanceScoreCode)

          ' Create and define JobPerformanceScoreCode Property
      piJobPerformanceScoreCode = New Core.CodePropertyInfo
      With piJobPerformanceScoreCode
        .Name = "JobPerformanceScoreCode"
        .ColumnName = "JOB_PERFORMANCE_SCORE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Job Performance Score Code"
        .Description = "This code property displays the Job Performance Score code."
        .AccessModifier = AccessModifiers.Public_
        .Parameters.Add(New Core.CodeParameter("Type", "JOB_PERFORMANCE_SCORE"))
        
      End With
      Schema.Add(piJobPerformanceScoreCode)

      ' JobInfo links each assignment to at most one volunteer event job (MinOccurs 0, MaxOccurs
      ' 1, ChildToOne). All five key pairs must line up for the related job to match.
      piJobInfo = New Core.ListPropertyInfo
      With piJobInfo
        .Name = "JobInfo"
        .Type = GetType(API.VolunteerInfo.IVolunteerEventJob)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Event Jobs"
        .Description = "This list property displays the list of event jobs."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.VolunteerInfo.IVolunteerEventJobs)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
        ' The local property VolEventId pairs with VolunteerEventId on the target side; the names
        ' differ, so each side must be given by its own property name.
        .Relationship.Add(New Core.RelationshipPair("VolEventId", "VolunteerEventId", True))
        .Relationship.Add(New Core.RelationshipPair("JobCode", "JobCode", True))
        .Relationship.Add(New Core.RelationshipPair("VolunteerEventJobId", "VolunteerEventJobId", True))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToOne
        .AccessModifier = AccessModifiers.Public_
      End With
      Schema.Add(piJobInfo)


      piEventInfo = New Core.ListPropertyInfo
      With piEventInfo
        .Name = "EventInfo"
        .Type = GetType(API.VolunteerInfo.IVolunteerEvent)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Event Info"
        .Description = "This list property displays the event information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.VolunteerInfo.IVolunteerEvents)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' EventInfo links through the event id alone, with the same zero-or-one ChildToOne shape
        ' as JobInfo.
        .Relationship.Add(New Core.RelationshipPair("VolEventId", "VolunteerEventId", True))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToOne
        .AccessModifier = AccessModifiers.Public_
      End With
      Schema.Add(piEventInfo)


      piCustomerInfo = New Core.ListPropertyInfo
      With piCustomerInfo
        .Name = "CustomerInfo"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Customer Information"
        .Description = "This list property diplays information for the customer"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' CustomerInfo joins on master and sub customer id, and both pairs are flagged
        ' DoNotPropogateToChild, unlike the pairs in JobInfo and EventInfo, which pass no
        ' propagation flag.
        .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.DoNotPropogateToChild))
        .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.DoNotPropogateToChild))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToOne
        .AccessModifier = AccessModifiers.Public_
      End With
      Schema.Add(piCustomerInfo)

          ' Create String Transient Property for Assignment Status Date AS Short Date
      piAssignmentStatusDateString = New Core.StringValuePropertyInfo
      ' This property and CustomerLabelName are given no ColumnName, unlike the column-backed
      ' properties above.
      With piAssignmentStatusDateString
        .Name = "AssignmentStatusDateString"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Assignment Status Date"
        .Description = "This transient property returns Assignment Short Date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public_
      End With
      Schema.Add(piAssignmentStatusDateString)

          ' Define transient properties
      piCustomerLabelName = New Core.StringValuePropertyInfo
      With piCustomerLabelName
        .Name = "CustomerLabelName"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Customer Label Name"
        .Description = "This property provides the Customer Label Name"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public_
      End With
      Schema.Add(piCustomerLabelName)

      ' The schema becomes available only here, after every property and relationship has been
      ' attached to it.
      Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Shared helper that returns the bindable properties of the concrete assignment type without
    ''' needing an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' The concrete type is resolved through the same App.GetAPITypeForInterface lookup that
      ' InitializeClass uses for the item interface.
      Dim typeCustomerVolunteerJobAssignmentType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerVolunteerJobAssignment))
      Dim m As Reflection.MethodInfo

       ' FlattenHierarchy with Public and Static also finds a public shared PropertyDescriptors
       ' declared on a base class of the item type.
       m = typeCustomerVolunteerJobAssignmentType.GetMethod("PropertyDescriptors",  Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
      If m Is Nothing Then
        ' When the item type offers no such method, the standard TypeDescriptor.GetProperties
        ' result for that type is returned instead.
        Return System.ComponentModel.TypeDescriptor.GetProperties(typeCustomerVolunteerJobAssignmentType)
      Else
        ' The method is shared, so Invoke gets Nothing as its target, and it is called with no
        ' arguments.
        Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace

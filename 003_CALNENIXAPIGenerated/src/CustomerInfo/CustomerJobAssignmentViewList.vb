' Exposes the rows of the customer job assignment database view as a typed, bindable collection on
' top of BusinessObjectCollection. InitializeClass records the list and item interfaces and
' resolves the concrete API types for them through App.GetAPITypeForInterface. InitializeSchema
' then builds one schema that maps each item property to a view column with its type, limits and
' lookup rules, and registers it in Schemas. That schema is named from _ListInterface, so
' InitializeClass must have run before InitializeSchema. Fill(id), the typed Item, Add, AddNew,
' CreateNew and Remove members only set a filter or cast, and leave the actual work to the base
' collection.
Option Explicit On
Imports CALNENIX.API.Core

Namespace CustomerInfo
''' <summary>
''' ListBindable and Bindable mark the list as usable as a data-binding source, and Serializable
''' matches the deserialization constructor below.
''' </summary>
<Global.System.SerializableAttribute(),
 Global.System.ComponentModel.DescriptionAttribute("A collection of Customer Job Assignment View objects"), 
 Global.System.ComponentModel.ListBindableAttribute(true), 
 Global.System.ComponentModel.BindableAttribute(true)> _
Public Class CustomerJobAssignmentViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList

  ''' <summary>
  ''' Each constructor only forwards to the matching base constructor; this class adds no state of
  ''' its own.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Scopes the collection to an organization and organization unit pair, which the base
  ''' constructor receives as given.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Creates the list as a named child of ParentObject; the name given here is kept by
  ''' InitializeClass because it only defaults an empty Name.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor with the standard SerializationInfo/StreamingContext signature,
  ''' forwarded so the base can restore its own state.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' Sets the identity and type information that later steps rely on, in particular _ListInterface,
  ''' which InitializeSchema reads for the schema name.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' The default name applies only when Name is empty, so a name passed to the (Name,
    ' ParentObject) constructor is not overwritten.
    If Me.Name.Length = 0 Then Me.Name = "CustomerJobAssignmentViewList"
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo

    Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList)
    ' The concrete list type is looked up from the interface rather than named directly, so the
    ' runtime mapping in App decides which class backs the interface.
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

    Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView)
    ' The item type is resolved the same way; the base collection can then work with _ItemType
    ' without this class naming a concrete item class.
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

  End Sub

  ''' <summary>
  ''' Typed indexer that hides the base one. An out-of-range index returns Nothing instead of
  ''' throwing: with 3 items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
  ''' </summary>
  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView
    Get
      ' The plain And evaluates both comparisons, which is harmless here because neither has side
      ' effects.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        ' The cast is a runtime check, and it succeeds only if the stored object implements
        ' ICustomerJobAssignmentView.
        Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads the rows for one assignment id by turning the id into a single filter criterion and then
  ''' running the general Fill.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal VolCustomerJobAssignmentId As Long)
    ' Reset clears any criteria set earlier, so the fill is not narrowed by a filter left over
    ' from a previous call.
    Filter.Reset()
    ' The Long is passed as text, so an id of 42 becomes the criterion value "42" on the
    ' VolCustomerJobAssignmentId property.
    Filter.Add("VolCustomerJobAssignmentId", CStr(VolCustomerJobAssignmentId))
    Fill()
  End Sub

  ''' <summary>
  ''' Typed Add for the interface contract; the returned index is derived from Count rather than
  ''' obtained from the base call.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList.Add
    MyBase.Add(Item)
    ' The index is Count - 1 after the add. For example, adding to a list of 4 makes Count 5 and
    ' returns 4, which is the new item's position only when the base appends at the end.
    Return Me.Count - 1
  End Function

  Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList.AddNew
    ' The base result is narrowed to the item interface on return, which throws if the base
    ' produced an object of another type.
    Return MyBase.AddNew
  End Function

  ''' <summary>
  ''' Builds a new item through BaseCreateNew and marks it as new before handing it out; unlike
  ''' AddNew, it goes through a different base member.
  ''' </summary>
  Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList.CreateNew
    Dim Obj As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew
    ' The flag is set explicitly on the created object, so callers receive an item that is already
    ' marked as new.
    Obj.IsNewObjectFlag = True
    ' Obj is typed as IBusinessObject, so returning it as ICustomerJobAssignmentView is a
    ' runtime-checked narrowing conversion.
    Return Obj
  End Function

  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView) Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList.Remove
    ' Typed Remove that only forwards to the base, so the interface can accept item-typed
    ' arguments.
    MyBase.Remove(Item)
  End Sub

  ''' <summary>
  ''' Builds the column map for every item property in a fixed order and registers it once at the
  ''' end. Each property info carries the CLR type, caption, limits and a TypeRef label.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    ' The schema is filled completely before Schemas.Add at the end, so no other code sees a
    ' partly built schema through Schemas.
    Dim Schema As Core.ISchema = New Core.Schema()

    ' _ListInterface is read here, so it must already have been set by InitializeClass; if it is
    ' still Nothing, FullName throws.
    Schema.Name = Me._ListInterface.FullName
    Schema.ItemCaption = "Customer Job Assignment View"
    Schema.TableName = "CUS_JOB_ASSIGNMENT_VW"
    ' The target is declared as a database view rather than a table.
    Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

    Dim p As ILongValuePropertyInfo
    p = New LongValuePropertyInfo()
    With CType(p, ILongValuePropertyInfo)
      .Name = "VolCustomerJobAssignmentId"
      .ColumnName = "VOL_CUSTOMER_JOB_ASSIGNMENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Volunteer Customer Job Assignment Id"
      .Description = "Volunteer Customer Job Assignment Id"
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition 1 appears only on this property in the schema, so VolCustomerJobAssignmentId
      ' is the only key column.
      .KeyPosition = 1
      ' The bounds are plus or minus 999999999999, twelve nines; the literal is too large for
      ' Integer, so VB types it as Long even without the L suffix used further down.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(p)

    ' Declared here but first used for the code properties near the end of the method, where it is
    ' reassigned for each one.
    Dim aAppCode As ICodePropertyInfo

    ' oStringValue is reused for several string properties below; each reuse assigns a new
    ' instance first, so a property info already added is never changed afterwards.
    Dim oStringValue As StringValuePropertyInfo = New StringValuePropertyInfo
    With CType(oStringValue, IStringValuePropertyInfo)
      .Name = "JobLocation"
      .ColumnName = "JOB_LOCATION"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Location"
      .Description = "This value property displays the job's location."
      .IsValueType = True
      ' Caps JobLocation at 100 characters.
      .MaxLength = 100
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "COMMENTS_SHORT"
    End With
    Schema.Add(oStringValue)


    ' The two date properties set no bounds or default, and only the Type, Name and ColumnName
    ' separate them from each other.
    Dim oDateValue As DateValuePropertyInfo = New DateValuePropertyInfo
    With CType(oDateValue, IDateValuePropertyInfo)
      .Name = "JobStartDate"
      .ColumnName = "JOB_START_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Start Date Time"
      .Description = "This value property displays the start date of the volunteer job."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(oDateValue)


    Dim oDateValue2 As DateValuePropertyInfo = New DateValuePropertyInfo
    With CType(oDateValue2, IDateValuePropertyInfo)
      .Name = "JobEndDate"
      .ColumnName = "JOB_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "End Date Time"
      .Description = "This value property displays the end date of the volunteer job."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(oDateValue2)

    ' The variable gets a new instance before reconfiguring, because the previous object is
    ' already held by Schema.
    oStringValue = New StringValuePropertyInfo
    With CType(oStringValue, IStringValuePropertyInfo)
      .Name = "EventDescription"
      .ColumnName = "EVENT_DESCR"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Event Description"
      .Description = "This value property displays the Event Description."
      .IsValueType = True
      ' EventDescription allows up to 255 characters, while AssignmentStatusDescription below is
      ' capped at 50.
      .MaxLength = 255
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "COMMENTS_MEDIUM"
    End With
    Schema.Add(oStringValue)

    oStringValue = New StringValuePropertyInfo
    With CType(oStringValue, IStringValuePropertyInfo)
      .Name = "AssignmentStatusDescription"
      .ColumnName = "ASSIGNMENT_STATUS_DESCR"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Assignment Status"
      .Description = "This value property displays the Assignment Description."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    Schema.Add(oStringValue)

    Dim oStringVal As StringValuePropertyInfo = New StringValuePropertyInfo
    With CType(oStringVal, IStringValuePropertyInfo)
      .Name = "JobDescription"
      .ColumnName = "JOB_DESCR"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Job Description"
      .Description = "This value property displays the jJob Description."
      .IsValueType = True
      ' JobDescription is the only property in this schema given a DatabaseFillPriority, set here
      ' to High.
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High
      .MaxLength = 255
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "LONG_DESCRIPTION"
    End With
    Schema.Add(oStringVal)


    ' The seven weekday flags share one pattern: a Boolean property with DefaultValue False and
    ' TypeRef YES_NO, each mapped to a three-letter day column.
    Dim P_MON As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_MON, IBooleanValuePropertyInfo)
      .Name = "MondayFlag"
      .ColumnName = "MON"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Mon"
      .Description = "This value property displays the Monday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_MON)


    ' The local variable's name has no effect; the day is set only by Name, ColumnName and
    ' Caption, which here are Tuesday and TUE.
    Dim P_WED As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_WED, IBooleanValuePropertyInfo)
      .Name = "TuesdayFlag"
      .ColumnName = "TUE"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Tue"
      .Description = "This value property display the Tuesday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_WED)

    ' This variable is configured for Wednesday and the WED column, whatever its name suggests.
    Dim P_THU As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_THU, IBooleanValuePropertyInfo)
      .Name = "WednesdayFlag"
      .ColumnName = "WED"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Wed"
      .Description = "This value property display the Wednesday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_THU)

    ' This variable is configured for Thursday and the THU column.
    Dim P_FRI As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_FRI, IBooleanValuePropertyInfo)
      .Name = "ThursdayFlag"
      .ColumnName = "THU"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Thu"
      .Description = "This value property display the Thursday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_FRI)

    Dim oBooleanValue As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(oBooleanValue, IBooleanValuePropertyInfo)
      .Name = "FridayFlag"
      .ColumnName = "FRI"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Fri"
      .Description = "This value property displays the Friday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(oBooleanValue)


    Dim P_SAT As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_SAT, IBooleanValuePropertyInfo)
      .Name = "SaturdayFlag"
      .ColumnName = "SAT"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Sat"
      .Description = "This value property displays the Saturday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_SAT)

    Dim P_SUN As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
    With CType(P_SUN, IBooleanValuePropertyInfo)
      .Name = "SundayFlag"
      .ColumnName = "SUN"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Sun"
      .Description = "This value property displays the Sunday flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(P_SUN)

    ' FulfillingJobPercentage is a decimal in the range 0 to 100 inclusive, and its default of 100
    ' sits at the top of that range.
    Dim oDecimalVal As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
    With CType(oDecimalVal, IDecimalValuePropertyInfo)
      .Name = "FulfillingJobPercentage"
      .ColumnName = "FULFILLING_JOB_PERCENTAGE"
      .Type = GetType(System.Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Job Fulfillment"
      .Description = "This value property displays the fulfilling job percentage."
      .IsValueType = True
      .DefaultValue = 100
      ' Decimal.Parse on "0" and "100" yields plain whole-number decimals for the bounds.
      .MinValue = Decimal.Parse("0")
      .MaxValue = Decimal.Parse("100")
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "PERCENTAGE"
    End With
    Schema.Add(oDecimalVal)

    Dim oStringPropertyInfo As StringValuePropertyInfo
    oStringPropertyInfo = New StringValuePropertyInfo
    With CType(oStringPropertyInfo, IStringValuePropertyInfo)
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Master Customer Id"
      .Description = "This value property displays the Master Customer Id."
      .IsValueType = True
      .IsRequired = True
      ' The maximum length comes from a runtime parameter, so the allowed customer id length
      ' depends on how the application is configured, not on this file.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
      ' Padding is on the left with ChrW(48), the '0' character, and with no prefix. For example,
      ' with a length of 8, "123" would be stored as "00000123" if padding fills up to MaxLength.
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = Global.Microsoft.VisualBasic.ChrW(48)
      .PaddingPrefix = ""
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(oStringPropertyInfo)

    Dim oIntegerPropertyInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
    With CType(oIntegerPropertyInfo, IIntegerValuePropertyInfo)
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Sub Customer Id"
      .Description = "This value property displays the sub customer ID."
      .IsValueType = True
      .IsRequired = True
      ' SubCustomerId is required and limited to plus or minus 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(oIntegerPropertyInfo)

    ' VolEventId has the same twelve-nine bounds as the key, but unlike the key it is neither
    ' required nor part of the key.
    Dim P_VOL_EVENT_ID As LongValuePropertyInfo = New LongValuePropertyInfo
    With CType(P_VOL_EVENT_ID, ILongValuePropertyInfo)
      .Name = "VolEventId"
      .ColumnName = "VOL_EVENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Volunteer Event Id"
      .Description = "This value property displays the volunteer event ID."
      .IsValueType = True
      .MinValue = -999999999999L
      .MaxValue = 999999999999L
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(P_VOL_EVENT_ID)

    oStringPropertyInfo = New StringValuePropertyInfo
    With CType(oStringPropertyInfo, IStringValuePropertyInfo)
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization Id"
      .Description = "This value property displays the Organization ID."
      .IsValueType = True
      ' Both organization ids are capped at 8 characters, uppercased, and share the TypeRef ORG.
      .MaxLength = 8
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    Schema.Add(oStringPropertyInfo)

    oStringPropertyInfo = New StringValuePropertyInfo
    With CType(oStringPropertyInfo, IStringValuePropertyInfo)
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Organization Unit Id."
      .IsValueType = True
      .MaxLength = 8
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    Schema.Add(oStringPropertyInfo)

    ' JobAssignmentComments shares the COMMENTS_MEDIUM TypeRef with EventDescription but sets no
    ' MaxLength of its own.
    oStringValue = New StringValuePropertyInfo
    With CType(oStringValue, IStringValuePropertyInfo)
      .Name = "JobAssignmentComments"
      .ColumnName = "JOB_ASSIGNMENT_COMMENTS"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "JobAssignmentComments"
      .Description = "This value property displays the Job Assignment Comments."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "COMMENTS_MEDIUM"
    End With
    Schema.Add(oStringValue)

    Dim P_VOL_EVENT_JOB_ID As LongValuePropertyInfo = New LongValuePropertyInfo
    With CType(P_VOL_EVENT_JOB_ID, ILongValuePropertyInfo)
      .Name = "VolunteerEventJobId"
      .ColumnName = "VOL_EVENT_JOB_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Volunteer Event Job Id"
      .Description = "This value property displays the volunteer event's job ID."
      .IsValueType = True
      ' Only an upper bound of 9999999 is set for VolunteerEventJobId; no MinValue is assigned to
      ' it here.
      .MaxValue = 9999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(P_VOL_EVENT_JOB_ID)

    ' The five code properties are typed as AppCode with PropertyType Code. Each one differs in
    ' its "Type" CodeParameter, which picks the code set: EVENT, JOB, JOB_CATEGORY,
    ' ASSIGNMENT_STATUS or VOLUNTEER_LEVEL.
    aAppCode = New CodePropertyInfo()
    With CType(aAppCode, ICodePropertyInfo)
      .Name = "EventCode"
      .ColumnName = "EVENT_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Event Code"
      .Description = "This code property displays the Event Code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      ' The CodeParameter is appended to the Parameters of this particular property info, which is
      ' why every code property starts from a new CodePropertyInfo.
      .Parameters.Add(New CodeParameter("Type", "EVENT", False))
    End With
    Schema.Add(aAppCode)

    aAppCode = New CodePropertyInfo()
    With CType(aAppCode, ICodePropertyInfo)
      .Name = "JobCode"
      .ColumnName = "JOB_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Job"
      .Description = "This code property displays the Job code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "JOB", False))
    End With
    Schema.Add(aAppCode)

    aAppCode = New CodePropertyInfo()
    With CType(aAppCode, ICodePropertyInfo)
      .Name = "JobCategoryCode"
      .ColumnName = "JOB_CATEGORY_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Job Category"
      .Description = "This code property displays the Job Category code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "JOB_CATEGORY", False))
    End With
    Schema.Add(aAppCode)

    aAppCode = New CodePropertyInfo()
    With CType(aAppCode, ICodePropertyInfo)
      .Name = "AssignmentStatusCode"
      .ColumnName = "ASSIGNMENT_STATUS_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Assignment Status"
      .Description = "This code property displays the Assignment Status code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "ASSIGNMENT_STATUS", False))
    End With
    Schema.Add(aAppCode)

    aAppCode = New CodePropertyInfo()
    With CType(aAppCode, ICodePropertyInfo)
      .Name = "VolunteerLevelCode"
      .ColumnName = "VOLUNTEER_LEVEL_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Level Code"
      .Description = "This code property displays the Volunteer Level code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "VOLUNTEER_LEVEL", False))
    End With
    Schema.Add(aAppCode)

    ' The schema is registered only after all its properties have been added to it.
    Schemas.Add(Schema)

  End Sub

  ''' <summary>
  ''' Shared, so it works without an instance. It finds the concrete item type and uses that type's
  ''' own PropertyDescriptors method when there is one, otherwise the standard TypeDescriptor
  ''' properties.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim DefaultAPIType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView))
    ' The lookup covers public static methods, including inherited ones because of
    ' FlattenHierarchy, so a PropertyDescriptors defined on a base class of the item type is also
    ' found.
    Dim oPropertyDescriptorsMethod As Reflection.MethodInfo = DefaultAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If oPropertyDescriptorsMethod Is Nothing Then
      ' Falls back to the ordinary reflected properties of the concrete item type.
      Return System.ComponentModel.TypeDescriptor.GetProperties(DefaultAPIType)
    Else
      ' Invoked with no target and no arguments, as a static method without parameters; the result
      ' is cast directly to PropertyDescriptorCollection.
      Return DirectCast(oPropertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

End Class
End Namespace

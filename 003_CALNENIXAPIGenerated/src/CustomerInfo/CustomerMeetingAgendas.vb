' Holds a typed list of customer meeting agenda business objects, loads them by a five-part key,
' and describes each agenda's fields to the framework through a schema. InitializeClass runs
' first: it stores the list and item interfaces and resolves their concrete types at runtime.
' InitializeSchema then names its schema after the list interface stored there and maps every
' property to a column of the agenda table. Fill rebuilds the inherited Filter from its arguments
' and then hands off to the base Fill. The indexer and the Add, AddNew, CreateNew and Remove
' members wrap base members, converting between IBusinessObject and ICustomerMeetingAgenda.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    ''' <summary>
    ''' The class is serializable, so the constructor taking SerializationInfo must stay.
    ''' ListBindable and Bindable mark the collection for data binding, and Description supplies the
    ''' text that designers show for the type.
    ''' </summary>
    <Serializable, ListBindable(true), Bindable(true), Description("A collection of Customer Meeting Agenda objects")> _
    Public Class CustomerMeetingAgendas
        Inherits BusinessObjectCollection
        Implements ICustomerMeetingAgendas

#Region "Constructors"

        ''' <summary>
        ''' Every constructor only forwards to BusinessObjectCollection and adds no state of its
        ''' own. All setup for this list happens in the InitializeClass and InitializeSchema
        ''' overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit strings straight to the base constructor;
        ''' this class neither checks nor stores them itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A name given here survives InitializeClass, which writes its default name only when Name
        ''' is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor of the standard ISerializable pattern; the
        ''' runtime calls it through reflection with this exact signature. Removing it or changing
        ''' its parameters would break deserialization of a Serializable collection.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Sets the identity the base class needs before the schema can be built. Name must not be
        ''' Nothing when this runs, because Length is read from it directly.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default applies only to an empty name, so a name passed through the
            ' Name/ParentObject constructor is kept.
            If Name.Length = 0 Then Me.Name = "CustomerMeetingAgendas"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(ICustomerMeetingAgendas)
            ' The concrete list type is looked up from the interface at runtime through the global
            ' application object instead of being fixed to this class.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerMeetingAgenda)
            ' The item type is resolved the same way, so whatever class the application maps to
            ' ICustomerMeetingAgenda is the type of the objects held here. PropertyDescriptors
            ' repeats the same lookup on its own.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

        ''' <summary>
        ''' A typed default indexer that hides the base Item, so callers get ICustomerMeetingAgenda
        ''' without a cast of their own.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerMeetingAgenda Implements ICustomerMeetingAgendas.Item
            Get
                ' An index out of range returns Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return objects, while -1 or 3 return Nothing. Because And does
                ' not short-circuit, both comparisons are always evaluated, which does no harm
                ' here.
                If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), ICustomerMeetingAgenda)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the agendas matching all five key parts, which are exactly the five properties
        ''' that InitializeSchema gives key positions 1 to 5. The argument order differs from the
        ''' order in which the filter entries are added.
        ''' </summary>
        Public Overridable Overloads Sub Fill(AppointmentId As Decimal, OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Decimal) Implements ICustomerMeetingAgendas.Fill
            ' Clearing first keeps criteria from an earlier Fill from piling up with the new ones.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' The decimal keys go into the filter as text through CStr, which formats with the
            ' current culture. A whole number such as SubCustomerId 0 becomes "0", and
            ' AppointmentId 12345 becomes "12345".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("AppointmentId", CStr(AppointmentId))
            ' The parameterless Fill is called only after all five criteria are in Filter, so the
            ' load sees the complete filter.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 as the new item's index, assuming the base Add appends at the end.
        ''' With two items already present, Count becomes 3 and the method returns 2. The argument
        ''' must also implement IBusinessObject, or the CType raises InvalidCastException.
        ''' </summary>
        Public Function Add(ByVal Item As ICustomerMeetingAgenda) As Integer Implements ICustomerMeetingAgendas.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        Public Function AddNew() As ICustomerMeetingAgenda Implements ICustomerMeetingAgendas.AddNew
            ' Only the cast is added here; the base AddNew decides how the new object is created
            ' and placed.
            Return CType(MyBase.AddNew, ICustomerMeetingAgenda)
        End Function

        ''' <summary>
        ''' Shadows hides the base CreateNew, so callers through this type get a typed result. The
        ''' object comes from BaseCreateNew and is flagged as new before it is returned.
        ''' </summary>
        Public Shadows Function CreateNew() As ICustomerMeetingAgenda Implements ICustomerMeetingAgendas.CreateNew
            Dim BO As IBusinessObject = MyBase.BaseCreateNew
            ' The flag is set on the IBusinessObject view before the cast, so every caller
            ' receives an object already marked new.
            BO.IsNewObjectFlag = True
            Return CType(BO, ICustomerMeetingAgenda)
        End Function

        ''' <summary>
        ''' Removal is by object reference through the base collection; the typed argument is only
        ''' cast to IBusinessObject.
        ''' </summary>
        Public Sub Remove(ByVal Item As ICustomerMeetingAgenda) Implements ICustomerMeetingAgendas.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#Region " Schema "
        ''' <summary>
        ''' Builds one schema describing every agenda property and registers it at the end. S.Name
        ''' comes from _ListInterface, so this depends on InitializeClass having already run.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim S As ISchema = New Schema()
            ' The schema is named by the full name of the list interface, not by the table name.
            S.Name = _ListInterface.FullName
            S.ItemCaption = "Customer Meeting Agenda"
            ' Every property below that sets a ColumnName maps to a column of this table.
            S.TableName = "CUS_MTG_AGENDA"
            S.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Organization id is the second of five key parts; it is required, at most 8
            ' characters, and upper-cased.
            Dim pi1 As New StringValuePropertyInfo
            With pi1
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization Id."
                .IsValueType = True
                .IsRequired = True
                ' The key positions across the schema are AppointmentId 1, OrganizationId 2,
                ' OrganizationUnitId 3, MasterCustomerId 4 and SubCustomerId 5. These are the same
                ' five values that Fill filters on.
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            S.Add(pi1)

            ' Organization unit id is the third key part and follows the same length and
            ' capitalization rules as OrganizationId.
            Dim pi2 As New StringValuePropertyInfo
            With pi2
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit Id."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            S.Add(pi2)

            ' Master customer id is the fourth key part; it is upper-cased and set to pad on the
            ' left with the character 0 and no prefix.
            Dim piMasterCustomer As New StringValuePropertyInfo
            With piMasterCustomer
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "This value property displays the Customer Id."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                ' Unlike the fixed 8-character organization keys, this limit is read from the
                ' application's runtime parameters, so it changes with configuration.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            S.Add(piMasterCustomer)

            ' Sub customer id is the fifth key part, a decimal limited to the range 0 through 999.
            Dim piSubCustomer As New DecimalValuePropertyInfo
            With piSubCustomer
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the sub Id."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            S.Add(piSubCustomer)

            ' Appointment id is the first key part and the only auto-numbered property in this
            ' schema. Its range runs from 0 up to twelve nines, so it holds at most 12 digits.
            Dim piAppointmentId As New DecimalValuePropertyInfo
            With piAppointmentId
                .Name = "AppointmentId"
                .ColumnName = "APPOINTMENT_ID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment Id"
                .Description = "This value property displays the Appointment Id."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            S.Add(piAppointmentId)

            ' The start date-time is required, while the matching end date-time below is optional.
            Dim piAppointmentStartDateTime As New DateValuePropertyInfo
            With piAppointmentStartDateTime
                .Name = "AppointmentStartDateTime"
                .ColumnName = "APPOINTMENT_START_DATE_TIME"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment Start Date Time"
                .Description = "This value property displays the Appointment Start Date Time."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(piAppointmentStartDateTime)

            ' The end date-time has no IsRequired setting, unlike the start.
            Dim piAppointmentEndDateTime As New DateValuePropertyInfo
            With piAppointmentEndDateTime
                .Name = "AppointmentEndDateTime"
                .ColumnName = "APPOINTMENT_END_DATE_TIME"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment End Date Time"
                .Description = "This value property displays the Appointment End Date Time."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(piAppointmentEndDateTime)

            ' The title is required and limited to 500 characters.
            Dim piAppointmentTitle As New StringValuePropertyInfo
            With piAppointmentTitle
                .Name = "AppointmentTitle"
                .ColumnName = "APPOINTMENT_TITLE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment Title"
                .Description = "This value property displays the Appointment Title."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            S.Add(piAppointmentTitle)

            ' The description is optional and may be up to 2000 characters, four times the title
            ' limit.
            Dim piAppointmentDescription As New StringValuePropertyInfo
            With piAppointmentDescription
                .Name = "AppointmentDescription"
                .ColumnName = "APPOINTMENT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment Description"
                .Description = "This value property displays the Appointment Description."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            S.Add(piAppointmentDescription)

            ' Product and session ids are optional decimals that may be negative, symmetric
            ' between minus and plus twelve nines.
            Dim piMeetingProductId As New DecimalValuePropertyInfo
            With piMeetingProductId
                .Name = "MeetingProductId"
                .ColumnName = "MEETING_PRODUCT_ID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Meeting Product Id"
                .Description = "This value property displays the Meeting Product Id."
                .IsValueType = True
                .MinValue = -999999999999D
                .MaxValue = 999999999999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            S.Add(piMeetingProductId)

            ' The meeting and session product codes and their parent codes share the same
            ' 24-character limit and PRODUCT_CODE type reference.
            Dim piMeetingProductCode As New StringValuePropertyInfo
            With piMeetingProductCode
                .Name = "MeetingProductCode"
                .ColumnName = "MEETING_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Meeting Product Code"
                .Description = "This value property displays the Meeting Product Code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            S.Add(piMeetingProductCode)

            Dim piMeetingParentProductCode As New StringValuePropertyInfo
            With piMeetingParentProductCode
                .Name = "MeetingParentProductCode"
                .ColumnName = "MEETING_PARENT_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Meeting Parent Product Code"
                .Description = "This value property displays the Meeting Parent Product Code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            S.Add(piMeetingParentProductCode)

            Dim piSessionProductId As New DecimalValuePropertyInfo
            With piSessionProductId
                .Name = "SessionProductId"
                .ColumnName = "SESSION_PRODUCT_ID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Product Id"
                .Description = "This value property displays the Session Product Id."
                .IsValueType = True
                .MinValue = -999999999999D
                .MaxValue = 999999999999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            S.Add(piSessionProductId)

            Dim piSessionProductCode As New StringValuePropertyInfo
            With piSessionProductCode
                .Name = "SessionProductCode"
                .ColumnName = "SESSION_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Product Code"
                .Description = "This value property displays the Session Product Code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            S.Add(piSessionProductCode)

            Dim piSessionParentProductCode As New StringValuePropertyInfo
            With piSessionParentProductCode
                .Name = "SessionParentProductCode"
                .ColumnName = "SESSION_PARENT_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Parent Product Code"
                .Description = "This value property displays the Session Parent Product Code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            S.Add(piSessionParentProductCode)

            ' Speaker name and session location allow up to 8000 characters each.
            Dim piSpeakerName As New StringValuePropertyInfo
            With piSpeakerName
                .Name = "SpeakerName"
                .ColumnName = "SPEAKER_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Speaker Name"
                .Description = "This value property displays the Speaker Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(piSpeakerName)

            ' Track and type codes are upper-cased and limited to 24 characters.
            Dim piSessionTrackCode As New StringValuePropertyInfo
            With piSessionTrackCode
                .Name = "SessionTrackCode"
                .ColumnName = "SESSION_TRACK_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Track_Code"
                .Description = "This value property displays the Session Track Code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            S.Add(piSessionTrackCode)

            Dim piSessionTypeCode As New StringValuePropertyInfo
            With piSessionTypeCode
                .Name = "SessionTypeCode"
                .ColumnName = "SESSION_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Type Code"
                .Description = "This value property displays the Session Type Code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            S.Add(piSessionTypeCode)

            Dim piSessionLocation As New StringValuePropertyInfo
            With piSessionLocation
                .Name = "SessionLocation"
                .ColumnName = "SESSION_LOCATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Location"
                .Description = "This value property displays the Session Location."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(piSessionLocation)

            ' The fee range is plus or minus 9999999999.99: ten integer digits and two decimal
            ' places.
            Dim piSessionFee As New DecimalValuePropertyInfo
            With piSessionFee
                .Name = "SessionFee"
                .ColumnName = "SESSION_FEE"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Fee"
                .Description = "This value property displays the Session Fee."
                .IsValueType = True
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRICE"
            End With
            S.Add(piSessionFee)

            ' A Boolean property stored in the AVAILABLE_TO_ORDERS_FLAG column.
            Dim piAvailableToOrders As New BooleanValuePropertyInfo
            With piAvailableToOrders
                .Name = "AvailableToOrders"
                .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Available to Orders"
                .Description = "Available to Agenda when true can be viewed from the agenda"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            S.Add(piAvailableToOrders)

            ' The creator fields AddedBy and AddedOn are required, while the modifier fields
            ' ChangedBy and ChangedOn below are optional. User ids are upper-cased and limited to
            ' 20 characters.
            Dim pi3 As New StringValuePropertyInfo
            With pi3
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            S.Add(pi3)

            Dim pi4 As New DateValuePropertyInfo
            With pi4
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created. "
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(pi4)

            Dim pi5 As New StringValuePropertyInfo
            With pi5
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record. "
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            S.Add(pi5)

            Dim pi6 As New DateValuePropertyInfo
            With pi6
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified. "
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(pi6)

            ' The concurrency id is a required Long limited to plus or minus twelve nines,
            ' described through LongValuePropertyInfo rather than the decimal info used for the
            ' other numbers.
            Dim pi7 As New LongValuePropertyInfo
            With pi7
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID. "
                .isValueType = True
                .isRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            S.Add(pi7)

            ' A code property typed as AppCode rather than a plain value. Its one parameter, Type
            ' = "APPOINTMENT_TYPE", selects which code list the value belongs to, and the property
            ' is required.
            Dim piAppointmentTypeCode As New CodePropertyInfo
            With piAppointmentTypeCode
                .Name = "AppointmentTypeCode"
                .ColumnName = "APPOINTMENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.code
                .Type = GetType(AppCode)
                .Caption = "Appointment Type Code"
                .Description = "This code property displays the Appointment Type Code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                With .Parameters
                    .Add(New CodeParameter("Type", "APPOINTMENT_TYPE", False))
                End With
            End With
            S.Add(piAppointmentTypeCode)

            ' From here on, the properties set no ColumnName, so this schema binds none of them to
            ' a table column. Their descriptions call them transient.
            Dim piAppointmentStartDate As New DateValuePropertyInfo
            With piAppointmentStartDate
                .Name = "AppointmentStartDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appointment Start Date"
                .Description = "This transient property displays the Appointment Start Date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            S.Add(piAppointmentStartDate)

            ' ObjectValuePropertyInfo carries the TimeSpan and DayOfWeek properties, since no
            ' typed info class for those types is used in this schema.
            Dim piAppointmentStartTime As New ObjectValuePropertyInfo
            With piAppointmentStartTime
                .Name = "AppointmentStartTime"
                .Type = GetType(TimeSpan)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "AppointmentStartTime"
                .Description = "This transient property displays the Appointment Start Time."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            S.Add(piAppointmentStartTime)

            Dim piAppointmentEndDate As New DateValuePropertyInfo
            With piAppointmentEndDate
                .Name = "AppointmentEndDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "AppointmentEndDate"
                .Description = "This transient property displays the Appointment End Date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            S.Add(piAppointmentEndDate)

            Dim piAppointmentEndTime As New ObjectValuePropertyInfo
            With piAppointmentEndTime
                .Name = "AppointmentEndTime"
                .Type = GetType(TimeSpan)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "AppointmentEndTime"
                .Description = "This transient property displays the Appointment End Time."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            S.Add(piAppointmentEndTime)

            ' The day of the week is typed as System.DayOfWeek and, like the split date and time
            ' properties, has no column.
            Dim piAppointmentStartDayOfTheWeek As New ObjectValuePropertyInfo
            With piAppointmentStartDayOfTheWeek
                .Name = "AppointmentStartDayOfTheWeek"
                .Type = GetType(DayOfWeek)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "AppointmentStartDayOfTheWeek"
                .Description = "This transient property displays the Appointment Start Day Of The Week."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            S.Add(piAppointmentStartDayOfTheWeek)

            ' The schema is registered only once every property has been added to it.
            Schemas.Add(S)

        End Sub

        ''' <summary>
        ''' Shared, so it works without an instance and without InitializeClass. It resolves the
        ''' item type itself and prefers a public static PropertyDescriptors method on that type,
        ''' including inherited static methods because of FlattenHierarchy. If that type has no such
        ''' method, it falls back to the descriptors that TypeDescriptor reflects from the type.
        ''' GetMethod raises AmbiguousMatchException if more than one method matches the name.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim pi As MethodInfo
            Dim bt As Type = [Global].App.GetAPITypeForInterface(GetType(ICustomerMeetingAgenda))
            pi = bt.GetMethod("PropertyDescriptors", BindingFlags.Static Or _
             BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If pi Is Nothing Then
                Return TypeDescriptor.GetProperties(bt)
            Else
                ' Both arguments are Nothing because the target method is static and takes no
                ' parameters. Its result must be a PropertyDescriptorCollection, or the CType
                ' fails.
                Return CType(pi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace

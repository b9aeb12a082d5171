' Defines the collection type for customer volunteer records. It resolves which concrete list and
' item types the application uses for the two volunteer interfaces, and builds one schema that
' maps each item property to a column of the CUS_VOLUNTEER table, with captions, required flags,
' key positions, length and range limits, defaults and code-table lookups. The same schema also
' declares the child lists owned by a volunteer and the customer records it points to, each joined
' through named property pairs. Fill loads records for one four-part customer key through the
' shared Filter. Typed wrappers over the base collection return and accept the volunteer item
' interface, and a shared helper supplies property descriptors for data binding.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' ListBindable and Bindable are the standard System.ComponentModel attributes that mark the
''' collection and its members as usable in data binding, and Description supplies design-time text;
''' Serializable lets the formatter persist it together with the serialization constructor below.
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of Customer Volunteer objects")> _
Public Class CustomerVolunteers
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerVolunteers
    ''' <summary>
    ''' Parameterless constructor; with no explicit MyBase call, Visual Basic runs the base class's
    ''' parameterless constructor, so no organization, name or parent is passed in.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit straight to the base constructor; this class
    ''' stores neither value itself.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object, passing both the name
    ''' and the parent to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard (SerializationInfo, StreamingContext)
    ''' signature; the formatter calls it when restoring a saved collection, and all restored state
    ''' is read by the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the name, namespace and the interface/type pairs for the list and its items.
    ''' InitializeSchema reads _ListInterface, so these assignments must already have run when the
    ''' schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name given through the (Name, ParentObject)
        ' constructor is kept and the collection falls back to "CustomerVolunteers" otherwise.
        If Name.Length = 0 Then
            Name = "CustomerVolunteers"
        End If
        ' Tags the collection with the CustomerInfo member of NamespaceEnum, matching the
        ' CustomerInfo namespace its interfaces come from.
        Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
        ' The list interface is fixed here, and the concrete list type is looked up from it
        ' through App.GetAPITypeForInterface rather than named directly, so whichever type the
        ' application maps to the interface is the one used.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteers)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' The item side follows the same pattern: ICustomerVolunteer is the interface, and
        ' _ItemType is whatever concrete type the application returns for it.
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteer)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Default indexed property, so callers can write collection(i). It narrows the base item to
    ''' ICustomerVolunteer and returns Nothing, not an exception, for an index outside the list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteer
        Get
            ' With three items, indexes 0, 1 and 2 pass and return items, while -1 or 3 fail the
            ' check and fall through to Return Nothing. The bounds come from Me.Items.Count.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerVolunteer)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the volunteers of one customer. The four arguments match the four key properties of
    ''' the schema, KeyPosition 1 to 4, and go into the shared Filter under those property names
    ''' before the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        ' Reset runs before the four Add calls, so the criteria used by Fill are built from these
        ' arguments on each call instead of being added to whatever an earlier call left in
        ' Filter.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' Filter values are passed as strings, so the integer sub customer id is converted with
        ' CStr: 0 becomes "0" and -5 becomes "-5".
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        ' The parameterless base Fill runs only after the filter is complete; this overload passes
        ' nothing else to it and returns nothing itself.
        Fill()
    End Sub

    ''' <summary>
    ''' Typed wrapper over the base Add that accepts only ICustomerVolunteer items and returns an
    ''' index.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteer) As Integer
        MyBase.Add(Item)
        ' The return value is Count - 1 read after the base Add: with three items before the call,
        ' Count becomes 4 and the method returns 3, which is the new item's index when the base
        ' Add appends it at the end.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides every base member named AddNew, so only callers holding a CustomerVolunteers
    ''' reference get this typed version; a call through a BusinessObjectCollection reference still
    ''' reaches the base AddNew.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteer
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerVolunteer)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and hands it back as ICustomerVolunteer; unlike AddNew,
    ''' it sets IsNewObjectFlag on the object itself before returning.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteer
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set on the IBusinessObject reference before the cast, so the caller gets the
        ' object already marked as new.
        obj.IsNewObjectFlag = True
        Return DirectCast(obj, CALNENIX.API.CustomerInfo.ICustomerVolunteer)
    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove; it accepts only
    ''' ICustomerVolunteer values.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteer)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for the collection and registers it through Schemas.Add at the end.
    ''' Nine properties are marked IsRequired: the four key columns, AddedBy, AddedOn,
    ''' ConcurrencyId, VolunteerTypeCode and VolunteerStatusCode.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim obj As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        ' The schema is named after the full name of _ListInterface, which is assigned in
        ' InitializeClass; if that field were still Nothing here, reading FullName would throw a
        ' NullReferenceException.
        obj.Name = _ListInterface.FullName
        obj.ItemCaption = "Customer Volunteer"
        ' Table-backed properties below give their column in this table through ColumnName; list
        ' properties and the last three value properties give none.
        obj.TableName = "CUS_VOLUNTEER"

        obj.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' pi is reused for each string property, but a New instance is created before each With
        ' block, so each obj.Add receives its own property info object rather than one shared
        ' instance.
        Dim pi As CALNENIX.API.Core.StringValuePropertyInfo

        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True


            ' KeyPosition gives the order of this property in the four-part key: OrganizationId is
            ' 1, OrganizationUnitId 2, MasterCustomerId 3 and SubCustomerId 4. The same four names
            ' are the filter fields in Fill.
            .KeyPosition = 1


            ' Organization ids are limited to 8 characters and forced to upper case; both
            ' organization key columns use the ORG TypeRef.
            .MaxLength = 8

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        obj.Add(pi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the organization unit ID."
            .IsValueType = True
            .IsRequired = True


            ' Second key column; it carries the same 8-character, upper-case and ORG settings as
            ' OrganizationId.
            .KeyPosition = 2


            .MaxLength = 8

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        obj.Add(pi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Master Customer Id"
            .Description = "This value property displays the master customer ID."
            .IsValueType = True
            .IsRequired = True


            ' Third key column; unlike the organization ids its length is not a literal.
            .KeyPosition = 3


            ' The maximum length is read from the application's runtime parameters when the schema
            ' is built, so it follows CustomerIDLength at that moment instead of a constant in
            ' this class.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            ' Padding is declared with the DesiredPlacesPadLeft direction, the character "0" and
            ' an empty prefix; RecruitedByMasterCustomerId repeats these settings, so both
            ' customer id columns share the same rules.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.DesiredPlacesPadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        obj.Add(pi)


        ' Integer property info for the sub customer id, the fourth and last key column.
        Dim ipi As CALNENIX.API.Core.IntegerValuePropertyInfo
        ipi = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With ipi

            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the sub customer ID."
            .IsValueType = True
            .IsRequired = True


            .KeyPosition = 4


            ' Values from -999 to 999 are inside the declared range: 0 and -5 fit, while 1000 is
            ' above MaxValue. RecruitedBySubCustomerId uses the same limits and the same
            ' SUB_SEQUENCE TypeRef.
            .MinValue = -999

            .MaxValue = 999

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        obj.Add(ipi)


        ' dpi is reused for each date property in the same way as pi. Most date properties set
        ' neither a default nor IsRequired; VolunteerStatusDate and AddedOn are the ones that give
        ' a DefaultValue.
        Dim dpi As CALNENIX.API.Core.DateValuePropertyInfo
        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "InterviewDate"
            .ColumnName = "INTERVIEW_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Interview Date"
            .Description = "This value property displays the interview date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "ApplicationDate"
            .ColumnName = "APPLICATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Application Date"
            .Description = "This value property displays the application date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "VolunteerLevelDate"
            .ColumnName = "VOLUNTEER_LEVEL_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Volunteer Level Date"
            .Description = "This value property displays the volunteer level date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "VolunteerStatusDate"
            .ColumnName = "VOLUNTEER_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Date"
            .Description = "This value property displays the volunteer status date."
            .IsValueType = True

            ' App.ServerDateTime.Date is read once, when InitializeSchema runs, and the resulting
            ' date is stored as the default; it is not read again each time a record is created.
            .DefaultValue = App.ServerDateTime.Date

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "ExperienceUpdateDate"
            .ColumnName = "EXPERIENCE_UPDATE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Experience Update Date"
            .Description = "This value property displays the experience update date."
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        ' bpi holds fourteen availability flags, an AM and a PM flag for each day from Monday to
        ' Sunday. Each maps to its own AVAILABLE_*_FLAG column with the YES_NO TypeRef.
        Dim bpi As CALNENIX.API.Core.BooleanValuePropertyInfo
        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableMondayAmFlag"
            .ColumnName = "AVAILABLE_MONDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Monday AM"
            .Description = "This value property allows setting the Available Monday Am flag."
            .IsValueType = True
            ' Each availability flag defaults to False, so a volunteer has no available time slot
            ' until one is set.
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableMondayPmFlag"
            .ColumnName = "AVAILABLE_MONDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Monday PM"
            .Description = "This value property allows setting the Available Monday Pm Flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableTuesdayAmFlag"
            .ColumnName = "AVAILABLE_TUESDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Tuesday AM"
            .Description = "This value property allows setting the Available Tuesday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableTuesdayPmFlag"
            .ColumnName = "AVAILABLE_TUESDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Tuesday PM"
            .Description = "This value property allows setting the Available Tuesday Pm fag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableWednesdayAmFlag"
            .ColumnName = "AVAILABLE_WEDNESDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Wednesday AM"
            .Description = "This value property allows setting the Available Wednesday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableWednesdayPmFlag"
            .ColumnName = "AVAILABLE_WEDNESDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Wednesday PM"
            .Description = "This value property allows setting the Available Wednesday Pm flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableThursdayAmFlag"
            .ColumnName = "AVAILABLE_THURSDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Thursday AM"
            .Description = "This value property allows setting the Available Thursday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableThursdayPmFlag"
            .ColumnName = "AVAILABLE_THURSDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Thursday PM"
            .Description = "This value property allows setting the Available Thursday Pm flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableFridayAmFlag"
            .ColumnName = "AVAILABLE_FRIDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Friday AM"
            .Description = "This value property allows setting the Available Friday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableFridayPmFlag"
            .ColumnName = "AVAILABLE_FRIDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Friday PM"
            .Description = "This value property allows setting the Available Friday Pm flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableSaturdayAmFlag"
            .ColumnName = "AVAILABLE_SATURDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Saturday AM"
            .Description = "This value property allows setting the Available Saturday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableSaturdayPmFlag"
            .ColumnName = "AVAILABLE_SATURDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Saturday PM"
            .Description = "This value property allows setting the Available Saturday Pm flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableSundayAmFlag"
            .ColumnName = "AVAILABLE_SUNDAY_AM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sunday AM"
            .Description = "This value property allows setting the Available Sunday Am flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)


        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With bpi

            .Name = "AvailableSundayPmFlag"
            .ColumnName = "AVAILABLE_SUNDAY_PM_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sunday PM"
            .Description = "This value property allows setting the Available Sunday Pm flag."
            .IsValueType = True
            .DefaultValue = False

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        obj.Add(bpi)

        ' Master customer id of the recruiter. It shares the length and padding settings of
        ' MasterCustomerId but has no KeyPosition and is not required, and the RecruitedBy list
        ' property pairs it with a customer's MasterCustomerId.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "RecruitedByMasterCustomerId"
            .ColumnName = "RECRUITED_BY_MAST_CUST_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Recruited By Master Customer Id"
            .Description = "This value property displays those recruited by the master customer ID."
            .IsValueType = True


            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.DesiredPlacesPadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        obj.Add(pi)


        ' Sub customer id of the recruiter, defaulting to 0. Together with
        ' RecruitedByMasterCustomerId it is the source side of the RecruitedBy relationship
        ' further down.
        ipi = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With ipi

            .Name = "RecruitedBySubCustomerId"
            .ColumnName = "RECRUITED_BY_SUB_CUST_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Recruited By Sub Customer Id"
            .Description = "This value property displays those recruited by sub customer ID."
            .IsValueType = True
            .DefaultValue = 0

            .MinValue = -999

            .MaxValue = 999

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        obj.Add(ipi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "DriversLicenseNumber"
            .ColumnName = "DRIVERS_LICENSE_NO"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Driver's License No"
            .Description = "This value property displays the customer's driver license number."
            .IsValueType = True


            ' The licence number allows up to 8000 characters and sets no capitalization, while
            ' the location and Comments columns below allow 255.
            .MaxLength = 8000

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        obj.Add(pi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "PreferredVolunteerLocation"
            .ColumnName = "PREFERRED_VOLUNTEER_LOCATION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Preferred Location"
            .Description = "This value property displays the preferred volunteer location."
            .IsValueType = True


            ' Preferred and not-preferred location both use the COMMENTS_MEDIUM TypeRef and a
            ' 255-character limit.
            .MaxLength = 255

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        obj.Add(pi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "LocationNotPreferred"
            .ColumnName = "LOCATION_NOT_PREFERRED"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Location Not Preferred"
            .Description = "This value property displays the unpreferred location."
            .IsValueType = True


            .MaxLength = 255

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        obj.Add(pi)


        ' Start date of volunteering, captioned "Volunteer Since"; like most dates here it has
        ' neither a default nor a required flag.
        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "VolunteerInitialBeginDate"
            .ColumnName = "VOLUNTEER_INITIAL_BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Volunteer Since"
            .Description = "This value property displays the initial start date of a volunteer."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)

        ' dcpi holds the two hour totals as Decimal values, each defaulting to 0.
        Dim dcpi As CALNENIX.API.Core.DecimalValuePropertyInfo
        dcpi = New CALNENIX.API.Core.DecimalValuePropertyInfo()
        With dcpi

            .Name = "LifetimeVolunteerHours"
            .ColumnName = "LIFETIME_VOLUNTEER_HOURS"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Lifetime Volunteer Hours"
            .Description = "This value property displays the lifetime volunteer hours."
            .IsValueType = True
            .DefaultValue = 0

            ' The range -99999.999 to 99999.999 allows five whole digits and three decimal places:
            ' 1234.5 hours fits, while 100000 is above MaxValue.
            .MinValue = -99999.999D

            .MaxValue = 99999.999D

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        obj.Add(dcpi)


        dcpi = New CALNENIX.API.Core.DecimalValuePropertyInfo()
        With dcpi

            .Name = "AnnualVolunteerHours"
            .ColumnName = "ANNUAL_VOLUNTEER_HOURS"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Volunteer Hours This Year"
            .Description = "This value property displays the annual volunteer hours."
            .IsValueType = True
            .DefaultValue = 0

            .MinValue = -99999.999D

            .MaxValue = 99999.999D

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        obj.Add(dcpi)


        ' Date the hour totals were last updated; the schema does not link it to the hour fields
        ' above.
        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "VolunteerHoursUpdateDate"
            .ColumnName = "VOLUNTEER_HOURS_UPDATE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Date Hours Last Updated"
            .Description = "This value property displays the Volunteer Hours Update Date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "LastVolunteerDate"
            .ColumnName = "LAST_VOLUNTEER_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Last Volunteer Date"
            .Description = "This value property displays the last volunteer date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "AnnualRecognitionAwardDate"
            .ColumnName = "ANNUAL_RECOGNITION_AWARD_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Annual Recognition Award Date"
            .Description = "This value property displays the annual recognition award date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "LifetimeRecognitionAwardDate"
            .ColumnName = "LIFETIME_RECOGNITION_AWARD_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Lifetime Recognition Award Date"
            .Description = "This value property displays the lifetime recognition award date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        ' Free-text comments of up to 255 characters with the COMMENTS_MEDIUM TypeRef, without the
        ' upper-case rule the id columns carry.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays comments."
            .IsValueType = True


            .MaxLength = 255

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        obj.Add(pi)


        ' The creating user's id is required, upper-cased and limited to 20 characters; ChangedBy
        ' uses the same limits but is not required.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True


            .MaxLength = 20

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        obj.Add(pi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True

            ' Date.Today reads the local machine clock, unlike the App.ServerDateTime default of
            ' VolunteerStatusDate, and it too is read once when the schema is built.
            .DefaultValue = Date.Today.Date

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        ' Modifier columns carry no IsRequired flag; only the Added pair is required.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who modified the record."
            .IsValueType = True


            .MaxLength = 20

            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        obj.Add(pi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was updated."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        ' lpi holds the concurrency id, an Int64 that is required and defaults to 0.
        Dim lpi As CALNENIX.API.Core.LongValuePropertyInfo
        lpi = New CALNENIX.API.Core.LongValuePropertyInfo()
        With lpi

            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0

            ' 999999999999 is larger than Int32.MaxValue (2147483647), so Visual Basic types these
            ' literals as Long, matching the Int64 type of the property.
            .MinValue = -999999999999

            .MaxValue = 999999999999

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        obj.Add(lpi)


        dpi = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dpi

            .Name = "DriversLicenseExpirationDate"
            .ColumnName = "DRIVERS_LICENSE_EXPIRATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Drivers License Expiration Date"
            .Description = "This value property displlays the driver's license expiration date."
            .IsValueType = True


            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        obj.Add(dpi)


        ' cpi holds the code properties. Each is typed as AppCode, except DriversLicenseStateCode,
        ' which uses StateCode, and each passes its lookup settings as CodeParameter entries.
        Dim cpi As CALNENIX.API.Core.CodePropertyInfo
        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerTypeCode"
            .ColumnName = "VOLUNTEER_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Volunteer Type"
            .Description = "This code property displays the Volunteer Type code."
            ' Of the code properties, only VolunteerTypeCode and VolunteerStatusCode are marked
            ' required.
            .IsRequired = True

            ' IsAvailableforAdvancedSearch is set on four code properties: VolunteerTypeCode,
            ' VolunteerLevelCode, VolunteerStatusCode and DriversLicenseStateCode.
            .IsAvailableforAdvancedSearch = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            ' Each code property names its code type through a "Type" parameter; most also add a
            ' "Subsystem" parameter of "VOL", and every CodeParameter here passes False as its
            ' third argument.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_TYPE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerClassCode"
            .ColumnName = "VOLUNTEER_CLASS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Volunteer Class"
            .Description = "This code property displays the Volunteer Class code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_CLASS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            ' VolunteerReasonCode gives only the "Type" parameter and no "Subsystem" entry, as do
            ' the two recognition codes, CreationSourceCode and PermissionLevelCode.
            .Name = "VolunteerReasonCode"
            .ColumnName = "VOLUNTEER_REASON_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Volunteer Reason"
            .Description = "This code property displays the Volunteer Reason code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_REASON", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "SecurityLevelCode"
            .ColumnName = "SECURITY_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Security Level"
            .Description = "This code property displays the Security Level code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SECURITY_LEVEL", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerLevelCode"
            .ColumnName = "VOLUNTEER_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Volunteer Level"
            .Description = "This code property displays the Volunteer Level code."

            .IsAvailableforAdvancedSearch = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_LEVEL", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerStatusCode"
            .ColumnName = "VOLUNTEER_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Volunteer Status"
            .Description = "This code property displays the Volunteer Status code."
            .IsRequired = True

            .IsAvailableforAdvancedSearch = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_STATUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "TerminationReasonCode"
            .ColumnName = "TERMINATION_REASON_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Termination Reason Code"
            .Description = "This code property displays the Termination Reason code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "TERMINATION_REASON", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "BestCallTimeCode"
            .ColumnName = "BEST_CALL_TIME_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Best Call Time"
            .Description = "This code property displays the Best Call Time code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "BEST_CALL_TIME", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerExperienceCode"
            .ColumnName = "VOLUNTEER_EXPERIENCE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Experience Level"
            .Description = "This code property displays the Volunteer Experience code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_EXPERIENCE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "VolunteerAvailabilityCode"
            .ColumnName = "VOLUNTEER_AVAILABILITY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Availability"
            .Description = "This code property displays the Volunteer Availability code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_AVAILABILITY", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            ' The highest annual and lifetime recognition codes each give only a Type parameter;
            ' their dates are the two award date columns declared earlier.
            .Name = "HighestAnnualRecognitionCode"
            .ColumnName = "HIGHEST_ANNUAL_RECOGNITION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Highest Annual Recognition Code"
            .Description = "This code property displays the Highest Annual Recognition code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "HIGHEST_ANNUAL_RECOGNITION", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "HighestLifetimeRecognitionCode"
            .ColumnName = "HIGHEST_LIFETIME_RECOGNITION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Highest Lifetime Recognition Code"
            .Description = "This code property displays the Highest Lifetime Recognition code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "HIGHEST_LIFETIME_RECOGNITION", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "CreationSourceCode"
            .ColumnName = "CREATION_SOURCE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Creation Source Code"
            .Description = "This code property displays the Creation Source code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CREATION_SOURCE", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            .Name = "PermissionLevelCode"
            .ColumnName = "PERMISSION_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Permission Level Code"
            .Description = "This code property displays the Permission Level code."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PERMISSION_LEVEL", False))
        End With
        obj.Add(cpi)


        cpi = New CALNENIX.API.Core.CodePropertyInfo()
        With cpi

            ' The licence state is the only code property with no CodeParameter entries; its
            ' lookup type comes from StateCode alone.
            .Name = "DriversLicenseStateCode"
            .ColumnName = "DRIVERS_LICENSE_STATE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.StateCode)
            .Caption = "Driver License State"
            .Description = "This code property displays the Drivers License State code."

            .IsAvailableforAdvancedSearch = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(cpi)


        ' lipi holds the list properties. None sets a ColumnName; each instead defines a
        ' Relationship that pairs properties of this item with properties of the target
        ' collection's items.
        Dim lipi As CALNENIX.API.Core.ListPropertyInfo
        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            .Name = "JobAssignments"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignments)
            ' OwnerListProperty is used for every list property here, whether the relationship is
            ' ParentChild or ChildParent.
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = ""
            .Description = "This list property displays the list of job assignments."
            .IsValueType = False


            ' TargetCollectionInterface gives the collection the relationship is resolved against;
            ' here it matches the property Type, unlike RecruitedBy and VolunteerCustomerInfo
            ' further down.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignments)
            ' MinOccurs and MaxOccurs are both 0 for the child lists, while the ChildParent links
            ' to a single customer set MaxOccurs to 1.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each RelationshipPair names the property on this item first and the matching
            ' property on the target second. All four key columns are paired with True and
            ' ForParentKeyChange, the same pattern used for QualifActivities and References.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            .Name = "QualifActivities"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = ""
            .Description = "This list property displays the list of qualified activities."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            .Name = "References"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerReferences)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = ""
            .Description = "This list property displays the list of references."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerReferences)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Service histories are joined on more than the key: after the four key pairs come
            ' four code pairs.
            .Name = "ServiceHistories"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = ""
            .Description = "This list properties displays the list of service histories."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            ' The four code pairs pass False where the key pairs pass True, so VolunteerTypeCode,
            ' VolunteerClassCode, SecurityLevelCode and VolunteerLevelCode are marked differently
            ' from the key columns even though they also use ForParentKeyChange.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VolunteerTypeCode", "VolunteerTypeCode", False, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VolunteerClassCode", "VolunteerClassCode", False, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SecurityLevelCode", "SecurityLevelCode", False, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VolunteerLevelCode", "VolunteerLevelCode", False, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Skills, and Interests after it, pair only the two customer id columns and leave out
            ' the organization columns.
            .Name = "Skills"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerSkills)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "Skills"
            .Description = "This list property displays the list of skills."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerSkills)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' With only MasterCustomerId and SubCustomerId paired, skill rows are matched by
            ' customer regardless of OrganizationId and OrganizationUnitId.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            .Name = "Interests"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerInterests)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "Interests"
            .Description = "This list property displays the list of interests."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerInterests)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Recruiter link typed as a single ICustomer; it uses the ChildParent relationship
            ' type with a MaxOccurs of 1.
            .Name = "RecruitedBy"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "Recruited By"
            .Description = "This list property displays a volunteer's recruiter."
            .IsValueType = False


            ' The property Type is ICustomer while the target collection is ICustomers, so the
            ' recruiter is resolved through the customer collection.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The recruiter pairs map differently named properties: RecruitedByMasterCustomerId to
            ' MasterCustomerId and RecruitedBySubCustomerId to SubCustomerId on the customer.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecruitedByMasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecruitedBySubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            ' ChildParent marks this item as the child side pointing at its recruiter, the reverse
            ' of the ParentChild lists above.
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParent
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Customer record of the volunteer, joined on the volunteer's own customer ids. Its
            ' pairs use ValuePropogationFlags.None, whereas RecruitedBy uses ForParentKeyChange.
            .Name = "VolunteerCustomerInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "Volunteer Customer Info"
            .Description = "This list property displays the volunteer customer's information."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParent
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Evaluations uses the same four key pairs as the first lists, only listed customer
            ' columns first; each pair carries its own name, so the order does not change which
            ' property matches which.
            .Name = "Evaluations"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "Evaluations"
            .Description = "This list property displays the volunteer's evaluations."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ForParentKeyChange))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        lipi = New CALNENIX.API.Core.ListPropertyInfo()
        With lipi

            ' Job assignments read through the ICustomerJobAssignmentViewList collection, joined
            ' on all four key columns with the ChildParent type and no propagation flags; it is
            ' separate from the JobAssignments list declared first.
            .Name = "VolunteerJobAssignments"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.OwnerListProperty
            .Caption = "VolunteerJobAssignments"
            .Description = "This List Property Displays Volunteer Job Assignments records."
            .IsValueType = False


            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParent
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(lipi)


        ' ManagerName and the two termination properties below set no ColumnName or TypeRef,
        ' unlike the table-backed value properties above, so they do not point at a CUS_VOLUNTEER
        ' column.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "ManagerName"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Manager"
            .Description = "This transient property displays the manager name."
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(pi)


        ' TerminationDate is declared through ObjectValuePropertyInfo with a DateTime type, not
        ' through DateValuePropertyInfo like the other dates.
        Dim opi As CALNENIX.API.Core.ObjectValuePropertyInfo
        opi = New CALNENIX.API.Core.ObjectValuePropertyInfo()
        With opi

            .Name = "TerminationDate"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Termination Date"
            .Description = "This transient property displays the termination date."
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(opi)


        ' TerminationComments sets no MaxLength, unlike the Comments column above with its
        ' 255-character limit.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pi

            .Name = "TerminationComments"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This transient property displays any comments about the termination."
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        obj.Add(pi)

        ' The schema is registered only after all properties have been added, so the collection
        ' sees it in full.
        Schemas.Add(obj)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors for the concrete volunteer item type. The item type's own
    ''' shared PropertyDescriptors method is used when one exists; otherwise the standard
    ''' TypeDescriptor descriptors are returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim o As Type
        Dim method As System.Reflection.MethodInfo

        ' The type is looked up from ICustomerVolunteer through App in the same way as _ItemType,
        ' but without an instance, so the method can be Shared.
        o = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteer))

        ' FlattenHierarchy together with Static also finds a public shared PropertyDescriptors
        ' declared on a base class of the item type. The lookup is by name only, so GetMethod
        ' throws AmbiguousMatchException if several public static overloads share that name.
        method = o.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' Without a matching method, TypeDescriptor.GetProperties returns the component model
        ' descriptors of the type itself.
        If method Is Nothing Then
            Return TypeDescriptor.GetProperties(o)
        End If
        ' Invoke receives Nothing for the target because the method is static, and Nothing for the
        ' arguments, so the method found must take no parameters; its result is cast to
        ' PropertyDescriptorCollection.
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

    End Function

End Class
End Namespace

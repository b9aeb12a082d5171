' Holds a serializable, data-bindable collection of fund raising event detail view items and
' describes, column by column, how each item maps onto the FND_EVENT_DETAIL_VW database view.
' InitializeClass names the list and records the list and item interfaces together with the
' implementation types App returns for them. InitializeSchema then reads the list interface to
' build one Schema: scalar and code properties, then three list properties that tie each detail to
' child collections through its key values. The typed Item, Add, AddNew, CreateNew and Remove
' members cast to and from IFundRaisingEventDetailView over the untyped base collection, and
' Fill(Long) loads rows through the inherited Filter.
Imports System.Runtime.Serialization
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo
''' <summary>
''' Serializable goes with the SerializationInfo constructor below so that instances can be written
''' out and read back. Bindable and ListBindable(True) let designers and binding code treat the
''' class as a list data source, and the shared PropertyDescriptors function at the end supplies the
''' item columns for that binding.
''' </summary>
<Serializable()>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Description("A collection of Fund Raising Event Detail View objects")>
Public Class FundRaisingEventDetailViewList
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailViewList


    ''' <summary>
    '''  Create a new instance
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
		' Sets nothing itself. Name, namespace, the type fields and the schema are all set later
		' by the InitializeClass and InitializeSchema overrides, so a list built this way has an
		' empty Name until InitializeClass supplies the default.
		MyBase.New()
	End Sub


    ''' <summary>
    '''  Create a populated instance for a specific Organization/OrgUnit
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		' Passes the organization and organization unit straight to BusinessObjectCollection.
		' Whether rows are loaded at this point is decided by the base constructor, since this
		' class adds no loading of its own here.
		MyBase.New(OrgId, OrgUnitId)
	End Sub


    ''' <summary>
    '''  Create a new instance and attach it to its parent object, identifed by name
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        ' The Name given here reaches the base before InitializeClass runs its empty-name test, so
        ' a caller-supplied name such as "EventDetails" is kept rather than replaced by the class
        ' default.
        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    '''  For Externalization - Type must implement ISerializable
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        ' The .NET serialization runtime calls a constructor with exactly this (SerializationInfo,
        ' StreamingContext) signature when it rebuilds an ISerializable object. Renaming or
        ' removing it would make deserialization fail at run time, even though the code would
        ' still compile.
        MyBase.New(info, context)

    End Sub

    ''' <summary>
    '''  Initialize the object data
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()

        ' The default applies only when Name is empty. A list built with New("Details", parent)
        ' keeps "Details", while one built with New() or New(OrgId, OrgUnitId) ends up named
        ' "FundRaisingEventDetailViewList".
        If Name.Length = 0 Then
            Name = "FundRaisingEventDetailViewList"
        End If

        ' Tags the collection with the FundRaisingInfo member of NamespaceEnum, the same grouping
        ' as the Imports and Namespace of this file.
        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

        ' These four fields pair each interface with the implementation type App returns for it.
        ' InitializeSchema reads _ListInterface.FullName, so this assignment must be in place
        ' before the schema is built, or Schema.Name would be read from Nothing.
        _ListInterface = GetType(IFundRaisingEventDetailViewList)
        ' The implementation types come from App.GetAPITypeForInterface at run time instead of
        ' being named here, so this class refers to its list and items only through
        ' IFundRaisingEventDetailViewList and IFundRaisingEventDetailView.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IFundRaisingEventDetailView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    '''  Get a typed item from the collection
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As  IFundRaisingEventDetailView Implements IFundRaisingEventDetailViewList.Item
		Get
			' Valid indexes run from 0 to Items.Count - 1. With 5 items, indexes 0 through 4
			' return an item, while -1 or 5 fall through to return Nothing instead of raising an
			' out-of-range exception. Callers must therefore test the result for Nothing.
			If (nIndex >= 0) And (nIndex < Items.Count) Then
				' The base indexer returns an untyped object. CType casts it to the item interface
				' and raises InvalidCastException if the stored object does not implement
				' IFundRaisingEventDetailView.
				Return CType(MyBase.Item(nIndex), IFundRaisingEventDetailView)
			End If
			' An out-of-range index is reported as Nothing, not as an error.
			Return Nothing
		End Get
	End Property


    ''' <summary>
    ''' Load a Collection based upon its primary key
    ''' </summary>
    ''' <param name="FundRaisingEventDetailId"></param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventDetailId As Long) Implements IFundRaisingEventDetailViewList.Fill
		' Filter is reset before the key is added, so the parameterless Fill that follows uses
		' only this key and not criteria left over from an earlier Fill or filter change on the
		' same list.
		Filter.Reset()
		' The property name matches the schema property that carries KeyPosition = 1, and the Long
		' is passed as text: a detail id of 42 is added as the string "42".
		Filter.Add("FundRaisingEventDetailId", CStr(FundRaisingEventDetailId))
		' Calls the inherited parameterless Fill, which does the actual load with the filter just
		' set. This overload only prepares the criterion.
		Fill()
	End Sub


    ''' <summary>
    ''' Add an item to the collection
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As IFundRaisingEventDetailView) As Integer Implements IFundRaisingEventDetailViewList.Add
        ' Delegates storage to the base collection. The typed parameter means callers can only
        ' pass IFundRaisingEventDetailView objects through this overload.
        MyBase.Add(Item)
        ' Reports the new item's index as Count - 1 after the base add, which is its position when
        ' the base appends at the end. Three items before the call give Count = 4 afterwards and a
        ' return value of 3.
        Return Count - 1
    End Function


    ''' <summary>
    ''' Add a new item to the collection
    ''' </summary>
    ''' <remarks></remarks>
    Shadows Function AddNew() As IFundRaisingEventDetailView Implements IFundRaisingEventDetailViewList.AddNew
        ' Shadows hides the base AddNew so that callers get the typed item. The base creates the
        ' object and this line only casts it, so the cast fails if the base returns a type that
        ' does not implement the item interface.
        Return CType(MyBase.AddNew(), IFundRaisingEventDetailView)
    End Function


    ''' <summary>
    ''' Create a new item
    ''' </summary>
    ''' <remarks></remarks>
    Function CreateNew() As IFundRaisingEventDetailView Implements IFundRaisingEventDetailViewList.CreateNew
        ' Unlike AddNew, this path calls BaseCreateNew and then sets the new-object flag itself.
        ' Nothing in this method calls Add, so placing the object in the list is left to the
        ' caller.
        Dim o As IBusinessObject = MyBase.BaseCreateNew
        ' Setting IsNewObjectFlag marks the object as newly created rather than loaded, and this
        ' happens before the cast so the flag is in place whichever interface the caller uses.
        o.IsNewObjectFlag = True
        ' Casts through IBusinessObject to the item interface. This raises InvalidCastException if
        ' the base created an object of another kind.
        Return CType(o, IFundRaisingEventDetailView)
    End Function


    ''' <summary>
    ''' Remove an item from the collection
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingEventDetailView) Implements IFundRaisingEventDetailViewList.Remove
        ' A typed pass-through to the base Remove. The parameter type restricts callers to
        ' IFundRaisingEventDetailView items.
        MyBase.Remove(Item)
    End Sub


    ''' <summary>
    '''  Initialize the schema table
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()

        '************************************************************************
        '*
        '*    Initialize Schema
        '*    -----------------
        '************************************************************************
        Dim Schema As CALNENIX.API.Core.ISchema
        ' A single Schema describes every item in the list. Properties are added below one after
        ' another, so their order in the schema follows the order of the Schema.Add calls.
        Schema = New CALNENIX.API.Core.Schema

        ' The schema takes the full name of the list interface recorded by InitializeClass, which
        ' is why that override has to have run first.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Fund Raising Event Detail View"
        ' TableName names the database object the columns below belong to. DatabaseObjectType
        ' marks it as a view, not a table.
        Schema.TableName = "FND_EVENT_DETAIL_VW"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View


        '****************************************
        '*
        '*    FundRaisingEventMasterId (bigint)
        '*    ---------------------------------
        '****************************************
        Dim FundRaisingEventMasterId As LongValuePropertyInfo
        ' Each block below follows the same pattern: create a typed property info, map the public
        ' property Name to a database ColumnName, set the caption and validation limits, then add
        ' it to the schema. The info class has to match the .Type it declares; here
        ' LongValuePropertyInfo goes with GetType(Long).
        FundRaisingEventMasterId = New LongValuePropertyInfo
        With FundRaisingEventMasterId
            .Name = "FundRaisingEventMasterId"
            .ColumnName = "FND_EVENT_MASTER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Event Master Id"
            .Description = "Fund Raising Event Master Id"

            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            ' The bounds allow 0 through 999,999,999,999,999,999, eighteen nines, which fits
            ' inside Long's maximum of about 9.22 × 10^18. Negative master ids fall outside the
            ' range.
            .MaxValue = 999999999999999999


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "BIGINT"
        End With
        Schema.Add(FundRaisingEventMasterId)

        '****************************************
        '*
        '*    FundRaisingEventDetailId (bigint)
        '*    ---------------------------------
        '****************************************
        Dim FundRaisingEventDetailId As LongValuePropertyInfo
        FundRaisingEventDetailId = New LongValuePropertyInfo
        With FundRaisingEventDetailId
            .Name = "FundRaisingEventDetailId"
            .ColumnName = "FND_EVENT_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Event Detail Id"
            .Description = "Fund Raising Event Detail Id"

            .IsValueType = True
            .IsRequired = True
            ' KeyPosition = 1 marks this property as the key, and it is the only property in the
            ' schema given a KeyPosition. The master id above is required but has no key position,
            ' and Fill(Long) filters on this same property name.
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999999999


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "BIGINT"
        End With
        Schema.Add(FundRaisingEventDetailId)

        '****************************************
        '*
        '*    EventName (varchar)
        '*    -------------------
        '****************************************
        Dim EventName As StringValuePropertyInfo
        EventName = New StringValuePropertyInfo
        With EventName
            .Name = "EventName"
            .ColumnName = "EVENT_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Event Name"
            .Description = "Event Name"

            .IsValueType = True
            .IsRequired = True
            ' MaxLength 50 goes with the MEDIUM_DESCRIPTION TypeRef. LocationName, ProjectNumber
            ' and Venue reuse the same TypeRef and length below.
            .MaxLength = 50

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(EventName)

        '****************************************
        '*
        '*    EventStatusDate (datetime)
        '*    --------------------------
        '****************************************
        Dim EventStatusDate As DateValuePropertyInfo
        EventStatusDate = New DateValuePropertyInfo
        With EventStatusDate
            .Name = "EventStatusDate"
            .ColumnName = "EVENT_STATUS_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Event Status Date"
            .Description = "Event Status Date"

            .IsValueType = True
            ' Required but given no DefaultValue, so no value is supplied for it by the schema.
            ' AddedOn, further down, is the only date property here that has a default.
            .IsRequired = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(EventStatusDate)

        '****************************************
        '*
        '*    EventDescription (varchar)
        '*    --------------------------
        '****************************************
        Dim EventDescription As StringValuePropertyInfo
        EventDescription = New StringValuePropertyInfo
        With EventDescription
            .Name = "EventDescription"
            .ColumnName = "EVENT_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Event Description"
            .Description = "Event Description"

            .IsValueType = True
            ' EventDescription and AlternateDescription share a 1000-character limit and neither
            ' is marked required, so both may be left empty.
            .MaxLength = 1000

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "varchar"
        End With
        Schema.Add(EventDescription)

        '****************************************
        '*
        '*    AlternateDescription (varchar)
        '*    ------------------------------
        '****************************************
        Dim AlternateDescription As StringValuePropertyInfo
        AlternateDescription = New StringValuePropertyInfo
        With AlternateDescription
            .Name = "AlternateDescription"
            .ColumnName = "ALTERNATE_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Alternate Description"
            .Description = "Alternate Description"

            .IsValueType = True
            .MaxLength = 1000

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "varchar"
        End With
        Schema.Add(AlternateDescription)


        '****************************************
        '*
        '*    LocationMasterCustomerId (VARCHAR)
        '*    ----------------------------------
        '****************************************
        Dim LocationMasterCustomerId As StringValuePropertyInfo
        LocationMasterCustomerId = New StringValuePropertyInfo
        With LocationMasterCustomerId
            .Name = "LocationMasterCustomerId"
            .ColumnName = "LOCATION_MAST_CUST_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Location Master Customer Id"
            .Description = "Location Master Customer Id"

            .IsValueType = True
            ' The maximum length is read from App.ApplicationRuntimeParameters each time the
            ' schema is built instead of being fixed in code, so it follows the configured
            ' customer-id length. ChairMasterCustomerId uses the same rule.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            ' Upper-case capitalization and left padding with the "0" character, with an empty
            ' PaddingPrefix, are set together here. ChairMasterCustomerId below has the same
            ' settings.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(LocationMasterCustomerId)


        '****************************************
        '*
        '*    LocationSubCustomerId (int)
        '*    ---------------------------
        '****************************************
        Dim LocationSubCustomerId As IntegerValuePropertyInfo
        LocationSubCustomerId = New IntegerValuePropertyInfo
        With LocationSubCustomerId
            .Name = "LocationSubCustomerId"
            .ColumnName = "LOCATION_SUB_CUST_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Location Sub Customer Id"
            .Description = "Location Sub Customer Id"

            .IsValueType = True
            ' The sub-customer id defaults to 0 and is limited to -999 through 999.
            ' ChairSubCustomerId repeats this range, as does SortOrder further down.
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(LocationSubCustomerId)

        '****************************************
        '*
        '*    LocationName (varchar)
        '*    ----------------------
        '****************************************
        Dim LocationName As StringValuePropertyInfo
        LocationName = New StringValuePropertyInfo
        With LocationName
            .Name = "LocationName"
            .ColumnName = "LOCATION_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Location Name"
            .Description = "Location Name"

            .IsValueType = True
            .MaxLength = 50

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(LocationName)

        '****************************************
        '*
        '*    TbdStartDateFlag (bit)
        '*    ----------------------
        '****************************************
        Dim TbdStartDateFlag As BooleanValuePropertyInfo
        TbdStartDateFlag = New BooleanValuePropertyInfo
        With TbdStartDateFlag
            .Name = "TbdStartDateFlag"
            .ColumnName = "TBD_START_DATE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Tbd Start Date"
            .Description = "Tbd Start Date"

            .IsValueType = True
            ' Boolean flags in this schema default to False unless set otherwise.
            ' VolunteersEventFlag and ActiveFlag default to True instead, and RequiredEventFlag
            ' has no default.
            .DefaultValue = False



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(TbdStartDateFlag)

        '****************************************
        '*
        '*    StartDate (datetime)
        '*    --------------------
        '****************************************
        Dim StartDate As DateValuePropertyInfo
        StartDate = New DateValuePropertyInfo
        With StartDate
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Start Date"
            .Description = "Start Date"

            ' StartDate and EndDate are neither required nor given a default, so the schema places
            ' no constraint on them apart from their Date type.
            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(StartDate)

        '****************************************
        '*
        '*    EndDate (datetime)
        '*    ------------------
        '****************************************
        Dim EndDate As DateValuePropertyInfo
        EndDate = New DateValuePropertyInfo
        With EndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "End Date"
            .Description = "End Date"

            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(EndDate)

        '****************************************
        '*
        '*    ProjectNumber (varchar)
        '*    -----------------------
        '****************************************
        Dim ProjectNumber As StringValuePropertyInfo
        ProjectNumber = New StringValuePropertyInfo
        With ProjectNumber
            .Name = "ProjectNumber"
            .ColumnName = "PROJECT_NUMBER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Project Number"
            .Description = "Project Number"

            .IsValueType = True
            .MaxLength = 50

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(ProjectNumber)

        '****************************************
        '*
        '*    RegistrantCapacity (int)
        '*    ------------------------
        '****************************************
        Dim RegistrantCapacity As LongValuePropertyInfo
        ' The type is Long while TypeRef reads "int". The bounds of plus or minus 9,999,999,999
        ' are ten digits and fit comfortably within Long.
        RegistrantCapacity = New LongValuePropertyInfo
        With RegistrantCapacity
            .Name = "RegistrantCapacity"
            .ColumnName = "REGISTRANT_CAPACITY"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Registrant Capacity"
            .Description = "Registrant Capacity"

            .IsValueType = True
            .MinValue = -9999999999
            .MaxValue = 9999999999

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "int"
        End With
        Schema.Add(RegistrantCapacity)

        '****************************************
        '*
        '*    RequiresRegistrationFlag (bit)
        '*    ------------------------------
        '****************************************
        Dim RequiresRegistrationFlag As BooleanValuePropertyInfo
        RequiresRegistrationFlag = New BooleanValuePropertyInfo
        With RequiresRegistrationFlag
            .Name = "RequiresRegistrationFlag"
            .ColumnName = "REQUIRES_REGISTRATION_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Requires Registration"
            .Description = "Requires Registration"

            .IsValueType = True
            ' Like TbdStartDateFlag above, this flag uses the YES_NO TypeRef with a default of
            ' False.
            .DefaultValue = False



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(RequiresRegistrationFlag)

        '****************************************
        '*
        '*    RegistrationCutoffDate (datetime)
        '*    ---------------------------------
        '****************************************
        Dim RegistrationCutoffDate As DateValuePropertyInfo
        RegistrationCutoffDate = New DateValuePropertyInfo
        With RegistrationCutoffDate
            .Name = "RegistrationCutoffDate"
            .ColumnName = "REGISTRATION_CUTOFF_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Registration Cutoff Date"
            .Description = "Registration Cutoff Date"

            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(RegistrationCutoffDate)

        '****************************************
        '*
        '*    CheckInDate (datetime)
        '*    ----------------------
        '****************************************
        Dim CheckInDate As DateValuePropertyInfo
        CheckInDate = New DateValuePropertyInfo
        With CheckInDate
            .Name = "CheckInDate"
            .ColumnName = "CHECK_IN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Check In Date"
            .Description = "Check In Date"

            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(CheckInDate)

        '****************************************
        '*
        '*    Venue (varchar)
        '*    ---------------
        '****************************************
        Dim Venue As StringValuePropertyInfo
        Venue = New StringValuePropertyInfo
        With Venue
            .Name = "Venue"
            .ColumnName = "VENUE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Venue"
            .Description = "Venue"

            .IsValueType = True
            ' Venue is the only location text field with no Capitalization rule. City and State
            ' below each set one.
            .MaxLength = 50

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(Venue)

        '****************************************
        '*
        '*    City (varchar)
        '*    --------------
        '****************************************
        Dim City As StringValuePropertyInfo
        City = New StringValuePropertyInfo
        With City
            .Name = "City"
            .ColumnName = "CITY"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "City"
            .Description = "City"

            .IsValueType = True
            .MaxLength = 40
            ' City is limited to 40 characters and set to TitleCase, while State uses Uppercase
            ' with the same 40-character limit.
            .Capitalization = CapitalizationRuleEnum.TitleCase

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "ADDRESS_CITY"
        End With
        Schema.Add(City)

        '****************************************
        '*
        '*    State (varchar)
        '*    ---------------
        '****************************************
        Dim State As StringValuePropertyInfo
        State = New StringValuePropertyInfo
        With State
            .Name = "State"
            .ColumnName = "STATE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "State"
            .Description = "State"

            .IsValueType = True
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "STATE_CODE"
        End With
        Schema.Add(State)

        '****************************************
        '*
        '*    CountryCode (varchar)
        '*    ---------------------
        '****************************************
        Dim CountryCode As StringValuePropertyInfo
        CountryCode = New StringValuePropertyInfo
        With CountryCode
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Country"
            .Description = "Country"

            .IsValueType = True
            ' CountryCode allows at most 5 characters and is set to Uppercase.
            .MaxLength = 5
            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "COUNTRY_CODE"
        End With
        Schema.Add(CountryCode)

        '****************************************
        '*
        '*    Distance (numeric)
        '*    ------------------
        '****************************************
        Dim Distance As DecimalValuePropertyInfo
        Distance = New DecimalValuePropertyInfo
        With Distance
            .Name = "Distance"
            .ColumnName = "DISTANCE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Distance"
            .Description = "Distance"

            .IsValueType = True
            ' The Decimal bounds allow up to eight digits before the decimal point and four after,
            ' in either sign.
            .MinValue = -99999999.9999D
            .MaxValue = 99999999.9999D


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "numeric"
        End With
        Schema.Add(Distance)

        '****************************************
        '*
        '*    RequiredEventFlag (bit)
        '*    -----------------------
        '****************************************
        Dim RequiredEventFlag As BooleanValuePropertyInfo
        RequiredEventFlag = New BooleanValuePropertyInfo
        With RequiredEventFlag
            .Name = "RequiredEventFlag"
            .ColumnName = "REQUIRED_EVENT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Required Event"
            .Description = "Required Event"

            ' This is the only Boolean property here with neither a DefaultValue nor IsRequired,
            ' so the schema supplies no starting value for it.
            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(RequiredEventFlag)


        '****************************************
        '*
        '*    Comments (varchar)
        '*    ------------------
        '****************************************
        Dim Comments As StringValuePropertyInfo
        Comments = New StringValuePropertyInfo
        With Comments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "Comments"

            .IsValueType = True
            ' Comments and AuctionTypes share a 2000-character limit, twice that of the
            ' description fields.
            .MaxLength = 2000

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(Comments)


        '****************************************
        '*
        '*    SortOrder (int)
        '*    ---------------
        '****************************************
        Dim SortOrder As IntegerValuePropertyInfo
        SortOrder = New IntegerValuePropertyInfo
        With SortOrder
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sort Order"
            .Description = "Sort Order"

            .IsValueType = True
            ' SortOrder is required and bounded to -999 through 999, with no default, so a value
            ' has to be given for it.
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "SORT_ORDER"
        End With
        Schema.Add(SortOrder)

        '****************************************
        '*
        '*    VolunteersEventFlag (bit)
        '*    -------------------------
        '****************************************
        Dim VolunteersEventFlag As BooleanValuePropertyInfo
        VolunteersEventFlag = New BooleanValuePropertyInfo
        With VolunteersEventFlag
            .Name = "VolunteersEventFlag"
            .ColumnName = "VOLUNTEERS_EVENT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Volunteers Event"
            .Description = "Volunteers Event"

            .IsValueType = True
            ' Defaults to True, unlike most other flags in this schema.
            .DefaultValue = True



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(VolunteersEventFlag)

        '****************************************
        '*
        '*    AuctionTypes (varchar)
        '*    ----------------------
        '****************************************
        Dim AuctionTypes As StringValuePropertyInfo
        AuctionTypes = New StringValuePropertyInfo
        With AuctionTypes
            .Name = "AuctionTypes"
            .ColumnName = "AUCTION_TYPES"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Auction Types"
            .Description = "Auction Types"

            .IsValueType = True
            ' A plain varchar string of up to 2000 characters. Nothing in this schema splits it
            ' into separate values.
            .MaxLength = 2000

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "varchar"
        End With
        Schema.Add(AuctionTypes)

        '****************************************
        '*
        '*    TaxableFlag (bit)
        '*    -----------------
        '****************************************
        Dim TaxableFlag As BooleanValuePropertyInfo
        TaxableFlag = New BooleanValuePropertyInfo
        With TaxableFlag
            .Name = "TaxableFlag"
            .ColumnName = "TAXABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Taxable"
            .Description = "Taxable"

            .IsValueType = True
            ' TaxableFlag and SpecialTaxableFlag both default to False and neither is required.
            .DefaultValue = False



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(TaxableFlag)

        '****************************************
        '*
        '*    SpecialTaxableFlag (bit)
        '*    ------------------------
        '****************************************
        Dim SpecialTaxableFlag As BooleanValuePropertyInfo
        SpecialTaxableFlag = New BooleanValuePropertyInfo
        With SpecialTaxableFlag
            .Name = "SpecialTaxableFlag"
            .ColumnName = "SPECIAL_TAXABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Special Taxable"
            .Description = "Special Taxable"

            .IsValueType = True
            .DefaultValue = False



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(SpecialTaxableFlag)

        '****************************************
        '*
        '*    ChairMasterCustomerId (varchar)
        '*    -------------------------------
        '****************************************
        Dim ChairMasterCustomerId As StringValuePropertyInfo
        ChairMasterCustomerId = New StringValuePropertyInfo
        With ChairMasterCustomerId
            .Name = "ChairMasterCustomerId"
            .ColumnName = "CHAIR_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Chair Master Customer Id"
            .Description = "Chair Master Customer Id"

            .IsValueType = True
            ' The length again comes from the runtime customer-id setting, so both customer-id
            ' properties keep the same limit when it is changed.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(ChairMasterCustomerId)


        '****************************************
        '*
        '*    ChairSubCustomerId (int)
        '*    ------------------------
        '****************************************
        Dim ChairSubCustomerId As IntegerValuePropertyInfo
        ChairSubCustomerId = New IntegerValuePropertyInfo
        With ChairSubCustomerId
            .Name = "ChairSubCustomerId"
            .ColumnName = "CHAIR_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Chair Sub Customer Id"
            .Description = "Chair Sub Customer Id"

            .IsValueType = True
            ' Defaults to 0 within -999 through 999, in the same way as LocationSubCustomerId.
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(ChairSubCustomerId)

        '****************************************
        '*
        '*    PreviousFundRaisingEventMasterId (bigint)
        '*    -----------------------------------------
        '****************************************
        Dim PreviousFundRaisingEventMasterId As LongValuePropertyInfo
        PreviousFundRaisingEventMasterId = New LongValuePropertyInfo
        With PreviousFundRaisingEventMasterId
            .Name = "PreviousFundRaisingEventMasterId"
            .ColumnName = "PREVIOUS_FND_EVENT_MASTER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Previous Fund Raising Event Master Id"
            .Description = "Previous Fund Raising Event Master Id"

            .IsValueType = True
            ' Unlike FundRaisingEventMasterId, this property allows negative values and is limited
            ' to twelve digits, plus or minus 999,999,999,999. It is optional and uses the
            ' lower-case "bigint" TypeRef.
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "bigint"
        End With
        Schema.Add(PreviousFundRaisingEventMasterId)

        '****************************************
        '*
        '*    PreviousFundRaisingEventDetailId (bigint)
        '*    ----------------------------------------
        '****************************************
        Dim PreviousFundRaisingEventDetailId As LongValuePropertyInfo
        PreviousFundRaisingEventDetailId = New LongValuePropertyInfo
        With PreviousFundRaisingEventDetailId
            .Name = "PreviousFundRaisingEventDetailId"
            .ColumnName = "PREVIOUS_FND_EVENT_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Previous Fund Raising Event Detail Id"
            .Description = "Previous Fund Raising Event Detail Id"

            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "bigint"
        End With
        Schema.Add(PreviousFundRaisingEventDetailId)

        '****************************************
        '*
        '*    CapacityTotal (numeric)
        '*    -----------------------
        '****************************************
        Dim CapacityTotal As DecimalValuePropertyInfo
        CapacityTotal = New DecimalValuePropertyInfo
        With CapacityTotal
            .Name = "CapacityTotal"
            .ColumnName = "CAPACITY_TOTAL"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Capacity Total"
            .Description = "Capacity Total"

            .IsValueType = True
            ' CapacityTotal and CapacityOther both default to 0 and share ten-digit bounds of plus
            ' or minus 9,999,999,999. Their Decimal type still allows fractional values inside
            ' that range.
            .DefaultValue = 0
            .MinValue = -9999999999D
            .MaxValue = 9999999999D


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "numeric"
        End With
        Schema.Add(CapacityTotal)

        '****************************************
        '*
        '*    CapacityOther (numeric)
        '*    -----------------------
        '****************************************
        Dim CapacityOther As DecimalValuePropertyInfo
        CapacityOther = New DecimalValuePropertyInfo
        With CapacityOther
            .Name = "CapacityOther"
            .ColumnName = "CAPACITY_OTHER"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Capacity Other"
            .Description = "Capacity Other"

            .IsValueType = True
            .DefaultValue = 0
            .MinValue = -9999999999D
            .MaxValue = 9999999999D


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "numeric"
        End With
        Schema.Add(CapacityOther)

        '****************************************
        '*
        '*    ActiveFlag (bit)
        '*    ----------------
        '****************************************
        Dim ActiveFlag As BooleanValuePropertyInfo
        ActiveFlag = New BooleanValuePropertyInfo
        With ActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "Active"

            .IsValueType = True
            ' Defaults to True, so the schema's starting value for this flag is True, not False.
            .DefaultValue = True



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(ActiveFlag)


        '****************************************
        '*
        '*    NationalFlag (bit)
        '*    ------------------
        '****************************************
        Dim NationalFlag As BooleanValuePropertyInfo
        NationalFlag = New BooleanValuePropertyInfo
        With NationalFlag
            .Name = "NationalFlag"
            .ColumnName = "NATIONAL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "National"
            .Description = "National"

            .IsValueType = True
            ' Defaults to False, in the same way as TaxableFlag and SpecialTaxableFlag.
            .DefaultValue = False



            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "YES_NO"
        End With
        Schema.Add(NationalFlag)

        '****************************************
        '*
        '*    AddedBy (varchar)
        '*    -----------------
        '****************************************
        Dim AddedBy As StringValuePropertyInfo
        AddedBy = New StringValuePropertyInfo
        With AddedBy
            .Name = "AddedBy"
            ' The public name AddedBy maps to the column ADDOPER, so the property name and the
            ' column name differ here, as they also do for AddedOn, ChangedBy and ChangedOn.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"

            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedBy)

        '****************************************
        '*
        '*    AddedOn (datetime)
        '*    ------------------
        '****************************************
        Dim AddedOn As DateValuePropertyInfo
        AddedOn = New DateValuePropertyInfo
        With AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"

            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated when this line runs while the schema is being built,
            ' giving that day's date with a midnight time part, not a fresh value computed later.
            .DefaultValue = Date.Today.Date


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOn)

        '****************************************
        '*
        '*    ChangedBy (varchar)
        '*    -------------------
        '****************************************
        Dim ChangedBy As StringValuePropertyInfo
        ChangedBy = New StringValuePropertyInfo
        With ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"

            .IsValueType = True
            ' ChangedBy and ChangedOn are optional, while their AddedBy and AddedOn counterparts
            ' are required.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedBy)

        '****************************************
        '*
        '*    ChangedOn (datetime)
        '*    --------------------
        '****************************************
        Dim ChangedOn As DateValuePropertyInfo
        ChangedOn = New DateValuePropertyInfo
        With ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"

            ' No default and not required, so the schema supplies no value for this property.
            .IsValueType = True


            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOn)

        '****************************************
        '*
        '*    ConcurrencyId (bigint)
        '*    ----------------------
        '****************************************
        Dim ConcurrencyId As LongValuePropertyInfo
        ConcurrencyId = New LongValuePropertyInfo
        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"

            .IsValueType = True
            .IsRequired = True
            ' Required with a default of 0, so the property has a value from the start. It allows
            ' plus or minus twelve digits, like the Previous id properties.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyId)

        '****************************************
        '*
        '*    EventTypeCode (AppCode)
        '*    -----------------------
        '****************************************
        Dim EventTypeCode As CodePropertyInfo
        ' Code properties differ from the data properties above: their Type is AppCode,
        ' PropertyType is CodeProperty, and they are set up through Parameters instead of length
        ' or range limits.
        EventTypeCode = New CodePropertyInfo
        With EventTypeCode
            .Name = "EventTypeCode"
            .ColumnName = "EVENT_TYPE_CODE"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Event Type"
            .Description = "Event Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicAccess
            ' Every code property here carries two parameters: a "Type" that differs per property
            ' and the "Subsystem" value "FND". Only the Type value changes between these blocks.
            .Parameters.Add(New CodeParameter("Type", "EVENT_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(EventTypeCode)

        '****************************************
        '*
        '*    EventTypeSubcode (AppCode)
        '*    --------------------------
        '****************************************
        Dim EventTypeSubcode As CodePropertyInfo
        EventTypeSubcode = New CodePropertyInfo
        With EventTypeSubcode
            .Name = "EventTypeSubcode"
            .ColumnName = "EVENT_TYPE_SUBCODE"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Event Type Subcode"
            .Description = "Event Type Subcode"
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicAccess
            ' The subcode uses its own code type, EVENT_TYPE_SUBCODE, and, like EventTypeCode, it
            ' is required.
            .Parameters.Add(New CodeParameter("Type", "EVENT_TYPE_SUBCODE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(EventTypeSubcode)

        '****************************************
        '*
        '*    EventStatusCode (AppCode)
        '*    -------------------------
        '****************************************
        Dim EventStatusCode As CodePropertyInfo
        EventStatusCode = New CodePropertyInfo
        With EventStatusCode
            .Name = "EventStatusCode"
            .ColumnName = "EVENT_STATUS_CODE"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Event Status"
            .Description = "Event Status"
            ' EventTypeCode, EventTypeSubcode and EventStatusCode are the required code
            ' properties. The season, appeal and fiscal year codes that follow are optional.
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicAccess
            .Parameters.Add(New CodeParameter("Type", "EVENT_STATUS", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(EventStatusCode)

        '****************************************
        '*
        '*    EventSeasonCode (AppCode)
        '*    -------------------------
        '****************************************
        Dim EventSeasonCode As CodePropertyInfo
        EventSeasonCode = New CodePropertyInfo
        With EventSeasonCode
            .Name = "EventSeasonCode"
            .ColumnName = "EVENT_SEASON_CODE"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Event Season"
            .Description = "Event Season"

            ' Lacks the IsRequired line that the three code properties above have, so
            ' EventSeasonCode is optional.
            .AccessModifier = AccessModifiers.PublicAccess
            .Parameters.Add(New CodeParameter("Type", "EVENT_SEASON", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(EventSeasonCode)

        '****************************************
        '*
        '*    AppealCode (AppCode)
        '*    --------------------
        '****************************************
        Dim AppealCode As CodePropertyInfo
        AppealCode = New CodePropertyInfo
        With AppealCode
            .Name = "AppealCode"
            .ColumnName = "APPEAL_CODE"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Appeal"
            .Description = "Appeal"

            .AccessModifier = AccessModifiers.PublicAccess
            .Parameters.Add(New CodeParameter("Type", "EVENT_APPEAL", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(AppealCode)

        '****************************************
        '*
        '*    FiscalYearCode (AppCode)
        '*    ------------------------
        '****************************************
        Dim FiscalYearCode As CodePropertyInfo
        FiscalYearCode = New CodePropertyInfo
        With FiscalYearCode
            .Name = "FiscalYearCode"
            ' The column name is used exactly as written here, with its mixed-case spelling.
            .ColumnName = "FISCAL_YEAR_Code"

            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Fiscal Year"
            .Description = "Fiscal Year"

            .AccessModifier = AccessModifiers.PublicAccess
            .Parameters.Add(New CodeParameter("Type", "FND_FISCAL_YEAR", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        Schema.Add(FiscalYearCode)


        '****************************************
        '*
        '*    FundRaisingEventCompanyForecasts (FundRaisingEventCompanyForecastViewList)
        '*    ----------------------------------------------------------------------
        '****************************************
        Dim FundRaisingEventCompanyForecast As ListPropertyInfo
        ' List properties have no ColumnName. Instead, their Relationship links this item to a
        ' child collection by matching property values.
        FundRaisingEventCompanyForecast = New ListPropertyInfo
        With FundRaisingEventCompanyForecast
            .Name = "FundRaisingEventCompanyForecasts"
            ' Type and TargetCollectionInterface name the same collection interface. A change to
            ' one of them would need the same change to the other.
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastViewList)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Fund Raising Event Company Forecast List"
            .Description = "Fund Raising Event Company Forecast List"

            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Two RelationshipPair entries are added, so child forecasts are matched on both
            ' FundRaisingEventMasterId and FundRaisingEventDetailId.
            .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.Default))
            ' The relationship is set to RelationshipTypeEnum.Compositon, the same member used by
            ' FundEventTeamLinks.
            .Relationship.RelationshipType = RelationshipTypeEnum.Compositon
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        Schema.Add(FundRaisingEventCompanyForecast)


        '****************************************
        '*
        '*    FundEventTeamLinks (IFundRaisingEventTeamLinks View)
        '*    --------------------------------------------------------------------
        '****************************************
        Dim FundEventTeamLinksView As ListPropertyInfo
        FundEventTeamLinksView = New ListPropertyInfo
        With FundEventTeamLinksView
            .Name = "FundEventTeamLinks"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Fund Event Team Links"
            .Description = "Fund Event Team Links"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Team links are matched on FundRaisingEventDetailId alone, unlike the forecast list,
            ' which also matches on the master id.
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.Default))
            .Relationship.RelationshipType = RelationshipTypeEnum.Compositon
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        Schema.Add(FundEventTeamLinksView)

        '****************************************
        '*
        '*    EventWalkers (EventWalkers)
        '*    --------------------------------------------------------------------
        '****************************************
        Dim EventWalkers As ListPropertyInfo
        EventWalkers = New ListPropertyInfo
        With EventWalkers
            .Name = "EventWalkers"
            ' The public name is EventWalkers, but both the property type and the target
            ' collection interface are IFundRaisingEventRegistrants.
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Event Walkers"
            .Description = "Event  Walkers"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.Default))
            ' Of the three list properties, this is the only one that uses Association. The two
            ' above use Compositon.
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        Schema.Add(EventWalkers)

        ' The schema is registered only after every property has been added to it, so the Schemas
        ' collection receives the complete definition.
        Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Shared Shadows hides the base class's member of the same name, so a call made through this
    ''' list type returns the columns of the detail view items instead. No instance of the list is
    ''' needed.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim objItemType As Type
        ' The item type comes from App, in the same way as _ItemType in InitializeClass, but it is
        ' looked up again here because a shared function cannot read instance fields.
        objItemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView))


        'look for a custom implementation
        Dim objMI As System.Reflection.MethodInfo
        ' FlattenHierarchy together with Public and Static finds a public shared
        ' PropertyDescriptors method declared on the item type or inherited from one of its base
        ' classes. GetMethod raises AmbiguousMatchException if more than one overload of that name
        ' is found.
        objMI = objItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        ' When the item type has no such method, TypeDescriptor.GetProperties returns its ordinary
        ' property descriptors. Otherwise the method found is invoked with no target and no
        ' arguments, so it has to be shared and take no parameters.
        If objMI Is Nothing Then
            'return default
            Return System.ComponentModel.TypeDescriptor.GetProperties(objItemType)
        Else
            'call the implemented shared method to return a set of property descriptors
            'for this item type
            Return CType(objMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function
End Class

End Namespace

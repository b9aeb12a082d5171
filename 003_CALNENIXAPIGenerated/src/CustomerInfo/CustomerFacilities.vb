' Defines the list-side class for customer facility records: a typed collection that maps the
' CUS_FACILITY table and the related lists of each facility onto the shared business-object
' framework. InitializeClass records the list and item interfaces and resolves their concrete
' types, and InitializeSchema reads that state to build the column, key and relationship metadata.
' The typed members (Item, Add, AddNew, CreateNew, Remove) cast between ICustomerFacility and
' IBusinessObject around the base collection. Fill narrows the shared Filter to one facility's
' two-part key before loading. PropertyDescriptors gives binding code the item type's descriptors
' without needing an instance.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

''' <summary>
''' Marked serializable and bindable so the collection can be serialized and used as a data-binding
''' list source; every typed member routes through the base BusinessObjectCollection, which holds
''' the items and the Filter.
''' </summary>
<Serializable(),
ListBindable(True),
Bindable(True),
Description("A collection of CustomerFacility objects.")>
Public Class CustomerFacilities
    Inherits CALNENIX.API.Core. _
    BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerFacilities

    'Constructors
    Public Sub New()
        ' Passes straight to the base constructor; this class adds no state of its own, so naming,
        ' defaults and setup are left to the base and the overrides below.
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Passes the organization and organization-unit identifiers unchanged to the base, which
    ''' decides how they scope the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    
    ''' <summary>
    ''' Creates the list under a given name as a child of ParentObject; if that name is empty,
    ''' InitializeClass falls back to "CustomerFacilities".
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute; the runtime calls it when
    ''' restoring the object, and it defers all state recovery to the base.
    ''' </summary>
    Public Sub New (ByVal info As System.Runtime.Serialization.SerializationInfo, _
                    ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)

    End Sub

    ''' <summary>
    ''' Sets the naming and type state that later steps read: InitializeSchema uses
    ''' _ListInterface.FullName as the schema name, so that field must be set here before the schema
    ''' is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced; a name supplied through the Name/ParentObject
        ' constructor is kept as given.
        If Name.Length = 0 Then
            Name = "CustomerFacilities"
        End If

        ' Tags the collection with the CustomerInfo namespace value of the framework enumeration,
        ' alongside the four type fields set below.
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo

        ' The interface is fixed at compile time, while the concrete list type is looked up at run
        ' time through the application's interface-to-type registry, so the class that backs
        ' ICustomerFacilities can be swapped without changing this code.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilities)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        ' Same lookup for the item: _ItemType is the concrete class registered for
        ' ICustomerFacility, and the PropertyDescriptors function at the end resolves it the same
        ' way.
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacility)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Default property, so callers can write facilities(i); it hides the base indexer and returns
    ''' the item already cast to ICustomerFacility.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) _
    As ICustomerFacility Implements ICustomerFacilities.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with two items, indexes 0
            ' and 1 return objects, while -1 or 2 return Nothing, so callers must check the
            ' result.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(Me.Items(nIndex), ICustomerFacility)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the facility identified by the two key columns; FacilityMasterCustomer is a string and
    ''' FacilitySubCustomer an Int32, matching the key types in the schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill( _
    ByVal FacilityMasterCustomer As System.String, _
    ByVal FacilitySubCustomer As System.Int32)

        ' Reset comes first so criteria left from an earlier query do not stay in the shared
        ' Filter alongside the two key values added next.
        Filter.Reset()
        Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
        ' The filter stores values as strings, so the sub customer number is converted, e.g. 5
        ' becomes "5" and -12 becomes "-12".
        Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))

        ' Calls the inherited parameterless Fill overload after the filter is set; calling it
        ' before the two Add lines would run with whatever criteria the Filter held.
        Fill()

    End Sub

    ''' <summary>
    ''' Adds an existing facility through the base collection; the cast to IBusinessObject throws
    ''' InvalidCastException if the object does not implement that interface.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ICustomerFacility) As Integer _
    Implements ICustomerFacilities.Add

        MyBase.Add(CType(Item, IBusinessObject))
        ' Returns the index of the new entry as Count - 1 taken after the base add, e.g. a list of
        ' 3 items grows to 4 and returns 3; this relies on the base appending at the end.
        Add = Me.Count - 1

    End Function

    ''' <summary>
    ''' Returns the object created by the base AddNew, cast to the facility interface; the cast
    ''' throws if the base creates an object that does not implement ICustomerFacility.
    ''' </summary>
    Public Overloads Function AddNew() As ICustomerFacility _
    Implements ICustomerFacilities.AddNew

        Return CType(MyBase.AddNew, ICustomerFacility)

    End Function

    ''' <summary>
    ''' Creates a facility object through BaseCreateNew and marks it as new before handing it out.
    ''' </summary>
    Public Overloads Function CreateNew() As ICustomerFacility Implements ICustomerFacilities.CreateNew

        Dim aBusinessObject As IBusinessObject

        aBusinessObject = CType(MyBase.BaseCreateNew(), IBusinessObject)
        ' The flag is set before the object is returned, so callers always receive an object
        ' already marked as new.
        aBusinessObject.IsNewObjectFlag = True

        ' The cast back to ICustomerFacility throws InvalidCastException if the created object
        ' does not implement that interface.
        Return CType(aBusinessObject, ICustomerFacility)

    End Function

    ''' <summary>
    ''' Removes the given facility through the base collection after casting it to IBusinessObject.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICustomerFacility) Implements ICustomerFacilities.Remove

        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

    ''' <summary>
    ''' Defines a list object's schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
    
        ' Define a top level object schema.
        Dim Schema As ISchema
        Schema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface's full name, which needs _ListInterface to
        ' have been set by InitializeClass first; otherwise FullName is read from Nothing.
        Schema.Name = _ListInterface.FullName

        Schema.ItemCaption = "Customer Facility"

        ' Table-backed properties below each name a column in this table; the transient schedule
        ' properties near the end set no ColumnName.
        Schema.TableName = "CUS_FACILITY"

        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Each variable is reused: a fresh PropertyInfo object is created, configured in a With
        ' block and added to Schema before the variable is pointed at the next one.
        Dim aStringValuePropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
        Dim aBooleanValuePropertyInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
        Dim aDateValuePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
        Dim aLongValuePropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
        Dim aIntegerValuePropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim aListPropertyInfo As CALNENIX.API.Core.ListPropertyInfo
        Dim aCodePropertyInfo As CALNENIX.API.Core.CodePropertyInfo

        ' First half of the composite key: a required string that is read-only on update, so the
        ' facility's identity is fixed once it exists.
        aStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With aStringValuePropertyInfo
            .Name = "FacilityMasterCustomer"
            .ColumnName = "FACILITY_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Facility ID"
            .Description = "This value property displays the facility ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 and 2 (on FacilitySubCustomer) form the two-part key that Fill filters
            ' on and that every relationship below joins through.
            .KeyPosition = 1
            ' Length comes from the runtime parameter CustomerIDLength instead of a constant, so
            ' the facility ID follows the configured customer ID length; the contact ID below uses
            ' the same source.
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            ' Upper-casing and left padding with '0' are configured identically on the contact ID
            ' below, so facility and contact IDs share one format under the CUSTOMER_ID type
            ' reference.
            .Capitalization = Enumerations.CapitalizationRuleEnum.ForceUpperCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "CUSTOMER_ID"

            .IsAvailableforAdvancedSearch = True
        End With

        ' Add the property to the schema.
        Schema.Add(aStringValuePropertyInfo)

        ' Second half of the key, required and read-only on update like the first; an Int32 to
        ' match the Fill parameter.
        aIntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With aIntegerValuePropertyInfo
            .Name = "FacilitySubCustomer"
            .ColumnName = "FACILITY_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the facility sub customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            ' Allowed range is -999 to 999, the same bounds used for ContactSubCustomer.
            .MinValue = -999
            .MaxValue = 999
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "SUB_SEQUENCE"

            .IsAvailableforAdvancedSearch = True
        End With

        ' Add the property to the schema.
        Schema.Add(aIntegerValuePropertyInfo)

        ' Contact ID with the same format as the facility ID but with no IsRequired or KeyPosition
        ' set, so it is an ordinary column and not part of the identity.
        aStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With aStringValuePropertyInfo
            .Name = "ContactMasterCustomer"
            .ColumnName = "CONTACT_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Contact ID"
            .Description = "This value property displays the contact ID."
            .IsValueType = True
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.ForceUpperCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "CUSTOMER_ID"

            .IsAvailableforAdvancedSearch = True
        End With

        ' Add the property to the schema.
        Schema.Add(aStringValuePropertyInfo)

        ' Pairs with ContactMasterCustomer; together the two fields are the join values of the
        ' ContactInfo relationship further down.
        aIntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With aIntegerValuePropertyInfo
            .Name = "ContactSubCustomer"
            .ColumnName = "CONTACT_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the sub customer contact ID."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "SUB_SEQUENCE"

        End With

        ' Add the property to the schema.
        Schema.Add(aIntegerValuePropertyInfo)

        ' Required count with a default of 0, so a new record starts valid without the caller
        ' supplying a value; range is -99999 to 99999.
        aIntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With aIntegerValuePropertyInfo
            .Name = "ConferenceRooms"
            .ColumnName = "CONFERENCE_ROOMS"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Conference Rooms"
            .Description = "This value property displays the conference rooms."
            .IsValueType = True
            .IsRequired = True
            ' Default 0 lets the IsRequired rule be met by a newly created facility; HotelRooms
            ' below uses the same default and range.
            .DefaultValue = 0
            .MinValue = -99999
            .MaxValue = 99999
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "COUNT_SMALL"

        End With

        ' Add the property to the schema.
        Schema.Add(aIntegerValuePropertyInfo)

        aIntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With aIntegerValuePropertyInfo
            .Name = "HotelRooms"
            .ColumnName = "HOTEL_ROOMS"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Hotel Rooms"
            .Description = "This value property displays the hotel rooms."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999
            .MaxValue = 99999
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "COUNT_SMALL"

        End With

        ' Add the property to the schema.
        Schema.Add(aIntegerValuePropertyInfo)

        ' Audit fields: AddedBy is required while ChangedBy is not, and both user IDs are limited
        ' to 20 characters and forced to upper case.
        aStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With aStringValuePropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.ForceUpperCase
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "USER_ID"

        End With

        ' Add the property to the schema.
        Schema.Add(aStringValuePropertyInfo)

        ' Audit dates carry no default, range or required flag in this schema; only their columns
        ' and the datetime type reference are set.
        aDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "datetime"

        End With

        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo)

        aStringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With aStringValuePropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.ForceUpperCase
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "USER_ID"

        End With

        ' Add the property to the schema.
        Schema.Add(aStringValuePropertyInfo)

        aDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "datetime"

        End With

        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo)

        ' Concurrency value stored as Int64 with default 0 and a minimum of 0.
        aLongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With aLongValuePropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            ' The upper bound 999999999999 is about 10^12, far above the Int32 maximum of
            ' 2147483647, which is why this field uses Int64 and a LongValuePropertyInfo.
            .MaxValue = 999999999999
        
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "CONCURRENCY_ID"

        End With

        ' Add the property to the schema.
        Schema.Add(aLongValuePropertyInfo)

        ' Boolean defaulting to False and flagged for advanced search; RentalFacilityFlag below is
        ' configured the same way.
        aBooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With aBooleanValuePropertyInfo
            .Name = "InternalSchedulingFlag"
            .ColumnName = "INTERNAL_SCHEDULING_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Internal Scheduling"
            .Description = "This value property allows setting the InternalScheduling flag."
            .IsValueType = True
            .DefaultValue = False
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "YES_NO"

            .IsAvailableforAdvancedSearch = True
        End With

        ' Add the property to the schema.
        Schema.Add(aBooleanValuePropertyInfo)

        ' Availability window of the facility; begin and end dates each have a column, and no rule
        ' in this schema ties one to the other.
        aDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo
            .Name = "EffectiveBeginDate"
            .ColumnName = "EFFECTIVE_BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Available From"
            .Description = "This value property displays the Available From."
            .IsValueType = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "datetime"

        End With
        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo)

        aDateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo
            .Name = "EffectiveEndDate"
            .ColumnName = "EFFECTIVE_END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Available To"
            .Description = "This value property displays the Available To."
            .IsValueType = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "datetime"

        End With

        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo)

        ' Unlike the other two Boolean flags, ActiveFlag sets no DefaultValue and is not flagged
        ' for advanced search.
        aBooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With aBooleanValuePropertyInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Status"
            .Description = "This value property displays the current status."
            .IsValueType = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "YES_NO"

        End With
        ' Add the property to the schema.
        Schema.Add(aBooleanValuePropertyInfo)

        ' Boolean defaulting to False and flagged for advanced search; its description carries the
        ' meaning of the flag.
        aBooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With aBooleanValuePropertyInfo
            .Name = "RentalFacilityFlag"
            .ColumnName = "RENTAL_FACILITY_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Rental Facility"
            .Description = "Rental Facility Flag used to identify if the facility is used by Facility subsystem for renting out and also for distinguishing between meeting and facilites subsystem using them."
            .IsValueType = True
            .DefaultValue = False
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            .TypeRef = "YES_NO"

            .IsAvailableforAdvancedSearch = True
        End With

        ' Add the property to the schema.
        Schema.Add(aBooleanValuePropertyInfo)

        ' Code property typed as AppCode and required; its allowed values are selected by the two
        ' parameters added below.
        aCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
        With aCodePropertyInfo
            .Name = "FacilityTypeCode"
            .ColumnName = "FACILITY_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Facility Type"
            .Description = "This code property displays the Facility Type code."
            .IsRequired = True
       
            .AccessModifier = Enumerations.AccessModifiers.Public

            ' The two parameters select the code list by subsystem "CUS" and type "FACILITY_TYPE";
            ' changing either string points the property at a different code list.
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "FACILITY_TYPE", False))

            ' New facilities default to the "MEETING" code, which also satisfies IsRequired for an
            ' object created without a type.
            .DefaultValue = "MEETING"
        End With

        ' Add the property to the schema.
        Schema.Add(aCodePropertyInfo)

        ' First child list: each list property below is linked by Relationship pairs that map a
        ' field on the facility to a field on the target collection.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "FacilityProductFacilities"
            .Type = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilities)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays facility product facilities."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilities)
            .Relationship.MinOccurs = 0
            ' The child lists here leave both occurrence bounds at 0; ContactInfo and FacilityInfo
            ' set MaxOccurs 1 and MeetingRoomScheduleMasters sets MinOccurs 1.
            .Relationship.MaxOccurs = 0
            ' The two pairs join on the full composite key, same-named on both sides, so a
            ' facility's product facilities share its FacilityMasterCustomer and
            ' FacilitySubCustomer values.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Same key join as the previous list but typed as Aggregation instead of Composition; the
        ' exhibition locations and hotel room types lists below follow this pattern.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "MeetingFacilityRooms"
            .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list propety displays the meeting facility rooms."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "ExhibitionProductLocations"
            .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the product locations."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "HotelRoomTypes"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays hotel room types."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Hotel blocking masters join on the same key and, like the product facilities list, are
        ' typed as Composition.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "HotelBlockingMasters"
            .Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays hotel blocking masters."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Links to a single customer record (MaxOccurs 1) through the contact fields, not the
        ' facility fields, so it resolves the contact's customer entry.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "ContactInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "ContactInfo"
            .Description = "This list property displays contact information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Names differ across the join: ContactMasterCustomer maps to MasterCustomerId and
            ' ContactSubCustomer to SubCustomerId on the ICustomers side.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ContactMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ContactSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Same customer target as ContactInfo but joined through the facility key, so it returns
        ' the customer record of the facility itself.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "FacilityInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "FacilityInfo"
            .Description = "This list property displays the facility information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Address details join the facility key to MasterCustomerId and SubCustomerId like
        ' FacilityInfo, but without the one-record limit, since MaxOccurs stays 0 as in the other
        ' child lists.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "FacilityAddressDetail"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Facility Address Detail"
            .Description = "This list property displays the facility address details."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' Search view list joined on the same-named facility key fields and typed as Composition.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "CustomerFacilitySearchView"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Customer Facility Search View"
            .Description = "Customer Facility Search View to be used in search"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' The only list here with MinOccurs set to 1; it joins on the facility key and is typed as
        ' Aggregation.
        aListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        With aListPropertyInfo
            .Name = "MeetingRoomScheduleMasters"
            .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Meeting Room Schedule Masters"
            .Description = "This list property will return all schedules for this facility."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
            .Relationship.MinOccurs = 1
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aListPropertyInfo)

        ' From here on the properties set no ColumnName, so they are not mapped to CUS_FACILITY
        ' columns; this one is the start date its description names for loading schedule data in
        ' steps.
        Dim aDatePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
        aDatePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDatePropertyInfo
            .Name = "ScheduleStartDateFilter"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "ScheduleStartDateFilter"
            .Description = "Transient property to be used in Scheduler control so that data can be pulled in increments."
            .IsValueType = True

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aDatePropertyInfo)

        ' Paired with the next property to record the date range of schedule data already fetched;
        ' both use Date with no range or default.
        Dim aDateValuePropertyInfo2 As CALNENIX.API.Core.DateValuePropertyInfo
        aDateValuePropertyInfo2 = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo2
            .Name = "ScheduleDataFetchedFromDate"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Data Fetched From"
            .Description = ""
            .IsValueType = True

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo2)

        ' Upper end of the fetched schedule range, the counterpart of ScheduleDataFetchedFromDate.
        Dim aDateValuePropertyInfo3 As CALNENIX.API.Core.DateValuePropertyInfo
        aDateValuePropertyInfo3 = New CALNENIX.API.Core.DateValuePropertyInfo
        With aDateValuePropertyInfo3
            .Name = "ScheduleDataFetchedTillDate"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Data Fetched Till"
            .Description = ""
            .IsValueType = True

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aDateValuePropertyInfo3)

        ' Holds a List(Of String) through an ObjectValuePropertyInfo, with no column and no
        ' caption or description.
        Dim aObjectValuePropertyInfo As CALNENIX.API.Core.ObjectValuePropertyInfo
        aObjectValuePropertyInfo = New CALNENIX.API.Core.ObjectValuePropertyInfo
        With aObjectValuePropertyInfo
            .Name = "ScheduleRoomsList"
            .Type = GetType(List(Of String))
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = ""
            .Description = ""
            .IsValueType = True

            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        ' Add the property to the schema.
        Schema.Add(aObjectValuePropertyInfo)

        ' Add the item schema to the list object schema.
        Schemas.Add(Schema)

    End Sub 'InitializeSchema

    ''' <summary>
    ''' Summary of PropertyDescriptors.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    
        ' Shared, so binding code can get descriptors for the item type without an instance; it
        ' prefers a PropertyDescriptors function on the concrete class and falls back to standard
        ' reflection.
        Dim m As System.Reflection.MethodInfo
        Dim t As Type
        
        ' Resolves the concrete item class the same way InitializeClass resolves _ItemType, so
        ' both refer to the type registered for ICustomerFacility.
        t = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacility))    
        ' FlattenHierarchy with Static and Public also finds a public shared PropertyDescriptors
        ' function declared on a base class of the item type.
        m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
        System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        
        ' When the item type exposes no such function, TypeDescriptor.GetProperties builds the
        ' collection from the type's public properties.
        If m Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        Else
            ' Invoked with a Nothing target and no arguments because the method is shared and
            ' parameterless; the result is cast, which throws if it is not a
            ' PropertyDescriptorCollection.
            Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
        
    End Function

End Class

End Namespace

' Holds a typed collection of volunteer event business objects stored in the VOL_EVENT table,
' built on BusinessObjectCollection. The constructors only forward to the base. InitializeClass
' records the list and item interfaces and resolves their concrete API types through App, and
' InitializeSchema reads the list interface's name, so InitializeClass must have run first.
' InitializeSchema then describes every column, code lookup and related list of an event and
' registers that description in Schemas. Fill(id), Item, Add, AddNew, CreateNew and Remove wrap
' base members, adding a filter or a cast to IVolunteerEvent, while the shared PropertyDescriptors
' resolves the item type again to supply data-binding descriptors.
Option Explicit On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.VolunteerInfo

Namespace VolunteerInfo
  ''' <summary>
  ''' A collection of Volunteer Event objects
  ''' </summary>
  <Serializable(), Bindable(True), ListBindable(True), Description("A collection of Volunteer Event objects")> _
  Public Class VolunteerEvents
    Inherits BusinessObjectCollection
    Implements IVolunteerEvents

#Region " New "

    ''' <summary>
    ''' Creates a new instance of a collection of Volunteer Event objects
    ''' </summary>
    Public Sub New()
      ' Adds nothing to the base constructor; this class declares no fields of its own, so there
      ' is no other state to set up here.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of a collection of Volunteer Event objects
    ''' </summary>
    ''' <param name="OrgId">The organization id component of the new object's primary key</param>
    ''' <param name="OrgUnitId">The org. unit id component of the new object's primary key</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)
      ' Both ids are handed to the base unchanged; the schema below also declares OrganizationId
      ' and OrganizationUnitId as required, uppercase, 8-character columns.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance of a collection of Volunteer Event objects
    ''' </summary>
    ''' <param name="Name">The name of the collection</param>
    ''' <param name="ParentObject">The collection owner</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As IBusinessObject)
      ' A non-empty Name given here is kept, because InitializeClass only assigns
      ' "VolunteerEvents" when the name's length is zero.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserializes a collection of Volunteer Event objects
    ''' </summary>
    ''' <param name="info">The serialization info</param>
    ''' <param name="context">The stream context</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      ' This is the deserialization constructor that goes with the Serializable attribute; info
      ' and context pass straight to the base with no extra fields to restore.
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialization "

    ''' <summary>
    ''' Initializes the collection
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
      ' initialize the collection's object name
      If Me.Name.Length = 0 Then Me.Name = "VolunteerEvents"

      ' initialize the collection's main assembly
      Me.CALNENIXNamespace = NamespaceEnum.VolunteerInfo

      ' initialize the list type
      Me._ListInterface = GetType(CALNENIX.API.VolunteerInfo.IVolunteerEvents)
      ' App maps the interface to the concrete collection type. _ListInterface must be set before
      ' InitializeSchema runs, because that method reads its FullName for the schema name and
      ' would fail on an unset field.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

      ' initialize the object type
      Me._ItemInterface = GetType(CALNENIX.API.VolunteerInfo.IVolunteerEvent)
      ' The item interface goes through the same lookup. PropertyDescriptors repeats this lookup
      ' on its own because it is Shared and cannot read the instance field.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " Item "

    ''' <summary>
    ''' Gets a reference to a VolunteerEvent object
    ''' </summary>
    ''' <param name="nIndex">The position of the item reference to get</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.VolunteerInfo.IVolunteerEvent Implements CALNENIX.API.VolunteerInfo.IVolunteerEvents.Item
      Get
        ' Out-of-range positions yield Nothing rather than an exception; with three items, indexes
        ' 0 to 2 return items while -1 and 3 both return Nothing, so callers must test the result.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The base item is cast to IVolunteerEvent; CType raises InvalidCastException if a
          ' stored item does not implement that interface.
          Return CType(MyBase.Item(nIndex), CALNENIX.API.VolunteerInfo.IVolunteerEvent)
        Else
          ' Nothing here means only that the index was out of range, not that a slot holds an
          ' empty item.
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region "Fill"

    ''' <summary>
    '''  This procedure will fill a volunteer events collection with a single volunteer event.
    ''' </summary>
    ''' <param name="VolunteerEventId">Pass by value argument used to fill the volunteer information.</param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal VolunteerEventId As Long)
      ' Reset runs before the key is added, so the only criterion this method adds is the event
      ' id, whatever earlier fills had placed in the filter.
      Filter.Reset()
      ' The filter key is the property name from the schema (the KeyPosition 1 property), not its
      ' column name VOL_EVENT_ID.
      Filter.Add("VolunteerEventId", VolunteerEventId)
      ' Calls the parameterless base Fill, which works from the Filter prepared on the two lines
      ' above.
      Fill()
    End Sub

#End Region

#Region " Add "

    ''' <summary>
    ''' Adds an item to the collection
    ''' </summary>
    ''' <param name="Item"> </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Item As CALNENIX.API.VolunteerInfo.IVolunteerEvent) As Integer Implements CALNENIX.API.VolunteerInfo.IVolunteerEvents.Add
      ' No type check beyond the IVolunteerEvent parameter type; the item is passed to the base as
      ' is.
      MyBase.Add(Item)
      ' The index is worked out after the add as Count - 1, so it is the new item's position when
      ' the base appends at the end: with four items before the call, it returns 4.
      Return Count - 1
    End Function

#End Region

#Region " AddNew "

    ''' <summary>
    ''' Adds a new item to the collection
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Function AddNew() As CALNENIX.API.VolunteerInfo.IVolunteerEvent Implements CALNENIX.API.VolunteerInfo.IVolunteerEvents.AddNew
      ' Shadows hides the base AddNew so callers get the typed interface; the base result is
      ' returned by assigning it to the function name.
      AddNew = MyBase.AddNew()
    End Function

#End Region

#Region "CreateNew"

    ''' <summary>
    ''' Creates a new object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Function CreateNew() As CALNENIX.API.VolunteerInfo.IVolunteerEvent Implements CALNENIX.API.VolunteerInfo.IVolunteerEvents.CreateNew
      ' The object comes from the base factory typed as IBusinessObject, so IsNewObjectFlag can be
      ' set before narrowing to the event interface.
      Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
      ' This flag is set only on this path; AddNew above hands back whatever the base produced
      ' without touching it.
      NewObject.IsNewObjectFlag = True
      ' The cast raises InvalidCastException if the created object does not implement
      ' IVolunteerEvent.
      Return CType(NewObject, CALNENIX.API.VolunteerInfo.IVolunteerEvent)
    End Function

#End Region

#Region " Remove "

    ''' <summary>
    ''' Removes an item from the collection
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal Item As CALNENIX.API.VolunteerInfo.IVolunteerEvent) Implements CALNENIX.API.VolunteerInfo.IVolunteerEvents.Remove
      ' Forwards to the base with no membership check; how an item not in the list is handled is
      ' left to the base.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Initializes the collection's schema information
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()
      ' Holds the schema while it is filled in; Implementor below is the same object seen through
      ' its property-list interface.
      Dim Schema As ISchema
      Dim Implementor As IPropertyInfoList

      ' Pp1 is reused for three long properties (VolunteerQuantity, EventProductId,
      ' ConcurrencyId). This is safe because each use assigns a new object after the previous one
      ' has been added.
      Dim p1 As LongValuePropertyInfo
      Dim Pp1 As LongValuePropertyInfo
      Dim p2 As StringValuePropertyInfo
      Dim p3 As StringValuePropertyInfo
      Dim p4 As DateValuePropertyInfo
      Dim p5 As StringValuePropertyInfo
      Dim p6 As DateValuePropertyInfo
      Dim p7 As DateValuePropertyInfo
      Dim p8 As CodePropertyInfo
      Dim p9 As CodePropertyInfo
      Dim p10 As CodePropertyInfo
      Dim p11 As StringValuePropertyInfo
      Dim p12 As StringValuePropertyInfo
      Dim p13 As IntegerValuePropertyInfo
      Dim p14 As ListPropertyInfo
      Dim p15 As ListPropertyInfo
      Dim p17 As CodePropertyInfo
      Dim p18 As StringValuePropertyInfo
      Dim p19 As ListPropertyInfo
      Dim p20 As ListPropertyInfo
      Dim p21 As CodePropertyInfo
      Dim p22 As IntegerValuePropertyInfo
      Dim p24 As CodePropertyInfo
      Dim p25 As StringValuePropertyInfo
      Dim p26 As StringValuePropertyInfo
      Dim p27 As StringValuePropertyInfo
      Dim p29 As StringValuePropertyInfo
      Dim p30 As DateValuePropertyInfo
      Dim p31 As StringValuePropertyInfo
      Dim p32 As StringValuePropertyInfo
      Dim p33 As StringValuePropertyInfo
      Dim p34 As StringValuePropertyInfo
      Dim p35 As BooleanValuePropertyInfo
      Dim p36 As StringValuePropertyInfo
      Dim p38 As BooleanValuePropertyInfo

      ' Each call builds a fresh Schema and adds it to Schemas at the end, so calling this method
      ' twice registers two schemas.
      Schema = New Schema

      ' The schema is named after the list interface's full name, which is why InitializeClass
      ' must set _ListInterface before this runs.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Volunteer Event"
      ' Each ColumnName given below is a column of this table, while each Name is the property
      ' name that filters and relationships use.
      Schema.TableName = "VOL_EVENT"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " PropertyInfo "

      ' The properties are registered through this interface in the order of the Add calls that
      ' follow.
      Implementor = Schema

      '* VOL_EVENT_ID
      p1 = New LongValuePropertyInfo
      ' This is the only property given a KeyPosition, so the event id alone forms the key. It is
      ' auto-numbered, with the number generated up front.
      With p1
        .Name = "VolunteerEventId"
        .ColumnName = "VOL_EVENT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Volunteer Event Id"
        .Description = "This value property displays the volunteer event ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        ' The range of plus or minus 999,999,999,999 (twelve digits) is too large for Int32, which
        ' is why the property uses Int64.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "NUMERIC_ID"
      End With
      Implementor.Add(p1)

      '* ORG_ID
      p2 = New StringValuePropertyInfo
      ' The OrganizationId value is required and stored uppercase, up to 8 characters.
      With p2
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORG"
      End With
      Implementor.Add(p2)

      '* ORG_UNIT_ID
      p3 = New StringValuePropertyInfo
      ' This variable is reused later for AddedBy; the OrganizationUnitId object has already been
      ' added by then, so it is not overwritten.
      With p3
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORG"
      End With
      Implementor.Add(p3)

      '* EVENT_DESCR
      p29 = New StringValuePropertyInfo
      ' The description is required, up to 255 characters, and offered in advanced search.
      With p29
        .Name = "EventDescription"
        .ColumnName = "EVENT_DESCR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Description"
        .Description = "This value property displays the event's description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_MEDIUM"
        .IsAvailableforAdvancedSearch = True
      End With
      Implementor.Add(p29)

      '* EVENT_START_DATE
      p6 = New DateValuePropertyInfo
      ' The caption describes a search condition ("Starting On or After") rather than the field
      ' itself; the date is required and searchable.
      With p6
        .Name = "EventStartDate"
        .ColumnName = "EVENT_START_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Starting On or After"
        .Description = "This value property displays the event's start date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      Implementor.Add(p6)

      '* EVENT_END_DATE
      p7 = New DateValuePropertyInfo
      ' The end date is optional, and the schema sets no rule tying it to EventStartDate.
      With p7
        .Name = "EventEndDate"
        .ColumnName = "EVENT_END_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Event End Date"
        .Description = "This value property displays the event's end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      Implementor.Add(p7)

      '* PRIMARY_CONTACT_MAST_CUST
      p11 = New StringValuePropertyInfo
      ' MaxLength is read from the runtime customer ID length when the schema is built, with
      ' uppercase and left zero padding and an empty prefix configured.
      With p11
        .Name = "PrimaryContactMasterCustomer"
        .ColumnName = "PRIMARY_CONTACT_MAST_CUST"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Primary Contact Master Customer"
        .Description = "This value property displays the customer ID of the primary contact."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      Implementor.Add(p11)

      '* PRIMARY_CONTACT_SUB_CUST
      p22 = New IntegerValuePropertyInfo
      ' The sub customer number is an Int32 limited to plus or minus 999; together with the master
      ' customer it forms the pair that PrimaryContactInfo links on.
      With p22
        .Name = "PrimaryContactSubCustomer"
        .ColumnName = "PRIMARY_CONTACT_SUB_CUST"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Primary Contact Sub Customer"
        .Description = "This value property displays the subcustomer ID of the primary contact."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      Implementor.Add(p22)

      '* EVENT_LOCATION
      p26 = New StringValuePropertyInfo()
      ' The location is limited to 100 characters and searchable, while the street address that
      ' follows allows 255.
      With p26
        .Name = "EventLocation"
        .ColumnName = "EVENT_LOCATION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Location"
        .Description = "This value property displays the event's location."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_SHORT"
        .IsAvailableforAdvancedSearch = True
      End With
      Implementor.Add(p26)

      '* EVENT_LOCATION_ADDR
      p25 = New StringValuePropertyInfo
      With p25
        .Name = "EventLocationAddr"
        .ColumnName = "EVENT_LOCATION_ADDR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Address"
        .Description = "This value property displays the address of the event."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      Implementor.Add(p25)

      '* EVENT_CITY
      p5 = New StringValuePropertyInfo()
      ' The city is stored in proper case, up to 40 characters, and searchable.
      With p5
        .Name = "EventCity"
        .ColumnName = "EVENT_CITY"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "City"
        .Description = "This value property displays the city associated with the event."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ADDRESS_CITY"
        .IsAvailableforAdvancedSearch = True
      End With
      Implementor.Add(p5)

      '* EVENT_PURPOSE
      p27 = New StringValuePropertyInfo
      With p27
        .Name = "EventPurpose"
        .ColumnName = "EVENT_PURPOSE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Purpose"
        .Description = "This value property displays a description of the event's purpose."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_SHORT"
      End With
      Implementor.Add(p27)

      '* VOLUNTEER_QTY
      Pp1 = New LongValuePropertyInfo
      ' The quantity range of plus or minus 9,999,999,999 (ten digits) also exceeds Int32, so it
      ' uses Int64.
      With Pp1
        .Name = "VolunteerQuantity"
        .ColumnName = "VOLUNTEER_QTY"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Volunteer Quantity"
        .Description = "This value property displays the number of volunteers needed."
        .IsValueType = True
        .MinValue = -9999999999
        .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "QUANTITY"
      End With
      Implementor.Add(Pp1)

      '* EVENT_COMMITTEE_MAST_CUST
      p12 = New StringValuePropertyInfo
      ' The committee's customer pair uses the same length, padding and range rules as the primary
      ' contact pair above.
      With p12
        .Name = "EventCommitteeMasterCustomer"
        .ColumnName = "EVENT_COMMITTEE_MAST_CUST"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Event Committee Master Customer"
        .Description = "This value property displays the event committee's customer ID."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      Implementor.Add(p12)

      '* EVENT_COMMITTEE_SUB_CUST
      p13 = New IntegerValuePropertyInfo
      With p13
        .Name = "EventCommitteeSubCustomer"
        .ColumnName = "EVENT_COMMITTEE_SUB_CUST"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Event Committee Sub Customer"
        .Description = "This value property displays the event committee's subcustomer ID."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      Implementor.Add(p13)

      '* EVENT_PRODUCT_ID
      Pp1 = New LongValuePropertyInfo
      ' Pp1 now gets a new object for the product id, which uses the same twelve-digit range as
      ' the event id and is the field EventProductInfo links on.
      With Pp1
        .Name = "EventProductId"
        .ColumnName = "EVENT_PRODUCT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Product ID"
        .Description = "This value property displays the event product ID."
        .IsValueType = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "NUMERIC_ID"
      End With
      Implementor.Add(Pp1)

      '* EVENT_PARENT_PRODUCT
      p32 = New StringValuePropertyInfo
      ' The parent product and the product code below are free strings of up to 24 characters with
      ' no capitalization rule.
      With p32
        .Name = "EventParentProduct"
        .ColumnName = "EVENT_PARENT_PRODUCT"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Parent Product"
        .Description = "This value property displays the event's parent product."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "PRODUCT_CODE"
      End With
      Implementor.Add(p32)

      '* EVENT_PRODUCT_CODE
      p36 = New StringValuePropertyInfo
      With p36
        .Name = "EventProductCode"
        .ColumnName = "EVENT_PRODUCT_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Product Code"
        .Description = "This value property displays the event product code."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "PRODUCT_CODE"
      End With
      Implementor.Add(p36)

      '* PUBLISH_TO_WEB_FLAG
      p38 = New BooleanValuePropertyInfo
      ' The web publish flag and the calendar flag below both default to True, so a new event is
      ' on unless it is changed.
      With p38
        .Name = "PublishToWebFlag"
        .ColumnName = "PUBLISH_TO_WEB_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Publish To Web"
        .Description = "This value property allows for the setting of the Publish To Web flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      Implementor.Add(p38)

      '* INCLUDE_IN_CALENDAR_FLAG
      p35 = New BooleanValuePropertyInfo
      With p35
        .Name = "IncludeInCalendarFlag"
        .ColumnName = "INCLUDE_IN_CALENDAR_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Include In Calendar"
        .Description = "This value property allows for the setting of the Include In Calendar flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      Implementor.Add(p35)

      '* COMMENTS
      p18 = New StringValuePropertyInfo
      With p18
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      Implementor.Add(p18)

      '* ADDOPER
      p3 = New StringValuePropertyInfo
      ' p3 is reassigned for the creator's user id, which is required, uppercase and up to 20
      ' characters.
      With p3
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      Implementor.Add(p3)

      '* ADDDATE
      p4 = New DateValuePropertyInfo
      With p4
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        ' The default is computed once, when this method runs, as the date at that moment; later
        ' records get that stored date, not the date they are made.
        .DefaultValue = System.DateTime.Today.Date
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      Implementor.Add(p4)

      '* MODOPER
      p2 = New StringValuePropertyInfo
      ' p2 is reused for the last modifier, which is optional, unlike AddedBy.
      With p2
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      Implementor.Add(p2)

      '* MODDATE
      p30 = New DateValuePropertyInfo
      With p30
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      Implementor.Add(p30)


      '* CONCURRENCY_ID
      Pp1 = New LongValuePropertyInfo
      With Pp1
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' The concurrency id is required and starts at 0.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      Implementor.Add(Pp1)

      '* EVENT_CODE
      p31 = New StringValuePropertyInfo
      With p31
        .Name = "EventCode"
        .ColumnName = "EVENT_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Event Code"
        .Description = "This value property displays the event code."
        .IsValueType = True
        .IsRequired = True
        ' The code cannot be changed on update, only set when the record is created. Together with
        ' EventSubcode, it is also a relationship field of VolEventJobs below.
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CODE_CODE"
      End With
      Implementor.Add(p31)

      '* EVENT_SUBCODE
      p33 = New StringValuePropertyInfo
      With p33
        .Name = "EventSubcode"
        .ColumnName = "EVENT_SUBCODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Event Subcode"
        .Description = "This value property displays the event subcode."
        .IsValueType = True
        ' The subcode is optional but shares the read-only-on-update rule; it is searchable.
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CODE_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      Implementor.Add(p33)

      '* ABS_CALL_CODE
      p34 = New StringValuePropertyInfo
      With p34
        .Name = "AbstractCallCode"
        .ColumnName = "ABS_CALL_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Abstract Call Code"
        .Description = "Abstract Call Code"
        .IsValueType = True
        ' The abstract call code follows the same read-only-on-update rule and limits as the event
        ' code, but is not required.
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CODE_CODE"
      End With
      Implementor.Add(p34)

      '* DEPARTMENT_CODE
      p8 = New CodePropertyInfo
      With p8
        .Name = "DepartmentCode"
        .ColumnName = "DEPARTMENT_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Department"
        .Description = "This code property displays the Department code."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWrite
        ' The Type and Subsystem parameters, with literal values, choose the set of department
        ' codes offered.
        .Parameters.Add(New CodeParameter("Type", "DEPARTMENT", False))
        .Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
      End With
      Implementor.Add(p8)

      '* EVENT_STATUS_CODE
      p10 = New CodePropertyInfo
      With p10
        .Name = "EventStatusCode"
        .ColumnName = "EVENT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Event Status"
        .Description = "This code property displays the Event Status code."
        ' The status code is required and searchable; it is drawn from the EVENT_STATUS codes of
        ' the VOL subsystem.
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWrite
        .Parameters.Add(New CodeParameter("Type", "EVENT_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
      End With
      Implementor.Add(p10)

      '* EVENT_CATEGORY_CODE
      p9 = New CodePropertyInfo
      With p9
        .Name = "EventCategoryCode"
        .ColumnName = "EVENT_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Event Category"
        .Description = "This code property displays the Event Category code."
        ' The category code is required and searchable; it is drawn from the EVENT_CATEGORY codes
        ' of the VOL subsystem.
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWrite
        .Parameters.Add(New CodeParameter("Type", "EVENT_CATEGORY", False))
        .Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
      End With
      Implementor.Add(p9)

      '* EVENT_CREATION_SOURCE_CODE
      p17 = New CodePropertyInfo
      With p17
        .Name = "EventCreationSourceCode"
        .ColumnName = "EVENT_CREATION_SOURCE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Event Source"
        .Description = "This code property displays the Event Creation Source code."
        .AccessModifier = AccessModifiers.ReadWrite
        ' Only a Type parameter is given here, with no Subsystem, unlike the three codes above.
        .Parameters.Add(New CodeParameter("Type", "EVENT_CREATION_SOURCE", False))
      End With
      Implementor.Add(p17)

      '* EVENT_COUNTRY_CODE
      p21 = New CodePropertyInfo
      With p21
        .Name = "EventCountryCode"
        .ColumnName = "EVENT_COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        ' The country code uses the CountryCode type with no parameters.
        .Type = GetType(CountryCode)
        .Caption = "Event Country Code"
        .Description = "This code property displays the Event Country code."
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      Implementor.Add(p21)

      '* EVENT_STATE_CODE
      p24 = New CodePropertyInfo
      With p24
        .Name = "EventStateCode"
        .ColumnName = "EVENT_STATE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(StateCode)
        .Caption = "Event State"
        .Description = "This code property displays the Event State code."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWrite

        ' Unlike the earlier code parameters (literal values, False), this one passes True and
        ' names EVENT_COUNTRY_CODE, the column of the country property just above, so the state
        ' code list is linked to that field.
        .Parameters.Add(New CodeParameter("COUNTRY_CODE", "EVENT_COUNTRY_CODE", True))
      End With
      Implementor.Add(p24)

      'PRIMARY_CONTACT_MAST_CUST, PRIMARY_CONTACT_SUB_CUST
      p14 = New ListPropertyInfo
      ' Looks up at most one customer (MinOccurs 0, MaxOccurs 1). The pairs send
      ' PrimaryContactMasterCustomer and PrimaryContactSubCustomer to MasterCustomerId and
      ' SubCustomerId as search values only.
      With p14
        .Name = "PrimaryContactInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.DataList
        .Caption = "PrimaryContactInfo"
        .Description = "This list property displays information about the primary contact."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("PrimaryContactMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.SetSearchValues))
        .Relationship.Add(New RelationshipPair("PrimaryContactSubCustomer", "SubCustomerId", True, ValuePropogationFlags.SetSearchValues))
        .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      Implementor.Add(p14)

      '* EVENT_COMMITTEE_MAST_CUST, EVENT_COMMITTEE_SUB_CUST
      p15 = New ListPropertyInfo
      ' This lookup has the same shape as the one above, using the committee's customer pair.
      With p15
        .Name = "EventCommitteeInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.DataList
        .Caption = "EventCommitteeInfo"
        .Description = "This list property displays information about the even committee."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("EventCommitteeMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.SetSearchValues))
        .Relationship.Add(New RelationshipPair("EventCommitteeSubCustomer", "SubCustomerId", True, ValuePropogationFlags.SetSearchValues))
        .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      Implementor.Add(p15)

      '* VOLUNTEER_EVENT_ID, EVENT_CODE, EVENT_SUBCODE
      p19 = New ListPropertyInfo
      ' The jobs are a PartOf relationship, not a lookup, and MaxOccurs is 0 rather than 1. Each
      ' pair combines filter and search propagation with a bitwise Or, and only the event id pair
      ' passes True.
      With p19
        .Name = "VolEventJobs"
        .Type = GetType(IVolunteerEventJobs)
        .PropertyType = PropertyTypeEnum.DataList
        .Caption = "VolEventJobs"
        .Description = "This list property displays the volunteer event's jobs."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IVolunteerEventJobs)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("VolunteerEventId", "VolunteerEventId", True, ValuePropogationFlags.SetFilterValues Or ValuePropogationFlags.SetSearchValues))
        .Relationship.Add(New RelationshipPair("EventCode", "EventCode", False, ValuePropogationFlags.SetFilterValues Or ValuePropogationFlags.SetSearchValues))
        .Relationship.Add(New RelationshipPair("EventSubcode", "EventSubcode", False, ValuePropogationFlags.SetFilterValues Or ValuePropogationFlags.SetSearchValues))
        .Relationship.RelationshipType = RelationshipTypeEnum.PartOf
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      Implementor.Add(p19)

      '* EVENT_PRODUCT_ID
      p20 = New ListPropertyInfo
      ' Looks up at most one product, matching EventProductId to the product's ProductId as a
      ' search value.
      With p20
        .Name = "EventProductInfo"
        .Type = GetType(IProduct)
        .PropertyType = PropertyTypeEnum.DataList
        .Caption = "Event Product Info"
        .Description = "This list property displays information about the event product."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("EventProductId", "ProductId", True, ValuePropogationFlags.SetSearchValues))
        .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      Implementor.Add(p20)


#End Region

      ' The schema is registered only after all properties are added.
      Schemas.Add(Schema)

    End Sub

#End Region

    ''' <summary>
    ''' Returns a list of property descriptors for use with data binding
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' This method is Shared, so it resolves the item type itself instead of reading _ItemType.
      Dim t As Type
      Dim m As MethodInfo

      t = App.GetAPITypeForInterface(GetType(CALNENIX.API.VolunteerInfo.IVolunteerEvent))
      ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors inherited from a
      ' base type. GetMethod raises AmbiguousMatchException if more than one overload has that
      ' name.
      m = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      If (Not m Is Nothing) Then
        ' The method is invoked with no instance and no arguments, so it must be static and take
        ' no parameters; the result is cast to PropertyDescriptorCollection.
        Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      Else
        ' When the item type has no such method, standard TypeDescriptor reflection over the
        ' type's properties is used instead.
        Return TypeDescriptor.GetProperties(t)
      End If

    End Function



  End Class

End Namespace

' Holds a bindable, serializable list of meeting room schedule master records on top of the core
' business-object collection. InitializeClass fixes the list and item interfaces and asks
' Global.App which concrete types are registered for them. InitializeSchema, which builds
' Schema.Name from the _ListInterface set there, describes the MTG_ROOM_SCHEDULE_MASTER table: its
' columns, three code lookups, relationship lists to customers, products, rooms, capacities,
' orders and services, and a run of properties with no column. Typed wrappers over the base
' collection read items by index and add, create or remove them, and Fill(Id) narrows the base
' Filter to one key before calling the base Fill. A Shared PropertyDescriptors method finds the
' registered item type by reflection and returns its descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations

Namespace MeetingInfo

    ''' <summary>
    ''' A collection of MeetingRoomScheduleMaster objects.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    <ComponentModel.Description("A collection of MeetingRoomScheduleMaster objects.")> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    Public Class MeetingRoomScheduleMasters
        Inherits Core.BusinessObjectCollection
        Implements IMeetingRoomScheduleMasters

#Region " OPTIONAL CODE - INTERFACES IMPLEMENTED "
#End Region

#Region " OPTIONAL CODE - EVENT SINK DECLARATIONS "
#End Region

#Region " PRIVATE MEMBER VARS "
#End Region

#Region " PROTECTED MEMBER VARS "

        ''' <summary>
        ''' The setter of RoomReservationDescriptionList stores the reference it is given, so the
        ''' collection and the caller share one Hashtable. Nothing is accepted and is returned as
        ''' is.
        ''' </summary>
        Friend _RoomReservationDescriptionList As Hashtable
        ''' <summary>
        ''' ProductInfoList works the same way: the caller and the collection share the DataTable
        ''' reference, and Nothing is accepted.
        ''' </summary>
        Friend _ProductInfoList As DataTable

#End Region

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' With no arguments the base collection does all the setup. InitializeClass and
        ''' InitializeSchema are overrides, so if the base constructor calls them, this class's
        ''' versions run, because overridden methods dispatch on the runtime type even during
        ''' construction.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' OrgId and OrgUnitId go to the base unchanged and are not checked here. The schema
        ''' separately declares OrganizationId and OrganizationUnitId, mapped to ORG_ID and
        ''' ORG_UNIT_ID, and this constructor does not write those properties itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Name and ParentObject go to the base. If the base has already given Name a non-empty
        ''' value by the time InitializeClass runs, that value is kept; otherwise the collection is
        ''' named MeetingRoomScheduleMasters. ParentObject is typed only as IBusinessObject, so as
        ''' far as this signature goes, any business object can own the collection.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The .NET runtime calls this signature when it deserializes a type that implements
        ''' ISerializable. The stored state is passed on to the base collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The serializer finds this constructor by its parameter types, not by its access
            ' level. It reads nothing from info itself, so restoring the stored state is left to
            ' the base constructor.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " LOAD PROPERTIES (and DataTypes) "

        ''' <summary>
        ''' InitializeClass fixes the collection's identity: a default name, the namespace enum, and
        ''' the four interface and type fields. The interfaces are fixed to the MeetingInfo pair,
        ''' while the concrete types come from the registry. For example, if Global.App maps
        ''' IMeetingRoomScheduleMaster to a class derived from the generated item, _ItemType holds
        ''' that derived class and not the generated one.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The name is set only when empty, so a name already assigned is kept.
            If Me.Name.Length = 0 Then Me.Name = "MeetingRoomScheduleMasters"
            ' NamespaceEnum.MeetingInfo matches the MeetingInfo namespace this class is declared
            ' in.
            CALNENIXNamespace = NamespaceEnum.MeetingInfo
            ' This must be assigned before the registry lookup below, which uses it as the key,
            ' and before InitializeSchema builds Schema.Name from its FullName. The value is the
            ' interface, not this class, so Schema.Name stays the same whichever concrete list
            ' type is registered.
            _ListInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleMasters)
            ' The list and item types are resolved through Global.App from the interfaces rather
            ' than fixed to this class. Whatever type is registered for each interface is what
            ' ends up in _ListType and _ItemType.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is set apart from the list interface. PropertyDescriptors does
            ' its own lookup on the same interface instead of reading _ItemType, so both paths
            ' depend on the single registry entry for IMeetingRoomScheduleMaster.
            _ItemInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleMaster)
            ' Whatever GetAPITypeForInterface returns is stored as is. Neither _ListType nor
            ' _ItemType is compared with Nothing in this class.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " DEFAULT PUBLIC PROPERTY FOR COLLECTION "

        ''' <summary>
        ''' Default lets callers write schedules(0) in place of schedules.Item(0). The index is
        ''' zero-based and is checked against Me.Items.Count before the base indexer is reached.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingRoomScheduleMaster Implements IMeetingRoomScheduleMasters.Item
            Get
                ' Out-of-range indexes, including negative ones, return Nothing instead of
                ' throwing, so callers must check for Nothing. With 3 items, indexes 0 to 2 return
                ' items, while 3 or -1 return Nothing. And evaluates both comparisons, which does
                ' no harm here because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base indexer's result is returned typed as IMeetingRoomScheduleMaster.
                    ' An element that does not implement that interface would fail the conversion
                    ' with InvalidCastException; it would not come back as Nothing.
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region " FILL BY VARIOUS "

        ''' <summary>
        ''' The method is Overridable, so a derived type can change how one reservation is loaded.
        ''' The Long argument is not range-checked here, and 0 or a negative value goes into the
        ''' filter as given.
        ''' </summary>
        Public Overridable Overloads Sub Fill(MeetingRoomScheduleMasterId As Long)
            ' Reset clears criteria left from any earlier fill, so only the key added below limits
            ' the result.
            Me.Filter.Reset()
            ' MeetingRoomScheduleMasterId is the schema's only key column, so this fills by key.
            Filter.Add("MeetingRoomScheduleMasterId", MeetingRoomScheduleMasterId)
            ' The parameterless base Fill runs only after the filter holds the single key, so this
            ' overload contributes nothing but criteria. How zero or several matching rows are
            ' handled is decided by the base Fill.
            Me.Fill()
        End Sub

#End Region

#Region " ADD - New - Remove BY TYPED ITEM "

        ''' <summary>
        ''' Only arguments typed as IMeetingRoomScheduleMaster reach this overload. Nothing is not
        ''' rejected here; what happens to it is up to the base Add.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IMeetingRoomScheduleMaster) As Integer
            ' Any value the base Add returns is discarded. The index is recomputed from Count
            ' afterwards, and it names the new item's position only when the base appends the item
            ' at the end and raises Count by one.
            MyBase.Add(Item)
            ' The returned value is the position of the last item after the add. With 3 items
            ' before the call it returns 3.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' The base AddNew creates the object, and the result is returned typed as the item
        ''' interface. An object that does not implement IMeetingRoomScheduleMaster would fail that
        ''' conversion with InvalidCastException.
        ''' </summary>
        Public Overloads Function AddNew() As IMeetingRoomScheduleMaster
            Return MyBase.AddNew()
        End Function

        Public Overloads Function CreateNew() As IMeetingRoomScheduleMaster
            ' Unlike AddNew, CreateNew goes through BaseCreateNew and then marks the object as new
            ' itself.
            Dim item As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set after BaseCreateNew returns, so the caller gets an item marked as
            ' new even if it came back with the flag False.
            item.IsNewObjectFlag = True
            ' item is held as IBusinessObject and converted to IMeetingRoomScheduleMaster on
            ' return. If BaseCreateNew produced an object without that interface, the conversion
            ' throws InvalidCastException.
            Return item
        End Function

        ''' <summary>
        ''' The typed parameter only narrows what callers can pass; matching and removal are done by
        ''' the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IMeetingRoomScheduleMaster)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " PROPERTY ACCESS METHODS "

        ''' <summary>
        ''' The property is Overridable and bound to the interface member, so a call through
        ''' IMeetingRoomScheduleMasters reaches an override when one exists. No member of this class
        ''' assigns the backing field, so Get returns Nothing until a caller sets a table.
        ''' </summary>
        Public Overridable Property RoomReservationDescriptionList As Hashtable Implements IMeetingRoomScheduleMasters.RoomReservationDescriptionList
            Get
                Return _RoomReservationDescriptionList
            End Get
            Set(value As Hashtable)
                _RoomReservationDescriptionList = value
            End Set
        End Property

        ''' <summary>
        ''' The shape matches RoomReservationDescriptionList. The getter returns the stored
        ''' DataTable, which is Nothing until something is set, and setting Nothing clears it.
        ''' </summary>
        Public Overridable Property ProductInfoList As DataTable Implements IMeetingRoomScheduleMasters.ProductInfoList
            Get
                Return _ProductInfoList
            End Get
            Set(value As DataTable)
                _ProductInfoList = value
            End Set
        End Property

#End Region

#Region " ADDITIONAL FILL METHODS - CUSTOM CRITERIA "

#End Region

#Region " OPTIONAL CODE FOR ADVANCE SEARCHES "
#End Region

#Region " OPTIONAL CODE FOR CORRECTLY HANDLING SEARCH VALIDATION OVERRIDES "
#End Region

#Region " METHODS - ALL PUBLIC FUNCTIONS MUST BE DECLARED IN THE INTERFACE "
        Public Overridable Function ValidateRoomConflicts() As Boolean Implements IMeetingRoomScheduleMasters.ValidateRoomConflicts
            ' This always throws NotImplementedException. Because the method is Overridable,
            ' ValidateRoomConflicts only works through a type that overrides it.
            Throw New NotImplementedException(" ValidateRoomConflicts is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region " SCHEMA DEFINITION "

        ''' <summary>
        ''' InitializeSchema builds one Schema and adds property definitions in a fixed order: table
        ''' columns, the three code lookups, the relationship lists, then properties with no column.
        ''' Each block creates an info object, fills it in a With block and passes it to Schema.Add,
        ''' and the finished schema then goes into Schemas. Relationship pairs and lookup parameters
        ''' refer to earlier properties by their Name strings, so a Name changed in one block must
        ''' also change wherever that string is repeated.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema
            Schema = New Core.Schema
            ' Schema.Name is read from _ListInterface, which InitializeClass sets; if
            ' _ListInterface is still Nothing when this runs, reading FullName throws a
            ' NullReferenceException.
            Schema.Name = _ListInterface.FullName
            ' ItemCaption names a single record in display text. The collection's own name comes
            ' from InitializeClass instead.
            Schema.ItemCaption = "Meeting Room Schedule Master"
            ' MTG_ROOM_SCHEDULE_MASTER is the table that each ColumnName below belongs to. The
            ' relationship lists and the trailing properties set no ColumnName, so they map to no
            ' column of it.
            Schema.TableName = "MTG_ROOM_SCHEDULE_MASTER"
            ' DatabaseObjectTypeEnum.Table marks MTG_ROOM_SCHEDULE_MASTER as a table and not some
            ' other kind of database object.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Each column block sets Name, the property name, and ColumnName, the table column;
            ' here FacilityMasterCustomer maps to FACILITY_MAST_CUST. The lookups and relationship
            ' pairs below refer to the Name string, while ColumnName ties the property to the
            ' table, so renaming one side does not rename the other.
            Dim FacilityMasterCustomer As StringValuePropertyInfo = New StringValuePropertyInfo
            With FacilityMasterCustomer
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                ' PropertyType is DataElement for the columns and for the properties with no
                ' column. It is Lookup only for the three code properties and Object only for the
                ' relationship lists.
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                ' IsValueType is True for every property except the relationship lists, including
                ' String properties and the object-typed CostInfo, so it does not follow the .NET
                ' split between value and reference types.
                .IsValueType = True
                .IsRequired = True
                ' The facility owner ID can be set on insert but not changed on an existing
                ' reservation. The FacilityRoomID and ConfigurationCode lookups take it as a
                ' parameter.
                .IsReadOnly.OnUpdate = True
                ' The limit follows the runtime CustomerIDLength parameter and is read when the
                ' schema is built. For example, with a length of 8, left padding with "0" and an
                ' empty prefix turns "123" into "00000123".
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                ' UpperCase is declared on each customer ID string: facility, bill, ship and
                ' primary contact.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                ' Every property in this schema is declared with AccessModifiers.Private,
                ' including the relationships and the properties with no column.
                .AccessModifier = AccessModifiers.Private
                ' CUSTOMER_ID is also the TypeRef of BillMasterCustomerId,
                ' PrimaryContactCustomerID and ShipMasterCustomerId, which repeat the same length,
                ' casing and padding settings.
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(FacilityMasterCustomer)

            ' FacilitySubCustomer pairs with FacilityMasterCustomer. Together they are passed to
            ' the FacilityRoomID and ConfigurationCode lookups, and FacilityInfo joins them to
            ' MasterCustomerId and SubCustomerId.
            Dim FacilitySubCustomer As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With FacilitySubCustomer
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                ' The range is 0 to 999, and like FacilityMasterCustomer this value is fixed once
                ' the record exists.
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(FacilitySubCustomer)
            ' StartDate property
            Dim StartDate As DateValuePropertyInfo = New DateValuePropertyInfo
            ' StartDate and EndDate are required DateTime columns, and FacilityScheduleDetails
            ' also matches both by name. EffectiveStartDate and EffectiveEndDate near the end
            ' share the type but map to no column.
            With StartDate
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Begin Date"
                .Description = "This value property displays the start date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(StartDate)

            ' EndDate property

            Dim EndDate As DateValuePropertyInfo = New DateValuePropertyInfo
            With EndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(EndDate)
            ' ProductId property

            Dim ProductId As LongValuePropertyInfo = New LongValuePropertyInfo
            ' ProductId takes part in three relationships: ProductInfo and MeetingProduct match it
            ' to ProductId, and FacilityScheduleDetails matches it to ParentProductID. Changing
            ' the product therefore changes the key all three are matched on.
            With ProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                ' The bound of 999999999999 set below is far above Integer.MaxValue, which is
                ' 2147483647, so this ID needs Long. The same holds for every other property in
                ' this schema with that bound.
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                ' The bound is twelve nines, the same upper bound the other bounded Long IDs in
                ' this schema use.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(ProductId)
            ' SetupTime property

            Dim SetupTime As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            ' SetupTime and BreakdownTime are Integer columns with the same rules. The schema
            ' states no unit for either.
            With SetupTime
                .Name = "SetupTime"
                .ColumnName = "SETUP_TIME"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Setup Time"
                .Description = "This value property displays the setup time of the meeting room."
                .IsValueType = True
                .IsRequired = True

                ' The field is required but defaults to 0, so a new reservation meets the rule
                ' without input. The range is 0 to 999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
            End With
            Schema.Add(SetupTime)
            ' BreakdownTime property

            Dim BreakdownTime As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With BreakdownTime
                .Name = "BreakdownTime"
                .ColumnName = "BREAKDOWN_TIME"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Breakdown Time"
                .Description = "This value property displays the break down time of the meeting room."
                .IsValueType = True
                .IsRequired = True
                ' Like SetupTime, it is required, defaults to 0 and runs from 0 to 999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
            End With
            Schema.Add(BreakdownTime)

            Dim AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                ' Here the column names differ from the property names: AddedBy is ADDOPER,
                ' AddedOn is ADDDATE, ChangedBy is MODOPER and ChangedOn is MODDATE. SQL or
                ' reports run against the table must use the column names.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy, AddedOn and ChangedOn set no IsRequired.
                ' Both user fields are uppercased and limited to 20 characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedBy)
            ' AddedOn property

            Dim AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOn)

            ' ChangedBy property
            Dim ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedBy)

            ' ChangedOn property

            Dim ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOn)

            ' ConcurrencyId uses the same 0 to 999999999999 range as ProductId but sets no
            ' IsRequired and no DefaultValue. No other property uses its TypeRef, CONCURRENCY_ID.
            Dim ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyId)
            ' OrderNumber property
            Dim OrderNumber As StringValuePropertyInfo = New StringValuePropertyInfo
            With OrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                ' OrderDetailReservation and OrderMasters both match OrderNumber by name, so the
                ' number stored here decides which order rows both lists relate to.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                ' Order numbers use the prefix "1" where customer IDs use an empty prefix. Both
                ' are left-padded with "0", here up to MaxLength 10.
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(OrderNumber)
            ' OrderLineNumber property
            Dim OrderLineNumber As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With OrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                ' Line numbers may be negative, from -999 to 999. OrderNumber and OrderLineNumber
                ' are not required, so a reservation can exist without an order. Together with the
                ' master ID they key OrderDetailReservation.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
            End With
            Schema.Add(OrderLineNumber)

            ' ContactPhone property

            Dim ContactPhone As StringValuePropertyInfo = New StringValuePropertyInfo
            ' ContactPhone is free text of up to 25 characters. Unlike ContactEmail, it sets no
            ' ValidationExpression, so this schema places no pattern on it.
            With ContactPhone
                .Name = "ContactPhone"
                .ColumnName = "CONTACT_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Phone"
                .Description = "This value property displays the contact phone number for the meeting."
                .IsValueType = True
                .MaxLength = 25
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "PHONE_NUMBER"
            End With
            Schema.Add(ContactPhone)

            '  Comments

            Dim Comments As StringValuePropertyInfo = New StringValuePropertyInfo
            ' The three text fields grow with their TypeRef: COMMENTS_SHORT for Description at 100
            ' characters, COMMENTS_MEDIUM for Comments at 255, and COMMENTS_LONG for
            ' RequirementsText at 2000.
            With Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            Schema.Add(Comments)

            '  Requirements
            Dim RequirementsText As StringValuePropertyInfo = New StringValuePropertyInfo
            With RequirementsText
                .Name = "RequirementsText"
                .ColumnName = "REQUIREMENTS_TEXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Requirements"
                .Description = "This value property displays any requirements."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(RequirementsText)
            '  PrimaryContact
            Dim PrimaryContact As StringValuePropertyInfo = New StringValuePropertyInfo
            ' PrimaryContact holds a name as free text of up to 50 characters. It is separate from
            ' PrimaryContactCustomerID and PrimaryContactSubCustomer, which point to a customer
            ' record through ContactCustomer.
            With PrimaryContact
                .Name = "PrimaryContact"
                .ColumnName = "PRIMARY_CONTACT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Primary Contact"
                .Description = "This value property displays the primary contact's name."
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(PrimaryContact)
            ' Description
            Dim Description As StringValuePropertyInfo = New StringValuePropertyInfo
            With Description
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(Description)

            ' ExpectedAttendance property

            Dim ExpectedAttendance As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
            ' Attendance is stored as Decimal, not Integer, so the type itself admits fractional
            ' values; the bounds hold it within plus or minus 99999.
            With ExpectedAttendance
                .Name = "ExpectedAttendance"
                .ColumnName = "EXPECTED_ATTENDANCE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Expected Attendance"
                .Description = "This value property displays the expected attendance."
                .IsValueType = True
                .DefaultValue = 0
                ' Attendance may be negative, down to -99999, and defaults to 0.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
            End With
            Schema.Add(ExpectedAttendance)
            ' MeetingScheduleParameterId property

            Dim MeetingScheduleParameterId As LongValuePropertyInfo = New LongValuePropertyInfo
            ' Unlike ProductId, it sets no IsRequired. It shares the NUMERIC_ID TypeRef with
            ' ProductId and ReservationId.
            With MeetingScheduleParameterId
                .Name = "MeetingScheduleParameterId"
                .ColumnName = "MTG_SCHEDULE_PARAMETER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Meeting Schedule"
                .Description = "This value property displays the meeting schedule parameter ID."
                .IsValueType = True
                ' MeetingScheduleParameterId and ReservationId accept negative values, unlike
                ' ProductId and ConcurrencyId, which start at 0.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(MeetingScheduleParameterId)

            ' ReservationId property

            Dim ReservationId As LongValuePropertyInfo = New LongValuePropertyInfo
            With ReservationId
                .Name = "ReservationId"
                .ColumnName = "RESERVATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Number"
                .Description = "This value property displays the reservation number."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(ReservationId)
            ' MultiDayEventFlag is the only Boolean with a ColumnName; the Booleans near the end
            ' map to no column. It defaults to False, with TypeRef YES_NO.
            Dim MultiDayEventFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With MultiDayEventFlag
                .Name = "MultiDayEventFlag"
                .ColumnName = "MULTI_DAY_EVENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Multi-Day Event"
                .Description = "This value property allows for the setting of the Multi Day flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            Schema.Add(MultiDayEventFlag)

            ' ContactEmail

            Dim ContactEmail As StringValuePropertyInfo = New StringValuePropertyInfo
            With ContactEmail
                .Name = "ContactEmail"
                .ColumnName = "CONTACT_EMAIL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Contact Email"
                .Description = "This value property displays the primary contact's email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "EMAIL_ADDRESS"
            End With
            Schema.Add(ContactEmail)

            ' ScheduleSourceCode property

            Dim ScheduleSourceCode As StringValuePropertyInfo = New StringValuePropertyInfo
            ' MaxLength is 24, with TypeRef CODE_CODE. The default MTG is three characters long,
            ' well inside that limit.
            With ScheduleSourceCode
                .Name = "ScheduleSourceCode"
                .ColumnName = "SCHEDULE_SOURCE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Schedule Source"
                .Description = "This value property displays the schedule source code."
                .IsValueType = True
                .IsRequired = True
                ' The field is required, defaults to "MTG" and is uppercased, so a new reservation
                ' has a source without input.
                .DefaultValue = "MTG"
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(ScheduleSourceCode)
            ' MeetingRoomScheduleMasterId property

            Dim MeetingRoomScheduleMasterId As LongValuePropertyInfo = New LongValuePropertyInfo
            With MeetingRoomScheduleMasterId
                .Name = "MeetingRoomScheduleMasterId"
                .ColumnName = "MTG_ROOM_SCHEDULE_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Meeting Room Schedule Master"
                .Description = "Meeting Room Schedule Master Id"
                .IsValueType = True
                ' This is the only key column (KeyPosition 1). It is numbered automatically,
                ' generated up front and read-only on update. FoodServices, Options,
                ' OrderDetailReservation, OptionOrderDetails and MeetingRoomScheduleSearchView all
                ' join on MeetingRoomScheduleMasterId, so renaming it breaks those links.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
                ' This is the only property in the schema marked IsAvailableforAdvancedSearch.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(MeetingRoomScheduleMasterId)

            ' VB names are not case-sensitive, so the spelling of the local variable
            ' BillMasterCustomerid does not matter. The BillCustomer pair refers to the Name
            ' string, BillMasterCustomerId.
            Dim BillMasterCustomerid As StringValuePropertyInfo = New StringValuePropertyInfo
            With BillMasterCustomerid
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Master Customer Id"
                .Description = "Bill Master Customer Id of customer who has the reservation"
                .IsValueType = True
                ' It has the same length and padding rules as FacilityMasterCustomer but is
                ' neither required nor read-only on update.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(BillMasterCustomerid)

            Dim BillSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With BillSubCustomerId
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Sub Customer"
                .Description = "Bill Sub Customer Id of the cuatomer who has the reservation"
                .IsValueType = True
                ' It defaults to 0 and has no range, unlike FacilitySubCustomer, which runs from 0
                ' to 999.
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(BillSubCustomerId)

            ' The ContactCustomer pair repeats the string PrimaryContactCustomerID exactly as it
            ' is written here, ending in ID.
            Dim PrimaryContactCustomerID As StringValuePropertyInfo = New StringValuePropertyInfo
            With PrimaryContactCustomerID
                .Name = "PrimaryContactCustomerID"
                .ColumnName = "PRIMARY_CONTACT_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Primary Contact Customer ID"
                .Description = "Primar yContact Customer ID The primary contact for the room reservation booking."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(PrimaryContactCustomerID)

            Dim PrimaryContactSubCustomer As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With PrimaryContactSubCustomer
                .Name = "PrimaryContactSubCustomer"
                .ColumnName = "PRIMARY_CONTACT_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Primary Contact Sub Customer"
                .Description = "Primary Contact Sub Customer  The primary contact for the room reservation booking."
                .IsValueType = True
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(PrimaryContactSubCustomer)

            ' ORG is the TypeRef of the two organization properties, and no other property uses
            ' it.
            Dim OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Organization Id"
                .Description = "OrganizationId "
                .IsValueType = True
                ' Neither organization field sets a MaxLength; only uppercasing applies.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationId)

            Dim OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "OrganizationUnitId"
                .Description = "OrganizationUnitId"
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitId)

            ' ShipMasterCustomerId and ShipSubCustomerId repeat the settings of the bill customer
            ' pair and feed the ShipCustomer relationship.
            Dim ShipMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
            With ShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Ship Master Custome rId"
                .Description = "Ship Master Customer Id of customer who has the reservation"
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(ShipMasterCustomerId)


            Dim ShipSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With ShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id  of customer who has the reservation"
                .IsValueType = True
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ShipSubCustomerId)
            ' FacilityRoomID property

            Dim FacilityRoomID As CodePropertyInfo = New CodePropertyInfo
            ' The three code properties use CodePropertyInfo with PropertyType Lookup. Type is the
            ' lookup class FacilityRoomLookup, not a .NET primitive, and the value lives in
            ' FACILITY_ROOM_ID. Of the three, only FacilityRoomID is IsRequired.
            With FacilityRoomID
                .Name = "FacilityRoomID"
                .ColumnName = "FACILITY_ROOM_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Lookup
                .Type = GetType(FacilityRoomLookup)
                .Caption = "Room Type"
                .Description = "This code property displays the Facility Room ID."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                ' The room lookup is parameterized by the two facility columns, so the rooms
                ' offered depend on which facility is set.
                .Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
                .Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
            End With
            Schema.Add(FacilityRoomID)

            ' ConfigurationCode property

            Dim ConfigurationCode As CodePropertyInfo = New CodePropertyInfo
            ' ConfigurationCode is optional, unlike FacilityRoomID. Its value is also one of the
            ' keys of CapacityInfo.
            With ConfigurationCode
                .Name = "ConfigurationCode"
                .ColumnName = "CONFIGURATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Lookup
                .Type = GetType(FacilityRoomConfigurationLookup)
                .Caption = "Configuration"
                .Description = "This code property displays the Configuration code."
                .AccessModifier = AccessModifiers.Private
                .Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
                .Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
                ' The configuration lookup adds the room to the facility parameters, so changing
                ' the room changes which configuration codes apply.
                .Parameters.Add(New CodeParameter("FacilityRoomId", "FACILITY_ROOM_ID", True))
            End With
            Schema.Add(ConfigurationCode)
            ' ReservationStatusCode uses the general AppCode lookup and not a dedicated lookup
            ' class. The description of InternalReservationFlag ties a status of
            ' CONFIRMED_INTERNAL to that flag, but nothing in this class sets it.
            Dim ReservationStatusCode As CodePropertyInfo = New CodePropertyInfo
            With ReservationStatusCode
                .Name = "ReservationStatusCode"
                .ColumnName = "ROOM_RESERVATION_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Lookup
                .Type = GetType(AppCode)
                .Caption = "Reservation Status Code"
                .Description = "Reservation Status Code indicating if the reservation is on hold or confirmed or Pending confirmation"
                .AccessModifier = AccessModifiers.Private
                ' Status values are limited to app codes of type ROOM_RESERVATION_STATUS. Unlike
                ' the facility parameters, the last argument here is False.
                .Parameters.Add(New CodeParameter("TYPE", "ROOM_RESERVATION_STATUS", False))
            End With
            Schema.Add(ReservationStatusCode)
            ' ProductInfo property

            Dim ProductInfo As ListPropertyInfo = New ListPropertyInfo
            ' ProductInfo is typed as the single item IProduct, with target collection IProducts
            ' and at most one occurrence. From here on, the relationship lists set no ColumnName
            ' and have IsValueType False.
            With ProductInfo
                .Name = "ProductInfo"
                .Type = GetType(API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "ProductInfo"
                .Description = "This list property displays information about the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' In each RelationshipPair the first string names a property declared earlier in
                ' this schema, and the second is the name used on the target side. Here ProductId
                ' is matched to ProductId.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Default))
                ' ProductInfo is the only relationship in this schema with AutoInsert set.
                .Relationship.AutoInsert = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ProductInfo)
            ' FacilityInfo property

            Dim FacilityInfo As ListPropertyInfo = New ListPropertyInfo
            ' FacilityInfo targets ICustomers, so the facility is read as a customer record
            ' through MasterCustomerId and SubCustomerId. BillCustomer, ShipCustomer and
            ' ContactCustomer use the same target with other ID pairs.
            With FacilityInfo
                .Name = "FacilityInfo"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "FacilityInfo"
                .Description = "This list property displays information about the facility."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(FacilityInfo)
            ' CapacityInfo property

            Dim CapacityInfo As ListPropertyInfo = New ListPropertyInfo
            With CapacityInfo
                .Name = "CapacityInfo"
                .Type = GetType(API.MeetingInfo.IMeetingRoomCapacity)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "CapacityInfo"
                .Description = "This list property displays information about the capacity."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingRoomCapacities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilityRoomID", "FacilityRoomId", True, ValuePropogationFlags.Default))
                ' CapacityInfo also joins on ConfigurationCode and allows at most one row, which
                ' makes it the capacity for the chosen configuration. CapacityList below does not
                ' join on ConfigurationCode.
                .Relationship.Add(New RelationshipPair("ConfigurationCode", "ConfigurationCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(CapacityInfo)
            ' CapacityList property
            Dim CapacityList As ListPropertyInfo = New ListPropertyInfo
            With CapacityList
                .Name = "CapacityList"
                ' Here Type is the collection interface IMeetingRoomCapacities, whereas
                ' CapacityInfo uses the item interface IMeetingRoomCapacity with MaxOccurs 1.
                .Type = GetType(API.MeetingInfo.IMeetingRoomCapacities)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Capacity List"
                .Description = "This list property displays the capacity list."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingRoomCapacities)
                .Relationship.MinOccurs = 0
                ' MaxOccurs is 0 rather than 1, and there is no ConfigurationCode pair, so this
                ' list covers the room whatever its configuration.
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilityRoomID", "FacilityRoomId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(CapacityList)

            ' FacilityScheduleDetails joins on six pairs: the three facility and room keys,
            ' ProductId, and the two dates. It is the only relationship that maps to a differently
            ' named target property, ParentProductID, apart from the customer joins.
            Dim FacilityScheduleDetails As ListPropertyInfo = New ListPropertyInfo
            With FacilityScheduleDetails
                .Name = "FacilityScheduleDetails"
                .Type = GetType(API.MeetingInfo.IMeetingRoomScheduleDetails)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Facility Schedule Details"
                .Description = "This list property displays all the room schedule details for the facility."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilityRoomID", "FacilityRoomId", True, ValuePropogationFlags.Default))
                ' ProductId maps to ParentProductID on the detail rows. The StartDate and EndDate
                ' pairs pass False as the third argument, unlike the key pairs above them.
                .Relationship.Add(New RelationshipPair("ProductId", "ParentProductID", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("StartDate", "StartDate", False, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("EndDate", "EndDate", False, ValuePropogationFlags.Default))
                ' This is an owned collection but has no AutoDelete, unlike FoodServices and
                ' Options.
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(FacilityScheduleDetails)
            ' Room Property

            Dim Room As ListPropertyInfo = New ListPropertyInfo
            ' Room is matched on the same three facility and room keys as CapacityList, but it
            ' targets IMeetingFacilityRooms with at most one occurrence.
            With Room
                .Name = "Room"
                .Type = GetType(API.MeetingInfo.IMeetingFacilityRoom)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Room"
                .Description = "This list property displays the room."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingFacilityRooms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("FacilityRoomID", "FacilityRoomId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(Room)

            ' MeetingProduct property
            Dim MeetingProduct As ListPropertyInfo = New ListPropertyInfo
            ' MeetingProduct joins on ProductId like ProductInfo, but it targets IMeetingProducts
            ' and does not set AutoInsert.
            With MeetingProduct
                .Name = "MeetingProduct"
                .Type = GetType(API.MeetingInfo.IMeetingProduct)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "MeetingProduct"
                .Description = "This list property displays the meeting product associated with the room schedule. "
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(MeetingProduct)
            ' FoodServices and Options share one shape: an owned collection with no upper
            ' MaxOccurs set above 0, keyed only by MeetingRoomScheduleMasterId, with AutoDelete
            ' set.
            Dim FoodServices As ListPropertyInfo = New ListPropertyInfo()
            With FoodServices
                .Name = "FoodServices"
                .Type = GetType(API.FacilityInfo.IFacilityRoomScheduleFoods)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Facility Room Schedule Food Services"
                .Description = "This list returns food service linked to a particualr room reservation"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FacilityInfo.IFacilityRoomScheduleFoods)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.Default))
                ' AutoDelete is set only here, on Options and on OrderDetailReservation, and all
                ' three are keyed by MeetingRoomScheduleMasterId.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(FoodServices)
            Dim Options As ListPropertyInfo = New ListPropertyInfo()
            With Options
                .Name = "Options"
                .Type = GetType(API.FacilityInfo.IFacilityRoomScheduleOptions)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Facility Room Schedule Options"
                .Description = "This list property returns the options set up against a room reservation. "
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FacilityInfo.IFacilityRoomScheduleOptions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.Default))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(Options)
            ' Type is the single item IOrderDetail and the target is IOrderDetails, while
            ' OptionOrderDetails below uses IOrderDetails for both.
            Dim OrderDetailReservation As ListPropertyInfo = New ListPropertyInfo()
            With OrderDetailReservation
                .Name = "OrderDetailReservation"
                .Type = GetType(API.OrderInfo.IOrderDetail)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Order Detail"
                .Description = "This list returns the Order detail of the room reservation"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' One order line is matched by master ID, order number and line number together,
                ' with MaxOccurs 1. OptionOrderDetails below joins on the master ID alone and may
                ' return several lines.
                .Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.Default))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(OrderDetailReservation)

            ' BillCustomer, ShipCustomer and ContactCustomer share one shape: an ICustomer item,
            ' an ICustomers target, at most one occurrence, and a join on a master ID and a sub ID
            ' mapped to MasterCustomerId and SubCustomerId. They differ only in which source pair
            ' is used: bill, ship or primary contact.
            Dim BillCustomer As ListPropertyInfo = New ListPropertyInfo()
            With BillCustomer
                .Name = "BillCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "BillCustomer"
                .Description = "BillCustomer list property"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(BillCustomer)
            'ShipCustomer
            Dim ShipCustomer As ListPropertyInfo = New ListPropertyInfo()
            With ShipCustomer
                .Name = "ShipCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Ship Customer"
                .Description = "ShipCustomer list property"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ShipCustomer)
            'ContactCustomer
            Dim ContactCustomer As ListPropertyInfo = New ListPropertyInfo()
            With ContactCustomer
                .Name = "ContactCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "ContactCustomer"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New RelationshipPair("PrimaryContactCustomerID", "MasterCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("PrimaryContactSubCustomer", "SubCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ContactCustomer)
            ' The search view list joins only on the master key and has an empty Description.
            Dim MeetingRoomScheduleSearchView As ListPropertyInfo = New ListPropertyInfo()
            With MeetingRoomScheduleSearchView
                .Name = "MeetingRoomScheduleSearchView"
                .Type = GetType(API.MeetingInfo.IMeetingRoomScheduleSearchView)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "Meeting Room Schedule Search View"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleSearchViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(MeetingRoomScheduleSearchView)
            ' OrderMasters is an owned collection but does not set AutoDelete.
            Dim OrderMasters As ListPropertyInfo = New ListPropertyInfo()
            With OrderMasters
                .Name = "OrderMasters"
                .Type = GetType(API.OrderInfo.IOrderMasters)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "OrderMasters"
                .Description = "List returns the Order Master linked to this room reservation"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The join is on OrderNumber only, so reservations that share an order number see
                ' the same order masters.
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(OrderMasters)

            ' OptionOrderDetails shares its target with OrderDetailReservation, but unlike it, it
            ' does not set AutoDelete.
            Dim OptionOrderDetails As ListPropertyInfo = New ListPropertyInfo()
            With OptionOrderDetails
                .Name = "OptionOrderDetails"
                .Type = GetType(API.OrderInfo.IOrderDetails)
                .PropertyType = PropertyTypeEnum.Object
                .Caption = "OptionOrderDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedCollection
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(OptionOrderDetails)

            Dim IsRoomAssignmentValid As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
            With IsRoomAssignmentValid
                ' From here on no property sets a ColumnName, so none of them maps to a table
                ' column. Their descriptions call them transient.
                .Name = "IsRoomAssignmentValid"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Is Room Assignment Valid"
                .Description = "This transient property is TRUE if there are no conflicts with room assignments."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                ' The default is True, so a reservation counts as free of room conflicts until
                ' something sets this to False.
                .DefaultValue = True
            End With
            Schema.Add(IsRoomAssignmentValid)

            ' FacilityLabelName, ConfigurationCodeDescription, RoomName and ProductShortName are
            ' display strings with no ColumnName and no MaxLength.
            Dim FacilityLabelName As StringValuePropertyInfo = New StringValuePropertyInfo
            With FacilityLabelName
                .Name = "FacilityLabelName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Facility"
                .Description = "This transient property displays the name of the facility."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(FacilityLabelName)
            Dim ConfigurationCodeDescription As StringValuePropertyInfo = New StringValuePropertyInfo
            With ConfigurationCodeDescription
                .Name = "ConfigurationCodeDescription"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Configuration Code Description"
                .Description = "This transient property displays the configuration code description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ConfigurationCodeDescription)
            ' RoomLength, RoomWidth and RoomCost are Decimal and RoomCapacity is Long. None of
            ' them has a column or a DefaultValue.
            Dim RoomLength As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
            With RoomLength
                .Name = "RoomLength"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Room Length"
                .Description = "This transient property displays the length of the facility room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(RoomLength)

            Dim RoomWidth As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
            With RoomWidth
                .Name = "RoomWidth"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Room Width"
                .Description = "This transient property displays the width of the facility room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(RoomWidth)

            Dim RoomCapacity As LongValuePropertyInfo = New LongValuePropertyInfo
            With RoomCapacity
                .Name = "RoomCapacity"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Room Capacity"
                .Description = "This transient property displays the capacity of the facility room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(RoomCapacity)

            Dim RoomCost As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
            With RoomCost
                .Name = "RoomCost"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Room Cost"
                .Description = "This transient property displays the cost of the facility room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(RoomCost)

            Dim CostInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
            With CostInfo
                .Name = "CostInfo"
                .Type = GetType(API.MeetingInfo.IMeetingRoomCost)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Cost Info"
                .Description = "This transient property displays the cost of the room."
                ' This is declared as a data element holding an object, not as a relationship
                ' list, so no join pairs fill it.
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(CostInfo)

            Dim AllScheduleDetails As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
            With AllScheduleDetails
                .Name = "AllScheduleDetails"
                ' It has the same type as FacilityScheduleDetails but no join pairs. Its
                ' description says it also covers sub products.
                .Type = GetType(API.MeetingInfo.IMeetingRoomScheduleDetails)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "All Schedule Details"
                .Description = "This transient property displays the schedule details  for the meeting and all sub products."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(AllScheduleDetails)

            Dim ProductShortName As StringValuePropertyInfo = New StringValuePropertyInfo
            With ProductShortName
                .Name = "ProductShortName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Product Short Name"
                .Description = "This transient property displays the product's short name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ProductShortName)
            Dim RoomName As StringValuePropertyInfo = New StringValuePropertyInfo
            With RoomName
                .Name = "RoomName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Room Name"
                .Description = "This transient property displays the name of the room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(RoomName)
            ' HashCode is an Integer with no column and defaults to 0. Nothing in this class
            ' computes it.
            Dim HashCode As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
            With HashCode
                .Name = "HashCode"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Hash Code"
                .Description = "This transient property displays the hash code."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0
            End With
            Schema.Add(HashCode)

            ' EffectiveStartDate and EffectiveEndDate have the DateTime type of StartDate and
            ' EndDate, but they have no column, no IsRequired and empty descriptions.
            Dim EffectiveStartDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With EffectiveStartDate
                .Name = "EffectiveStartDate"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Effective Start Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(EffectiveStartDate)

            Dim EffectiveEndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With EffectiveEndDate
                .Name = "EffectiveEndDate"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Effective End Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(EffectiveEndDate)

            Dim PlaceOnHold As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
            With PlaceOnHold
                .Name = "PlaceOnHold"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Place On Hold"
                .Description = "When PlaceOnHold is set to true the room is reserved for the customer but order does not exists for this room reservation"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                ' The default is False. The description says True holds the room with no order,
                ' which the optional OrderNumber allows.
                .DefaultValue = False
            End With
            Schema.Add(PlaceOnHold)
            ' IsOptionProductAvailable and IsFoodServiceProductAvailable default to False. They
            ' sit beside PaidOptionsList and PaidFoodServicesList, the code lists for the same two
            ' kinds of product.
            Dim IsOptionProductAvailable As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
            With IsOptionProductAvailable
                .Name = "IsOptionProductAvailable"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Is Option Product Available"
                .Description = "IsOptionProductAvailable returns true if the Rental product has Option Product"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = False
            End With
            Schema.Add(IsOptionProductAvailable)

            Dim IsFoodServiceProductAvailable As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
            With IsFoodServiceProductAvailable
                .Name = "IsFoodServiceProductAvailable"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Is Food Service Product Availale"
                .Description = "IsFoodServiceProductAvailale indicates whter paid food services product is available."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = False
            End With
            Schema.Add(IsFoodServiceProductAvailable)

            Dim PaidFoodServicesList As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
            With PaidFoodServicesList
                .Name = "PaidFoodServicesList"
                ' PaidFoodServicesList and PaidOptionsList hold code lists. They are separate from
                ' the FoodServices and Options relationships.
                .Type = GetType(Core.ICodeList)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Paid Food Services List"
                .Description = "PaidFoodServicesList returns a list of Food Services product set up for the room rental prosuct"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(PaidFoodServicesList)

            Dim PaidOptionsList As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
            With PaidOptionsList
                .Name = "PaidOptionsList"
                .Type = GetType(Core.ICodeList)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Paid Options List"
                .Description = "PaidFoodServicesList returns a list of Options  product set up for the room rental prosuct"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(PaidOptionsList)
            ' ReservationDescription is a string with no column and no length limit. Its
            ' description ties it to the visual scheduler.
            Dim ReservationDescription As StringValuePropertyInfo = New StringValuePropertyInfo
            With ReservationDescription
                .Name = "ReservationDescription"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Description"
                .Description = "ReservationDescription is a transient property which forms a description for the visual scheduler"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ReservationDescription)

            ' InternalReservationFlag sets no DefaultValue, unlike PlaceOnHold, IsPricingOnly and
            ' the two availability flags.
            Dim InternalReservationFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
            With InternalReservationFlag
                .Name = "InternalReservationFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Internal Reservation"
                .Description = "InternalReservationFlag is a transient property which isset to true when Room Reservation Status code is CONFIRMED_INTERNAL"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(InternalReservationFlag)

            ' LinkToOrder takes an order number as text with no MaxLength or padding, unlike the
            ' padded OrderNumber column.
            Dim LinkToOrder As StringValuePropertyInfo = New StringValuePropertyInfo()
            With LinkToOrder
                .Name = "LinkToOrder"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Link To Order"
                .Description = "When set will link the reservation to the order no specified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(LinkToOrder)

            ' ReservationOrderDetails has the same IOrderDetails type as OptionOrderDetails, but
            ' it is a data element with no join pairs, so it holds only what something assigns to
            ' it.
            Dim ReservationOrderDetails As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
            With ReservationOrderDetails
                .Name = "ReservationOrderDetails"
                .Type = GetType(API.OrderInfo.IOrderDetails)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Orders"
                .Description = "This transient property will return all order lines associated with a room reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ReservationOrderDetails)
            Dim ReservationOtherFees As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationOtherFees
                .Name = "ReservationOtherFees"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Other Fees"
                .Description = "This transient property will return the total amount for items other than the room reservation product (i.e. Food and Fee) associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                ' The amount fields from ReservationOtherFees through ReservationBalanceAmount all
                ' default to zero.
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationOtherFees)
            Dim ReservationTaxAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationTaxAmount
                .Name = "ReservationTaxAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Tax"
                .Description = "This transient property will return the total tax amount for all orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationTaxAmount)
            Dim ReservationCouponAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationCouponAmount
                .Name = "ReservationCouponAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Coupon"
                .Description = "This transient property will return the total Coupon amount for all orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationCouponAmount)
            Dim ReservationDiscountAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationDiscountAmount
                .Name = "ReservationDiscountAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Discount"
                .Description = "This transient property will return the total Discount amount for all orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationDiscountAmount)

            Dim ReservationCancellationAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationCancellationAmount
                .Name = "ReservationCancellationAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Cancellation"
                .Description = "This transient property will return the total Cancellation amount for all orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationCancellationAmount)

            ' ReservationTotalAmount is captioned Order Total. Like the other amounts, it is a
            ' Decimal with no column.
            Dim ReservationTotalAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationTotalAmount
                .Name = "ReservationTotalAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Order Total"
                .Description = "This transient property will return the total amount for all orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationTotalAmount)

            Dim ReservationPaidAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationPaidAmount
                .Name = "ReservationPaidAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Total Paid"
                .Description = "This transient property will return the total amount paid for orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With

            Schema.Add(ReservationPaidAmount)

            ' ReservationBalanceAmount is declared after the total and the paid amount. The schema
            ' records no formula that links the three.
            Dim ReservationBalanceAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationBalanceAmount
                .Name = "ReservationBalanceAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Balance"
                .Description = "This transient property will return the total amount to be paid for orders associated to a reservation."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0.0
            End With
            Schema.Add(ReservationBalanceAmount)


            ' IsPricingOnly defaults to False. Its description says True marks order data that is
            ' used for pricing and is not saved.
            Dim IsPricingOnly As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With IsPricingOnly
                .Name = "IsPricingOnly"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "IsPricingOnly"
                .Description = "IsPricingOnly is used internally to indicate that the order info available is for pricing purpose  only and will not be saved"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = False
            End With
            Schema.Add(IsPricingOnly)

            ' By its description, the consolidated total covers the room reservation, other fees
            ' and food services, while ReservationTotalAmount covers all orders tied to the
            ' reservation.
            Dim ReservationConsolidatedTotalAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationConsolidatedTotalAmount
                .Name = "ReservationConsolidatedTotalAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Consolidated Total Amount"
                .Description = "ReservationConsolidatedTotalAmount Gives the toal of  Room Reservation and Other Fees and Food services"
                .IsValueType = True
                ' No DefaultValue is set here, and none on ReservationOtherFeesUnitPrice, unlike
                ' the other amounts.
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ReservationConsolidatedTotalAmount)

            Dim ReservationOtherFeesUnitPrice As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationOtherFeesUnitPrice
                .Name = "ReservationOtherFeesUnitPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Othe rFees Unit Price"
                .Description = "ReservationOtherFeesUnitPrice returns the total unit price for food service and other fees"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ReservationOtherFeesUnitPrice)

            ' ReservationUnitPrice is the last property added to Schema before the schema is
            ' registered.
            Dim ReservationUnitPrice As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With ReservationUnitPrice
                .Name = "ReservationUnitPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reservation Unit Price"
                .Description = "ReservationUnitPrice Displays the unit Price for the reservation "
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .DefaultValue = 0
            End With
            Schema.Add(ReservationUnitPrice)

            ' Add this schema to the global schema Collection
            Schemas.Add(Schema)
        End Sub

#End Region

#Region " DEFAULT RELATIONSHIP "
#End Region

#Region " PROPERTY DESCRIPTORS - PROPERTIES ARE ALSO DEFINED HERE "

        ''' <summary>
        ''' Property descriptors for the business object
        ''' </summary>
        ''' <remarks>These descriptors and their properties are used to populate dropdownlists, and datagrids.
        ''' Do not change these captions, descriptions.   Code defensively when checking for values in coding logic. 
        ''' The intent here is that the rules for caption, description, and accesslevel are only declared once (in the property itself in the schema)
        ''' and is used by all consumers.  These properties are not used directly to bind controls like labels and textboxes.
        ''' Use the captions and the descriptions assocaited with the objects' properties to obtain relevant captions and descriptions.
        ''' When you wrap a property that represents a value type with a control, copy whatever description, caption etc relevant from that property
        ''' into the wrapped property in the UI.  Use a linkbutton widget to bring up a popup that gives a detailed description of the property.
        ''' There is no need perform checks for error conditions (i.e. string longer than allowed) in the UI.   Just let the user enter the data and send
        ''' it to the business layer for validation.
        ''' </remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' PropertyDescriptors is Shared, so it reads none of the fields InitializeClass sets
            ' and repeats the registry lookup on every call.
            Dim collection As System.ComponentModel.PropertyDescriptorCollection

            ' apiType comes only from the registry call below. If that call returns Nothing, the
            ' GetMethod call that follows throws NullReferenceException.
            Dim apiType As System.Type
            ' Descriptors come from the item type resolved for IMeetingRoomScheduleMaster, not
            ' from this collection type. A different type registered for that interface therefore
            ' changes which descriptors callers get.
            apiType = Global.App.GetAPITypeForInterface(GetType(API.MeetingInfo.IMeetingRoomScheduleMaster))

            ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class
            ' of the item type be found as well. Looking the method up by name alone throws
            ' AmbiguousMatchException if more than one public Shared overload of that name exists.
            Dim method As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When the item type has no PropertyDescriptors method, the standard
                ' TypeDescriptor view of that type's properties is used.
                collection = ComponentModel.TypeDescriptor.GetProperties(apiType)
            Else
                ' Passing Nothing as both target and arguments only works for a Shared method with
                ' no parameters; a matched method that takes parameters makes Invoke throw
                ' TargetParameterCountException.
                collection = method.Invoke(Nothing, Nothing)
            End If

            ' If the invoked method returns Nothing, Nothing is returned. Invoke returns Object,
            ' which is converted to PropertyDescriptorCollection on assignment and throws
            ' InvalidCastException if it holds any other type.
            Return collection
        End Function
#End Region

    End Class

End Namespace

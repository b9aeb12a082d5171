' Defines a typed collection of hotel reservation records on top of BusinessObjectCollection,
' together with the schema that maps each record property to a column of the HOTEL_RESERVATION
' table. InitializeClass names the collection and resolves the concrete list and item classes from
' their interfaces through Global.App. InitializeSchema then reads _ListInterface to name the
' schema, so it depends on InitializeClass having assigned that field. The schema lists value
' properties with their captions, lengths and ranges, two code lookups, and a composite Details
' child list joined on HotelReservationId. The public members are mostly typed wrappers that cast
' base results to IHotelReservation, plus a shared PropertyDescriptors helper that finds
' descriptors for the resolved item class by reflection.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.Shared.Formatting
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
    ''' <summary>
    ''' Serializable goes with the deserialization constructor below, and the ListBindable and
    ''' Bindable attributes mark the collection as usable as a data-binding source in component
    ''' designers and bound controls.
    ''' </summary>
    <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of HotelReservation objects.")> _
    Public Class HotelReservations
        Inherits BusinessObjectCollection
        Implements IHotelReservations

        ''' <summary>
        ''' Builds an empty collection with no organization or parent context; all setup is done by
        ''' the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit, passing both IDs to the
        ''' base constructor unchanged.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of another business object; InitializeClass
        ''' replaces the name only when it is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Standard deserialization constructor signature, used when a serialized collection is
        ''' read back; the base class restores the stored state.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Setup hook: a name that is already set is kept, and "HotelReservations" is used only
        ''' when the name is empty.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "HotelReservations"
            CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
            ' Each interface is mapped to the class registered for it in Global.App, so the
            ' collection builds and casts to whatever concrete class implements IHotelReservation
            ' rather than to a fixed class.
            _ListInterface = GetType(IHotelReservations)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IHotelReservation)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Bounds-checked typed indexer: an index outside 0 to Count - 1 returns Nothing instead of
        ''' throwing. With three items, Item(2) returns the last one, while Item(3) and Item(-1)
        ''' both return Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(nIndex As Integer) As IHotelReservation
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IHotelReservation)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads by the schema's key property. Resetting the filter first drops criteria left over
        ''' from earlier fills, so the only criterion is equality on HotelReservationId. The
        ''' parameterless Fill then runs with that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(HotelReservationId As Long)
            Me.Filter.Reset()
            Me.Filter.Add("HotelReservationId", HotelReservationId)
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns the position of the added item as Count - 1, which is the last slot. For
        ''' example, with two items already present Count becomes 3 and the method returns 2.
        ''' </summary>
        Public Overloads Function Add(Item As IHotelReservation) As Integer
            MyBase.Add(Item)
            Add = Count - 1
        End Function

        ''' <summary>
        ''' Lets the base class create and add the new item, then casts it to the item interface so
        ''' callers need no cast.
        ''' </summary>
        Public Overloads Function AddNew() As IHotelReservation
            AddNew = CType(MyBase.AddNew(), IHotelReservation)
        End Function

        ''' <summary>
        ''' Takes an object from BaseCreateNew and sets IsNewObjectFlag explicitly before returning
        ''' it, so callers get an object already flagged as new.
        ''' </summary>
        Public Overloads Function CreateNew() As IHotelReservation
            Dim result = MyBase.BaseCreateNew
            result.IsNewObjectFlag = True
            Return CType(result, IHotelReservation)
        End Function

        ''' <summary>
        ''' Typed overload that only narrows the parameter type and forwards to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(Item As IHotelReservation)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the one schema for this collection; each property is configured fully before it
        ''' is added, and the schema is added to Schemas last. The comment above each property lists
        ''' its column name, type reference and database type.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim ClassSchema As ISchema = New Schema

            ' The schema is keyed by the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass or this line fails.
            ClassSchema.Name = _ListInterface.FullName
            ClassSchema.ItemCaption = "Hotel Reservation"
            ClassSchema.TableName = "HOTEL_RESERVATION"
            ClassSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'HOTEL_RESERVATION_ID	NUMERIC_ID	(12, 0)	No	No	No	Yes	
            Dim HotelReservationId = New LongValuePropertyInfo() With
                    {.Name = "HotelReservationId",
                    .ColumnName = "HOTEL_RESERVATION_ID",
                    .Type = GetType(Long),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Hotel Reservation ID",
                    .Description = "This value property displays the hotel reservation ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 1,
                    .MinValue = 0,
                    .MaxValue = 999999999999,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "NUMERIC_ID"}
            ' KeyPosition 1 makes this the first key property; the 0 to 999999999999 range is
            ' twelve nines, the largest value a NUMERIC(12, 0) column holds.
            ClassSchema.Add(HotelReservationId)

            'FACILITY_MAST_CUST	CUSTOMER_ID	NCHAR(8)	No	No	No	Yes
            Dim FacilityMasterCustomer = New StringValuePropertyInfo() With
                    {.Name = "FacilityMasterCustomer",
                    .ColumnName = "FACILITY_MAST_CUST",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Facility ID",
                    .Description = "This value property displays the facility's customer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"}

            ' The customer ID length comes from the runtime parameters rather than a fixed number,
            ' so it follows the application setting; the value is also uppercased and left-padded
            ' with "0".
            FacilityMasterCustomer.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            FacilityMasterCustomer.Capitalization = CapitalizationRuleEnum.Uppercase
            FacilityMasterCustomer.PaddingDirection = StringPaddingDirectionEnum.Left
            FacilityMasterCustomer.PaddingCharacter = "0"
            FacilityMasterCustomer.PaddingPrefix = ""
            ' Uses the same length, capitalization and padding rules as MasterCustomerId, so
            ' facility and customer IDs are formatted alike.
            ClassSchema.Add(FacilityMasterCustomer)

            'FACILITY_SUB_CUST	SUB_SEQUENCE	SMALLINT	No	No	No	Yes
            Dim FacilitySubCustomer = New IntegerValuePropertyInfo() With
                    {.Name = "FacilitySubCustomer",
                    .ColumnName = "FACILITY_SUB_CUST",
                    .Type = GetType(Integer),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Sub ID",
                    .Description = "This value property displays the facility's subcustomer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE",
                    .MinValue = 0,
                    .MaxValue = 999}
            ' The facility sub ID accepts 0 to 999, the same range as SubCustomerId below.
            ClassSchema.Add(FacilitySubCustomer)

            'ARRIVAL_DATE	datetime	DATETIME	No	No	No	Yes	
            Dim ArrivalDate = New DateValuePropertyInfo() With
                    {.Name = "ArrivalDate",
                    .ColumnName = "ARRIVAL_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Arrival Date",
                    .Description = "This value property displays the arrival date at the hotel.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' Arrival, departure and request dates are required DateTime values with no MinValue
            ' or MaxValue set in the schema.
            ClassSchema.Add(ArrivalDate)

            'DEPARTURE_DATE	datetime	DATETIME	No	No	No	Yes	
            Dim DepartureDate = New DateValuePropertyInfo() With
                    {.Name = "DepartureDate",
                    .ColumnName = "DEPARTURE_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Departure Date",
                    .Description = "This value property displays the departure date from the hotel.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' The departure date is configured exactly like the arrival date, with no limits
            ' beyond being required.
            ClassSchema.Add(DepartureDate)

            'REQUEST_DATE	datetime	DATETIME	No	No	No	Yes	
            Dim RequestDate = New DateValuePropertyInfo() With
                    {.Name = "RequestDate",
                    .ColumnName = "REQUEST_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Request Date",
                    .Description = "This value property displays the request date.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' The request date is required and uses the same datetime type reference as the other
            ' dates.
            ClassSchema.Add(RequestDate)

            'GROUP_NUMBER	varchar	VARCHAR(20)	No	No	No	Yes	
            Dim GroupNumber = New StringValuePropertyInfo() With
                    {.Name = "GroupNumber",
                    .ColumnName = "GROUP_NUMBER",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Group Number",
                    .Description = "This value property displays the group number.",
                    .IsValueType = True,
                    .MaxLength = 20,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "varchar"}
            ' GroupNumber is optional, and its 20-character limit matches the VARCHAR(20) column.
            ClassSchema.Add(GroupNumber)

            'MASTER_CUSTOMER_ID	CUSTOMER_ID	NCHAR(8)	No	No	No	Yes	
            Dim MasterCustomerId = New StringValuePropertyInfo() With
                    {.Name = "MasterCustomerId",
                    .ColumnName = "MASTER_CUSTOMER_ID",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Customer ID",
                    .Description = "This value property displays the customer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"}
            ' The length is taken from the same runtime parameter as FacilityMasterCustomer, so
            ' both customer ID columns keep one width when that setting changes.
            MasterCustomerId.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            MasterCustomerId.Capitalization = CapitalizationRuleEnum.Uppercase
            MasterCustomerId.PaddingDirection = StringPaddingDirectionEnum.Left
            MasterCustomerId.PaddingCharacter = "0"
            MasterCustomerId.PaddingPrefix = ""
            ClassSchema.Add(MasterCustomerId)

            'SUB_CUSTOMER_ID	SUB_SEQUENCE	SMALLINT	No	No	No	Yes	
            Dim SubCustomerId = New IntegerValuePropertyInfo() With
                    {.Name = "SubCustomerId",
                    .ColumnName = "SUB_CUSTOMER_ID",
                    .Type = GetType(Integer),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Sub ID",
                    .Description = "This value property displays the subcustomer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE",
                    .MinValue = 0,
                    .MaxValue = 999}
            ' The 999 ceiling is far below SMALLINT's 32767, so the schema range is the limit that
            ' applies to this value.
            ClassSchema.Add(SubCustomerId)

            'REQUESTED_ROOMS	COUNT_SMALL	SMALLINT	No	No	No	Yes	
            Dim RequestedRooms = New IntegerValuePropertyInfo() With
                    {.Name = "RequestedRooms",
                    .ColumnName = "REQUESTED_ROOMS",
                    .Type = GetType(Integer),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Requested Rooms",
                    .Description = "This value property displays the different requested rooms.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "COUNT_SMALL",
                    .MinValue = -99999,
                    .MaxValue = 99999}
            ' RequestedRooms is required and allows negative counts down to -99999.
            ClassSchema.Add(RequestedRooms)

            'CC_NAME	varchar	VARCHAR(40)	No	No	Yes	Yes	
            Dim CCName = New StringValuePropertyInfo() With
                    {.Name = "CCName",
                    .ColumnName = "CC_NAME",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Name",
                    .Description = "This value property displays the credit card name.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 40,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "varchar"}
            ' The cardholder name is required and limited to 40 characters, matching the
            ' VARCHAR(40) column.
            ClassSchema.Add(CCName)
            'CC_REFERENCE	CREDIT_CARD_NUMBER	VARCHAR(20)	No	No	Yes	Yes	
            Dim CCReference = New StringValuePropertyInfo() With
                    {.Name = "CCReference",
                    .ColumnName = "CC_REFERENCE",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Credit Card Number",
                    .Description = "This value property displays the credit card reference.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 20,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CREDIT_CARD_NUMBER"}
            ' The card reference is required and capped at 20 characters, matching VARCHAR(20).
            ClassSchema.Add(CCReference)
            'CC_EXPIRATION_DATE	datetime	DATETIME	No	No	Yes	Yes	
            Dim CCExpirationDate = New DateValuePropertyInfo() With
                    {.Name = "CCExpirationDate",
                    .ColumnName = "CC_EXPIRATION_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Expiration",
                    .Description = "This value property displays the credit card expiration date.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' Unlike the other card fields, the expiration date has no IsRequired setting, so it
            ' may be left empty.
            ClassSchema.Add(CCExpirationDate)

            'COMMENTS	COMMENTS_LONG	VARCHAR(2000)	No	No	Yes	Yes	
            Dim Comments = New StringValuePropertyInfo() With
                    {.Name = "Comments",
                    .ColumnName = "COMMENTS",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Comments",
                    .Description = "This value property displays any comments.",
                    .IsValueType = True,
                    .MaxLength = 2000,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "COMMENTS_LONG"}
            ' Comments are optional and may hold up to 2000 characters, the width of the
            ' COMMENTS_LONG column.
            ClassSchema.Add(Comments)
            'NOTIFICATION_DATE	datetime	DATETIME	No	No	Yes	Yes	
            Dim NotificationDate = New DateValuePropertyInfo() With
                    {.Name = "NotificationDate",
                    .ColumnName = "NOTIFICATION_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Notification Date",
                    .Description = "This value property displays the date  of notification.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' NotificationDate is optional; NotificationCode below is the required part of the
            ' notification data.
            ClassSchema.Add(NotificationDate)


            'ADDOPER	USER_ID	NVARCHAR(40)	No	No	No	No
            Dim AddedBy = New StringValuePropertyInfo() With
                    {.Name = "AddedBy",
                    .ColumnName = "ADDOPER",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Added by",
                    .Description = "This value property displays the name of the person who added the record.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "USER_ID"}
            ' The limit and capitalization are set after the initializer, as for the customer IDs,
            ' so stored user names are uppercase and at most 20 characters long.
            AddedBy.MaxLength = 20
            AddedBy.Capitalization = CapitalizationRuleEnum.Uppercase
            ClassSchema.Add(AddedBy)

            'ADDDATE	datetime	DATETIME	No	No	No	No
            Dim AddedOn = New DateValuePropertyInfo() With
                    {.Name = "AddedOn",
                    .ColumnName = "ADDDATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Added on",
                    .Description = "This value property displays the date the record was added.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' AddedOn has no IsRequired setting, while AddedBy above is required.
            ClassSchema.Add(AddedOn)

            'MODOPER	USER_ID	NVARCHAR(40)	No	No	Yes	No
            Dim ChangedBy = New StringValuePropertyInfo() With
                    {.Name = "ChangedBy",
                    .ColumnName = "MODOPER",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Modified by",
                    .Description = "This value property displays the name of the person who last modified the record.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "USER_ID"}
            ' ChangedBy follows the same 20-character uppercase rule as AddedBy but is optional.
            ChangedBy.MaxLength = 20
            ChangedBy.Capitalization = CapitalizationRuleEnum.Uppercase
            ClassSchema.Add(ChangedBy)

            'MODDATE	datetime	DATETIME	No	No	Yes	No
            Dim ChangedOn = New DateValuePropertyInfo() With
                    {.Name = "ChangedOn",
                    .ColumnName = "MODDATE",
                    .Type = GetType(DateTime),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Modified on",
                    .Description = "This value property displays the date the record was last modified.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"}
            ' ChangedOn is optional, like ChangedBy.
            ClassSchema.Add(ChangedOn)

            'CONCURRENCY_ID	CONCURRENCY_ID	NUMERIC(12)	No	No	No	No	
            Dim ConcurrencyId = New LongValuePropertyInfo() With
                    {.Name = "ConcurrencyId",
                    .ColumnName = "CONCURRENCY_ID",
                    .Type = GetType(Long),
                    .PropertyType = PropertyTypeEnum.Value,
                    .Caption = "Concurrency ID",
                    .Description = "This value property displays the concurrency ID.",
                    .IsValueType = True,
                    .MinValue = 0L,
                    .MaxValue = 999999999999L,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CONCURRENCY_ID"}
            ' The Long suffixes keep both bounds typed as Long, and the 999999999999 ceiling is
            ' the same twelve-digit limit as HotelReservationId.
            ClassSchema.Add(ConcurrencyId)

            'ROOM_TYPE_CODE
            Dim RoomTypeCode = New CodePropertyInfo With
                    {
                    .Name = "RoomTypeCode",
                    .ColumnName = "ROOM_TYPE_CODE",
                    .IsValueType = True,
                    .PropertyType = PropertyTypeEnum.Code,
                    .Type = GetType(AppCode),
                    .Caption = "Room Type",
                    .Description = "Room Type",
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public
                    }
            ' The room type value comes from an AppCode lookup selected by the Subsystem "MISC"
            ' and Type "ROOM_TYPE" parameters.
            RoomTypeCode.Parameters.Add(New CodeParameter("Subsystem", "MISC", False))
            RoomTypeCode.Parameters.Add(New CodeParameter("Type", "ROOM_TYPE", False))
            ' RoomTypeCode is registered as a required Code property with no column type
            ' reference.
            ClassSchema.Add(RoomTypeCode)
            'NOTIFICATION_CODE
            Dim NotificationCode = New CodePropertyInfo With
                    {
                    .Name = "NotificationCode",
                    .ColumnName = "NOTIFICATION_CODE",
                    .IsValueType = True,
                    .PropertyType = PropertyTypeEnum.Code,
                    .Type = GetType(AppCode),
                    .Caption = "Notification",
                    .Description = "Notification",
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public
                    }
            ' Uses the same subsystem as RoomTypeCode, but the "NOTIFICATION" type selects a
            ' different code list.
            NotificationCode.Parameters.Add(New CodeParameter("Subsystem", "MISC", False))
            NotificationCode.Parameters.Add(New CodeParameter("Type", "NOTIFICATION", False))
            ' NotificationCode is required.
            ClassSchema.Add(NotificationCode)
            'DETAILS list
            Dim Details = New ListPropertyInfo() With
                    {.Name = "Details",
                    .Type = GetType(IHotelReservationDetails),
                    .PropertyType = PropertyTypeEnum.List,
                    .Caption = "",
                    .Description = "This list property displays the details.",
                    .IsValueType = False,
                    .AccessModifier = AccessModifiers.Public}
            ' The child list resolves to the IHotelReservationDetails collection; its MinOccurs
            ' and MaxOccurs are both set to 0.
            Details.Relationship.TargetCollectionInterface = GetType(IHotelReservationDetails)
            Details.Relationship.MinOccurs = 0
            Details.Relationship.MaxOccurs = 0
            ' Links children to their parent through HotelReservationId on both sides, with values
            ' propagated under the NewObjectsOnly flag.
            Details.Relationship.Add(
                New RelationshipPair("HotelReservationId",
                    "HotelReservationId",
                    True,
                    ValuePropogationFlags.NewObjectsOnly))
            ' Marks Details as a composite relationship of the reservation.
            Details.Relationship.RelationshipType = RelationshipTypeEnum.Composite
            ClassSchema.Add(Details)


            ' The schema is added only after every property, including Details, has been added to
            ' it.
            Schemas.Add(ClassSchema)
        End Sub

        ''' <summary>
        ''' Resolves the concrete item class first, so the descriptors describe the class registered
        ''' for IHotelReservation. FlattenHierarchy lets GetMethod also find a public shared
        ''' PropertyDescriptors method declared on a base class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim t As Type = Global.App.GetAPITypeForInterface(GetType(IHotelReservation))
            Dim m As Reflection.MethodInfo

            m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or
                    Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

            ' When no such method exists, the descriptors come from TypeDescriptor.GetProperties
            ' on the resolved class.
            If m Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The method is shared, so it is invoked with no instance and no arguments; CType
                ' raises InvalidCastException if its result is not a PropertyDescriptorCollection.
                Return CType(m.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace

' Provides a typed collection of order-detail hotel records over BusinessObjectCollection,
' exposing items through the IOrderDetailHotel interface while the base class stores them as
' IBusinessObject. InitializeClass records the collection's name, namespace, and the list and item
' types resolved from their interfaces. InitializeSchema reads the list interface that
' InitializeClass stores and builds a schema that maps each property to a column of
' ORDER_DETAIL_HOTEL, with a four-part key and a parent link to order details. Fill turns those
' four key values into filter entries before loading, and the add, create and remove members cast
' between IBusinessObject and IOrderDetailHotel around base calls. A shared PropertyDescriptors
' method returns the property descriptors of the resolved item type for binding.
Option Strict On
Option Explicit On
Option Infer Off

#Region "Imports statements"

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ListOfValues
Imports CALNENIX.API.Other

#End Region

Namespace OrderInfo

''' <summary>
''' Serializable lets instances pass through .NET serialization together with the SerializationInfo
''' constructor below, and the Bindable and ListBindable attributes mark the collection for
''' component-model data binding; the Description text is what designers show for it.
''' </summary>
<Serializable> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Order Detail Hotel objects")> _
Public Class OrderDetailHotels
    Inherits BusinessObjectCollection
    Implements IOrderDetailHotels


#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="OrderDetailHotels" /> class.
    ''' </summary>
    Public Sub New()
        ' The default constructor passes straight to the base class, so any defaults come from
        ' BusinessObjectCollection rather than from this class.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="OrderDetailHotels"/> class.
    ''' </summary>
    ''' <param name="OrgId">The org id.</param>
    ''' <param name="OrgUnitId">The org unit id.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Both organisation identifiers are forwarded unchanged; this class neither checks nor
        ' stores them itself.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="OrderDetailHotels"/> class.
    ''' </summary>
    ''' <param name="Name">The name.</param>
    ''' <param name="ParentObject">The parent object.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Passes the collection name and owning object to the base. A name given here is not
        ' empty, so the default name set in InitializeClass would not replace it.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="OrderDetailHotels"/> class.
    ''' </summary>
    ''' <param name="info">The info.</param>
    ''' <param name="context">The context.</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' This is the standard deserialization constructor signature that pairs with the
        ' Serializable attribute, and all restoring work is delegated to the base class.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The name is only defaulted when empty, so a name supplied through the constructor
        ' survives. Name must not be Nothing here, because reading Length on Nothing raises a
        ' NullReferenceException.
        If Name.Length = 0 Then Name = "OrderDetailHotels"
        CALNENIXNamespace = NamespaceEnum.OrderInfo
        ' _ListInterface has to be set before InitializeSchema runs, because InitializeSchema uses
        ' its FullName as the schema name.
        _ListInterface = GetType(IOrderDetailHotels)
        ' The concrete list type is not hard-coded. It is whatever Global.App maps
        ' IOrderDetailHotels to, so the interface is the fixed contract and the implementation
        ' comes from that lookup.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IOrderDetailHotel)
        ' The item type is resolved the same way from IOrderDetailHotel, and the shared
        ' PropertyDescriptors method at the end repeats this lookup independently.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the <see cref="OrderDetailHotel" /> item at the specified index.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetailHotel Implements IOrderDetailHotels.Item
        Get
            ' The bounds test lets an out-of-range index yield Nothing instead of raising an
            ' exception. For example, with three items, indexes 0 to 2 return items, while 3 or -1
            ' return Nothing. Callers must therefore check for Nothing rather than catch an
            ' exception.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' The base indexer returns an IBusinessObject, and this cast narrows it to the
                ' item interface. A stored object that does not implement IOrderDetailHotel would
                ' raise InvalidCastException here.
                Return CType(MyBase.Item(nIndex), IOrderDetailHotel)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills the collection.
    ''' </summary>
    ''' <param name="OrderNumber">The <see cref="OrderDetailHotel" /> order number.</param>
    ''' <param name="OrderLineNumber">The <see cref="OrderDetailHotel" /> order line number.</param>
    ''' <param name="HotelReservationBridgeId">The <see cref="OrderDetailHotel" /> hotel reservation bridge id.</param>
    ''' <param name="LastName">The <see cref="OrderDetailHotel" /> last name.</param>
    Public Overridable Overloads Sub Fill( _
    ByVal OrderNumber As String, _
    ByVal OrderLineNumber As Decimal, _
    ByVal HotelReservationBridgeId As String, _
    ByVal LastName As String _
    ) Implements IOrderDetailHotels.Fill
        ' Reset runs first so that criteria left over from an earlier Fill or filter do not
        ' combine with the four key values added below.
        Filter.Reset()
        ' The filter names match the schema property names with KeyPosition 1 to 4, so a Fill with
        ' all four values targets one composite key.
        Filter.Add("OrderNumber", OrderNumber)
        ' The filter takes strings, so the decimal line number is converted with CStr. For
        ' example, 3D becomes "3". CStr follows the current culture, so a fractional value is
        ' written with that culture's decimal separator.
        Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
        Filter.Add("HotelReservationBridgeId", HotelReservationBridgeId)
        ' LastName goes into the filter exactly as given. This method applies no capitalization
        ' rule itself, even though the schema gives LastName the Name capitalization rule.
        Filter.Add("LastName", LastName)

        ' Control passes to the parameterless Fill overload, which takes over the filter state
        ' just built. All four criteria are always added, so Nothing or empty arguments are passed
        ' into the filter as they are.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds the specified <see cref="OrderDetailHotel" /> object to the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="OrderDetailHotel" /> object.</param>
    ''' <returns>Integer - index into collection.</returns>
    Public Function Add(ByVal Item As IOrderDetailHotel) As Integer Implements IOrderDetailHotels.Add
        ' The item is widened to IBusinessObject so the base Add accepts it. The index is worked
        ' out afterwards rather than returned by the base.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index assumes the new item was appended at the end. For example, a
        ' collection of two becomes three, and the method returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new <see cref="OrderDetailHotel" /> object to the collection.
    ''' </summary>
    ''' <returns>The new <see cref="OrderDetailHotel" /> object.</returns>
    Public Function AddNew() As IOrderDetailHotel Implements IOrderDetailHotels.AddNew
        ' The collection is viewed as a BindingList(Of IBusinessObject) so that the binding-list
        ' AddNew both creates the item and inserts it. The cast works only while the collection
        ' really is that list type, and the result is cast down to the item interface.
        Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IOrderDetailHotel)
    End Function

    ''' <summary>
    ''' Creates a new <see cref="OrderDetailHotel" /> object.  The object is not added to the collection.
    ''' </summary>
    ''' <returns>The new <see cref="OrderDetailHotel" /> object.</returns>
    Public Function CreateNew() As IOrderDetailHotel Implements IOrderDetailHotels.CreateNew
        ' CreateNew differs from AddNew because the object it builds is never inserted, and the
        ' caller must call Add to put it into the collection.
        Dim item As IBusinessObject

        item = BaseCreateNew()
        ' The flag marks the object as new, so later code can tell it apart from an object loaded
        ' by Fill.
        item.IsNewObjectFlag = True


        ' The cast relies on BaseCreateNew building an object of the resolved item type, which
        ' implements IOrderDetailHotel. Any other type raises InvalidCastException.
        Return CType(item, IOrderDetailHotel)
    End Function

    ''' <summary>
    ''' Removes the specified <see cref="OrderDetailHotel" /> object from the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="OrderDetailHotel" /> object.</param>
    Public Overloads Sub Remove(ByVal Item As IOrderDetailHotel) Implements IOrderDetailHotels.Remove
        ' The item is widened back to IBusinessObject so that the base Remove can find it among
        ' the stored entries.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Initializes the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' A fresh Schema is built on every call and registered only at the end, so a failure
        ' partway through leaves nothing added to Schemas.
        Dim newSchema As ISchema = New Schema
        ' The schema name is the full name of the list interface, which InitializeClass sets. If
        ' this ran before InitializeClass, _ListInterface would be Nothing and reading FullName
        ' would raise NullReferenceException.
        newSchema.Name = _ListInterface.FullName
        newSchema.ItemCaption = "Order Detail Hotel"
        newSchema.TableName = "ORDER_DETAIL_HOTEL"
        newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim orderNumberProperty As New StringValuePropertyInfo
        With orderNumberProperty
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Order Number"
            .Description = "This value property displays the Order Number."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 to 4 across OrderNumber, OrderLineNumber, HotelReservationBridgeId and
            ' LastName make up the record key, in the same order that Fill adds its filter
            ' entries.
            .KeyPosition = 1
            .MaxLength = 10
            ' The padding direction, padding character and prefix are stored on the property
            ' description, and applying them to the ten-character order number is left to the code
            ' that reads this schema.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = CChar("0")
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "ORDER_NO"
        End With
        newSchema.Add(orderNumberProperty)

        Dim orderLineNumberProperty As New DecimalValuePropertyInfo
        With orderLineNumberProperty
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Order Line Number"
            .Description = "This value property displays the Order Line Number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' The line number is limited to -999 through 999, and it is the second key part paired
            ' with OrderNumber.
            .MinValue = -999D
            .MaxValue = 999D
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "numeric"
        End With
        newSchema.Add(orderLineNumberProperty)

        Dim hotelReservationBridgeIdProperty As New StringValuePropertyInfo
        With hotelReservationBridgeIdProperty
            .Name = "HotelReservationBridgeId"
            .ColumnName = "HOTEL_RESERVATION_BRIDGE_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Reservation Bridge Id"
            .Description = "This value property displays the Hotel Reservation Bridge Id."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' The 8000 limit set here for the bridge id and several name fields matches their
            ' varchar TypeRef, unlike the shorter fixed limits on fields tied to named types.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(hotelReservationBridgeIdProperty)

        Dim lastNameProperty As New StringValuePropertyInfo
        With lastNameProperty
            .Name = "LastName"
            .ColumnName = "LAST_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Last Name"
            .Description = "This value property displays the Last Name."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MaxLength = 60
            ' The Name capitalization rule is recorded here for the last name and again for City,
            ' while State, CountryCode and the user fields use the Code rule.
            .Capitalization = CapitalizationRuleEnum.Name
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "LAST_NAME"
        End With
        newSchema.Add(lastNameProperty)

        Dim namePrefixProperty As New StringValuePropertyInfo
        With namePrefixProperty
            .Name = "NamePrefix"
            .ColumnName = "NAME_PREFIX"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Name Prefix"
            .Description = "This value property displays the Name Prefix."
            ' NamePrefix and the fields after it carry no IsRequired setting, so only the key
            ' fields, AddedOn, AddedBy and ConcurrencyId are marked required in this schema.
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(namePrefixProperty)

        Dim firstNameProperty As New StringValuePropertyInfo
        With firstNameProperty
            .Name = "FirstName"
            .ColumnName = "FIRST_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "First Name"
            .Description = "This value property displays the First Name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(firstNameProperty)

        Dim middleNameProperty As New StringValuePropertyInfo
        With middleNameProperty
            .Name = "MiddleName"
            .ColumnName = "MIDDLE_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Middle Name"
            .Description = "This value property displays the Middle Name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(middleNameProperty)

        Dim phoneProperty As New StringValuePropertyInfo
        With phoneProperty
            .Name = "Phone"
            .ColumnName = "PHONE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Phone"
            .Description = "This value property displays the Phone."
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(phoneProperty)

        Dim faxProperty As New StringValuePropertyInfo
        With faxProperty
            .Name = "Fax"
            .ColumnName = "FAX"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Fax"
            .Description = "This value property displays the Fax."
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(faxProperty)

        Dim emailAddressProperty As New StringValuePropertyInfo
        With emailAddressProperty
            .Name = "EmailAddress"
            .ColumnName = "EMAIL_ADDRESS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Email Address"
            .Description = "This value property displays the Email Address."
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = "^.+@[\w-]+\.\w+"
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "EMAIL_ADDRESS"
        End With
        newSchema.Add(emailAddressProperty)

        Dim address1Property As New StringValuePropertyInfo
        With address1Property
            .Name = "Address1"
            .ColumnName = "ADDRESS_1"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Address 1"
            .Description = "This value property displays the Address 1."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "ADDRESS_LINE"
        End With
        newSchema.Add(address1Property)

        Dim address2Property As New StringValuePropertyInfo
        With address2Property
            .Name = "Address2"
            .ColumnName = "ADDRESS_2"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Address 2"
            .Description = "This value property displays the Address 2."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "ADDRESS_LINE"
        End With
        newSchema.Add(address2Property)

        Dim cityProperty As New StringValuePropertyInfo
        With cityProperty
            .Name = "City"
            .ColumnName = "CITY"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "City"
            .Description = "This value property displays the City."
            .IsValueType = True
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.Name
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "ADDRESS_CITY"
        End With
        newSchema.Add(cityProperty)

        Dim stateProperty As New StringValuePropertyInfo
        With stateProperty
            .Name = "State"
            .ColumnName = "STATE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "State"
            .Description = "This value property displays the State."
            .IsValueType = True
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.Code
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "STATE_CODE"
        End With
        newSchema.Add(stateProperty)

        Dim postalCodeProperty As New StringValuePropertyInfo
        With postalCodeProperty
            .Name = "PostalCode"
            .ColumnName = "POSTAL_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Postal Code"
            .Description = "This value property displays the Postal Code."
            .IsValueType = True
            .MaxLength = 15
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "POSTAL_CODE"
        End With
        newSchema.Add(postalCodeProperty)

        Dim countryCodeProperty As New StringValuePropertyInfo
        With countryCodeProperty
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Country Code"
            .Description = "This value property displays the Country Code."
            .IsValueType = True
            .MaxLength = 5
            .Capitalization = CapitalizationRuleEnum.Code
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "COUNTRY_CODE"
        End With
        newSchema.Add(countryCodeProperty)

        Dim jobTitleProperty As New StringValuePropertyInfo
        With jobTitleProperty
            .Name = "JobTitle"
            .ColumnName = "JOB_TITLE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Job Title"
            .Description = "This value property displays the Job Title."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PublicValue
            ' JobTitle reuses the ADDRESS_LINE type reference with the same 80-character limit as
            ' the address lines, so its TypeRef says nothing about its meaning.
            .TypeRef = "ADDRESS_LINE"
        End With
        newSchema.Add(jobTitleProperty)

        Dim employerProperty As New StringValuePropertyInfo
        With employerProperty
            .Name = "Employer"
            .ColumnName = "EMPLOYER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Employer"
            .Description = "This value property displays the Employer."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "FULL_NAME"
        End With
        newSchema.Add(employerProperty)

        Dim roomBlockIdProperty As New DecimalValuePropertyInfo
        With roomBlockIdProperty
            .Name = "RoomBlockId"
            .ColumnName = "ROOM_BLOCK_ID"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Room Block Id"
            .Description = "This value property displays the Room Block Id."
            .IsValueType = True
            ' The room block id allows up to eighteen digits either side of zero, which is much
            ' wider than the three digits allowed for OrderLineNumber.
            .MinValue = -999999999999999999D
            .MaxValue = 999999999999999999D
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "numeric"
        End With
        newSchema.Add(roomBlockIdProperty)

        Dim hotelReservationIdProperty As New StringValuePropertyInfo
        With hotelReservationIdProperty
            .Name = "HotelReservationId"
            .ColumnName = "HOTEL_RESERVATION_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Reservation Id"
            .Description = "This value property displays the Hotel Reservation Id."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "varchar"
        End With
        newSchema.Add(hotelReservationIdProperty)

        Dim hotelNameProperty As New StringValuePropertyInfo
        With hotelNameProperty
            .Name = "HotelName"
            .ColumnName = "HOTEL_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Name"
            .Description = "This value property displays the Hotel Name."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "FULL_NAME"
        End With
        newSchema.Add(hotelNameProperty)

        Dim reservationStartDateProperty As New DateValuePropertyInfo
        With reservationStartDateProperty
            .Name = "ReservationStartDate"
            .ColumnName = "RESERVATION_START_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Reservation Start Date"
            .Description = "This value property displays the Reservation Start Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "datetime"
        End With
        newSchema.Add(reservationStartDateProperty)

        Dim reservationEndDateProperty As New DateValuePropertyInfo
        With reservationEndDateProperty
            .Name = "ReservationEndDate"
            .ColumnName = "RESERVATION_END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Reservation End Date"
            .Description = "This value property displays the Reservation End Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "datetime"
        End With
        newSchema.Add(reservationEndDateProperty)

        Dim roomDescriptionProperty As New StringValuePropertyInfo
        With roomDescriptionProperty
            .Name = "RoomDescription"
            .ColumnName = "ROOM_DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Room Description"
            .Description = "This value property displays the Room Description."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        newSchema.Add(roomDescriptionProperty)

        Dim numberOfGuestsProperty As New IntegerValuePropertyInfo
        With numberOfGuestsProperty
            .Name = "NumberOfGuests"
            .ColumnName = "NUMBER_OF_GUESTS"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Number Of Guests"
            .Description = "This value property displays the Number Of Guests."
            .IsValueType = True
            ' The guest count is stored as an Int32 but bounded to five digits, from -99999 to
            ' 99999, by the schema rather than by the type.
            .MinValue = -99999
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "COUNT_SMALL"
        End With
        newSchema.Add(numberOfGuestsProperty)

        Dim roomRateProperty As New DecimalValuePropertyInfo
        With roomRateProperty
            .Name = "RoomRate"
            .ColumnName = "ROOM_RATE"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Room Rate"
            .Description = "This value property displays the Room Rate."
            .IsValueType = True
            ' The room rate bounds allow ten whole digits and two decimal places. For example,
            ' 9999999999.99 is the largest value in range.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "PRICE"
        End With
        newSchema.Add(roomRateProperty)

        Dim currencyCodeProperty As New StringValuePropertyInfo
        With currencyCodeProperty
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Currency Code"
            .Description = "This value property displays the Currency Code."
            .IsValueType = True
            .MaxLength = 6
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "CURRENCY"
        End With
        newSchema.Add(currencyCodeProperty)

        Dim errorDescriptionProperty As New StringValuePropertyInfo
        With errorDescriptionProperty
            .Name = "ErrorDescription"
            .ColumnName = "ERROR_DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Error Description"
            .Description = "This value property displays the Error Description."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        newSchema.Add(errorDescriptionProperty)

        Dim addedOnProperty As New DateValuePropertyInfo
        With addedOnProperty
            .Name = "AddedOn"
            ' The audit fields map to the ADDDATE, ADDOPER, MODDATE and MODOPER columns. The added
            ' pair is required, and the changed pair is optional because it is empty until a
            ' record is modified.
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "datetime"
        End With
        newSchema.Add(addedOnProperty)

        Dim addedByProperty As New StringValuePropertyInfo
        With addedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Code
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(addedByProperty)

        Dim changedOnProperty As New DateValuePropertyInfo
        With changedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "datetime"
        End With
        newSchema.Add(changedOnProperty)

        Dim changedByProperty As New StringValuePropertyInfo
        With changedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Code
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(changedByProperty)

        Dim concurrencyIdProperty As New LongValuePropertyInfo
        With concurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the Concurrency Id."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is required and stored as Int64 within plus or minus twelve nines.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "CONCURRENCY_ID"
        End With
        newSchema.Add(concurrencyIdProperty)

        Dim registrantTypeCodeProperty As New StringValuePropertyInfo
        With registrantTypeCodeProperty
            .Name = "RegistrantTypeCode"
            .ColumnName = "REGISTRANT_TYPE_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Registrant Type"
            .Description = "This value property displays the Registrant Type Code."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Code
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "CODE_CODE"
        End With
        newSchema.Add(registrantTypeCodeProperty)

        Dim registrantTypeProperty As New StringValuePropertyInfo
        With registrantTypeProperty
            .Name = "RegistrantType"
            .ColumnName = "REGISTRANT_TYPE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "RegistrantType"
            .Description = "This value property displays the Registrant Type."
            .IsValueType = True
            ' RegistrantType and HotelReservationStatus set no MaxLength or IsRequired, so they
            ' take whatever defaults StringValuePropertyInfo provides.
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "SHORT_DESCRIPTION"
        End With
        newSchema.Add(registrantTypeProperty)

        Dim hotelReservationStatusProperty As New StringValuePropertyInfo
        With hotelReservationStatusProperty
            .Name = "HotelReservationStatus"
            .ColumnName = "HOTEL_RESERVATION_STATUS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Reservation Status"
            .Description = "This value property displays the Hotel Reservation Status."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        newSchema.Add(hotelReservationStatusProperty)

        Dim orderDetailProperty As New ListPropertyInfo
        With orderDetailProperty
            .Name = "OrderDetail"
            ' This entry is a list property with no column. Its type is the single-item interface
            ' IOrderDetail, and the relationship target is the IOrderDetails collection.
            .Type = GetType(IOrderDetail)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Order Detail"
            .Description = "This list property displays the Order Detail information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
            .Relationship.MinOccurs = 0
            ' MinOccurs 0 and MaxOccurs 1 allow at most one related order detail per hotel record,
            ' and allow none at all.
            .Relationship.MaxOccurs = 1
            ' The two pairs join on OrderNumber and OrderLineNumber, the first two key parts. The
            ' SetChildValueOnAdd flag is recorded on each pair for the relationship code to act on
            ' when a related item is added.
            .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.SetChildValueOnAdd))
            .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.SetChildValueOnAdd))
            ' RelationshipType Parent marks the order detail as the parent side, so the hotel
            ' records hang beneath one order line.
            .Relationship.RelationshipType = RelationshipTypeEnum.Parent
            .AccessModifier = AccessModifiers.PublicValue
        End With
        newSchema.Add(orderDetailProperty)

        Dim hotelReservationURLProperty As New StringValuePropertyInfo
        With hotelReservationURLProperty
            ' HotelReservationURL and HotelReservationFor set no ColumnName, so neither is tied to
            ' a column of ORDER_DETAIL_HOTEL, even though both keep the StoredProperty type.
            .Name = "HotelReservationURL"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Reservation URL"
            .Description = "This transient property displays the Hotel Reservation URL."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
        End With
        newSchema.Add(hotelReservationURLProperty)

        Dim hotelReservationForProperty As New StringValuePropertyInfo
        With hotelReservationForProperty
            .Name = "HotelReservationFor"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.StoredProperty
            .Caption = "Hotel Reservation For"
            .Description = "This transient property displays the Hotel Reservation  For."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicValue
        End With
        newSchema.Add(hotelReservationForProperty)

        ' The schema is registered only after every property has been added, so code that reads
        ' Schemas sees the complete definition.
        Schemas.Add(newSchema)
    End Sub

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Being Shared, this method needs no instance, which lets binding code ask for descriptors
    ''' before any collection exists. It describes the item type, not the collection.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim pdc As PropertyDescriptorCollection, t As Type, pi As Reflection.MethodInfo
        ' The item type is resolved again through Global.App rather than through _ItemType,
        ' because a Shared method cannot read instance fields. If no type were mapped, t would be
        ' Nothing and the next line would raise NullReferenceException.
        t = [Global].App.GetAPITypeForInterface(GetType(IOrderDetailHotel))
        ' FlattenHierarchy includes public static methods inherited from base types, so a
        ' PropertyDescriptors method declared on an ancestor of the item type is found as well.
        pi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If pi Is Nothing Then
            ' When the item type offers no such method, the standard component-model descriptors
            ' from TypeDescriptor are returned instead.
            pdc = TypeDescriptor.GetProperties(t)
        Else
            ' The method is static, so it is invoked with no target and no arguments, and its
            ' result is cast to PropertyDescriptorCollection. Any other return type raises
            ' InvalidCastException.
            pdc = CType(pi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
        Return pdc
    End Function

#End Region

End Class
End Namespace

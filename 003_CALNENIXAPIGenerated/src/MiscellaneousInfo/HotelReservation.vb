' Defines data-bound business objects for hotel reservations and for the people sharing a
' reservation. Each one stores its values through the base class's `Getter`/`Setter` by property
' name. `HotelReservationSharings` is the collection for sharing rows: `InitializeClass` resolves
' its list and item types, `InitializeSchema` maps each property to a column of the
' `HOTEL_RESERVATION_SHARING` table, and `Fill` filters by the three key columns.
' `HotelReservationSharing` is the item type that `HotelReservationSharings` creates. Each item
' reports its container through `ContainerType`. Each class's `PropertyDescriptors` gives
' grid-style binding a fixed column order.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Reflection
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace MiscellaneousInfo

''' <summary>
''' Reservation record whose properties read and write named values held by the `BusinessObject`
''' base, and which implements `IHotelReservation` so callers can work through the interface.
''' </summary>
<Serializable(), System.ComponentModel.Description("Hotel Reservation")> _
Public Class HotelReservation
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation


#Region " Constructors "

		''' <summary>
		''' All five constructors only forward to the base, so any setup such as attaching to a
		''' container, loading a `DataRow` or restoring from serialization happens there.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region 'Constructors

		''' <summary>
		''' Names the collection type that holds this item, so the base can tie a standalone
		''' reservation to the matching list class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type 'ContainerType
			Get
				Return GetType(HotelReservations)
			End Get
		End Property 'ContainerType


#Region " Properties "

		''' <summary>
		''' Every data property follows this pattern: the string passed to `Getter`/`Setter` must
		''' match the property name exactly, or the value goes to a different key. Under Option
		''' Strict the `CType` is needed because `Getter` returns `Object`.
		''' </summary>
		Public Overridable Property [HotelReservationId]() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.HotelReservationId
			Get
				Return CType(Getter("HotelReservationId"),Long)
			End Get
			Set(ByVal Value As Long)
				Setter("HotelReservationId", Value)
			End Set
		End Property 'HotelReservationId

		Public Overridable Property [FacilityMasterCustomer]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.FacilityMasterCustomer
			Get
				Return CType(Getter("FacilityMasterCustomer"),String)
			End Get
			Set(ByVal Value As String)
				Setter("FacilityMasterCustomer", Value)
			End Set
		End Property 'FacilityMasterCustomer

		Public Overridable Property [FacilitySubCustomer]() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.FacilitySubCustomer
			Get
				Return CType(Getter("FacilitySubCustomer"),Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("FacilitySubCustomer", Value)
			End Set
		End Property 'FacilitySubCustomer

		''' <summary>
		''' Holds a code object rather than raw text; `RoomTypeCodeString` below gives the text form
		''' of the same value.
		''' </summary>
		Public Overridable Property [RoomTypeCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.RoomTypeCode
			Get
				Return CType(Getter("RoomTypeCode"),CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("RoomTypeCode", Value)
			End Set
		End Property 'RoomTypeCode

        ''' <summary>
        ''' Has no `Implements` clause, so this text view is only reachable on the concrete class.
        ''' The getter passes `True` as the second argument to `Getter` to ask for the string form
        ''' of the stored code. The setter reads the current `RoomTypeCode` to reach its `List`, so
        ''' a code object must already be present before assigning text. It then sets the result
        ''' through `RoomTypeCode`, so the value still passes through `Setter`.
        ''' </summary>
        Public Property [RoomTypeCodeString]() As String
            Get
                Return CType(Getter("RoomTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.RoomTypeCode = Me.RoomTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' For the date properties, converting an empty `Getter` result with `CType` gives `Date`'s
        ''' default value rather than Nothing, because `Date` is a value type.
        ''' </summary>
        Public Overridable Property [ArrivalDate]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.ArrivalDate
			Get
				Return CType(Getter("ArrivalDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("ArrivalDate", Value)
			End Set
		End Property 'ArrivalDate

		Public Overridable Property [DepartureDate]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.DepartureDate
			Get
				Return CType(Getter("DepartureDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("DepartureDate", Value)
			End Set
		End Property 'DepartureDate

		Public Overridable Property [RequestDate]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.RequestDate
			Get
				Return CType(Getter("RequestDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("RequestDate", Value)
			End Set
		End Property 'RequestDate

		Public Overridable Property [GroupNumber]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.GroupNumber
			Get
				Return CType(Getter("GroupNumber"),String)
			End Get
			Set(ByVal Value As String)
				Setter("GroupNumber", Value)
			End Set
		End Property 'GroupNumber

		Public Overridable Property [MasterCustomerId]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"),String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property 'MasterCustomerId

		Public Overridable Property [SubCustomerId]() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property 'SubCustomerId

		''' <summary>
		''' Stored as `Integer`; nothing in this setter checks its range, so any limits must come
		''' from the base's `Setter` or the schema.
		''' </summary>
		Public Overridable Property [RequestedRooms]() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.RequestedRooms
			Get
				Return CType(Getter("RequestedRooms"),Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("RequestedRooms", Value)
			End Set
		End Property 'RequestedRooms

		Public Overridable Property [CCName]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.CCName
			Get
				Return CType(Getter("CCName"),String)
			End Get
			Set(ByVal Value As String)
				Setter("CCName", Value)
			End Set
		End Property 'CCName

		Public Overridable Property [CCReference]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.CCReference
			Get
				Return CType(Getter("CCReference"),String)
			End Get
			Set(ByVal Value As String)
				Setter("CCReference", Value)
			End Set
		End Property 'CCReference

		Public Overridable Property [CCExpirationDate]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.CCExpirationDate
			Get
				Return CType(Getter("CCExpirationDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("CCExpirationDate", Value)
			End Set
		End Property 'CCExpirationDate

		Public Overridable Property [Comments]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.Comments
			Get
				Return CType(Getter("Comments"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property 'Comments

		Public Overridable Property [NotificationDate]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.NotificationDate
			Get
				Return CType(Getter("NotificationDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("NotificationDate", Value)
			End Set
		End Property 'NotificationDate

		''' <summary>
		''' Same code-object pattern as `RoomTypeCode`; `NotificationCodeString` below is its text
		''' wrapper.
		''' </summary>
		Public Overridable Property [NotificationCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.NotificationCode
			Get
				Return CType(Getter("NotificationCode"),CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("NotificationCode", Value)
			End Set
		End Property 'NotificationCode

        ''' <summary>
        ''' Like `RoomTypeCodeString`, this setter dereferences the current `NotificationCode` to
        ''' find its code list before replacing the value.
        ''' </summary>
        Public Property [NotificationCodeString]() As String
            Get
                Return CType(Getter("NotificationCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.NotificationCode = Me.NotificationCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The audit fields and `ConcurrencyId` have no setter here, so callers can only read them;
        ''' their values arrive through whatever the base loads.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.AddedBy
			Get
				Return CType(Getter("AddedBy"),String)
			End Get
		End Property 'AddedBy

		Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.AddedOn
			Get
				Return CType(Getter("AddedOn"),Date)
			End Get
		End Property 'AddedOn

		Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.ChangedBy
			Get
				Return CType(Getter("ChangedBy"),String)
			End Get
		End Property 'ChangedBy

		Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.ChangedOn
			Get
				Return CType(Getter("ChangedOn"),Date)
			End Get
		End Property 'ChangedOn

		Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"),Long)
			End Get
		End Property 'ConcurrencyId

		''' <summary>
		''' Read-only child collection fetched through `Getter` like any scalar, so the object
		''' behind it comes from the base, not from this class.
		''' </summary>
		Public Overridable ReadOnly Property [Details]() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails Implements CALNENIX.API.MiscellaneousInfo.IHotelReservation.Details
			Get
				Return CType(Getter("Details"),CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
			End Get
		End Property 'Details

#End Region 'Properties

        ''' <summary>
        ''' Builds a bindable descriptor list in a fixed order. `Members(21)` declares indexes 0
        ''' through 21, which is 22 names. `Details` and the two String wrapper properties are not
        ''' among the names. Adding a data property means enlarging the array and inserting its name
        ''' at the wanted position.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim Members(21) As String, Attributes(0) As Attribute


            Members(0) = "HotelReservationId"

            Members(1) = "FacilityMasterCustomer"

            Members(2) = "FacilitySubCustomer"

            Members(3) = "RoomTypeCode"

            Members(4) = "ArrivalDate"

            Members(5) = "DepartureDate"

            Members(6) = "RequestDate"

            Members(7) = "GroupNumber"

            Members(8) = "MasterCustomerId"

            Members(9) = "SubCustomerId"

            Members(10) = "RequestedRooms"

            Members(11) = "CCName"

            Members(12) = "CCReference"

            Members(13) = "CCExpirationDate"

            Members(14) = "Comments"

            Members(15) = "NotificationDate"

            Members(16) = "NotificationCode"

            Members(17) = "AddedBy"

            Members(18) = "AddedOn"

            Members(19) = "ChangedBy"

            Members(20) = "ChangedOn"

            Members(21) = "ConcurrencyId"


            ' Only descriptors marked `Bindable(True)` are requested from the type cache.
            Attributes(0) = New ComponentModel.BindableAttribute(True)

            ' Resolves the concrete API type registered for the interface rather than using
            ' `HotelReservation` directly, so a registered subclass supplies the descriptors.
            ' `Sort` then orders them by the `Members` names.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservation)), Attributes).Sort(Members)
        End Function 'PropertyDescriptors
End Class 'HotelReservation

''' <summary>
''' Collection of `IHotelReservationSharing` items. This class defines the table schema used to load
''' them and offers typed accessors over the base collection.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Hotel Reservation Sharing objects"), System.ComponentModel.ListBindable(True)>
Public Class HotelReservationSharings
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharings


#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a collection scoped by the given organization and organization-unit identifiers,
		''' passed straight to the base.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a named collection owned by a parent business object; `InitializeClass` keeps a
		''' name given here because it only assigns a default when the name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region 'Constructors


#Region " Initializers "
		''' <summary>
		''' Sets the list and item interfaces first and then resolves each one to its registered API
		''' type. `InitializeSchema` reads `_ListInterface.FullName`, so it depends on this method
		''' having run first.
		''' </summary>
		Protected Overloads Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "HotelReservationSharings"
			CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
			_ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharings)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub


		''' <summary>
		''' Describes the table and all eight properties in one schema object. `KeyPosition` 1 to 3
		''' makes `ReservationId`, `ShareLastName` and `ShareFirstName` the composite key, the same
		''' three values that the `Fill` overload filters on.
		''' </summary>
		Protected Overloads Overrides Sub InitializeSchema()
			Dim ListInfo As CALNENIX.API.Core.ISchema
			Dim Property_HotelReservationSharing_ReservationId As CALNENIX.API.Core.LongValuePropertyInfo
			Dim Property_HotelReservationSharing_ShareLastName As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_HotelReservationSharing_ShareFirstName As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_HotelReservationSharing_AddedBy As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_HotelReservationSharing_AddedOn As CALNENIX.API.Core.DateValuePropertyInfo
			Dim Property_HotelReservationSharing_ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_HotelReservationSharing_ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
			Dim Property_HotelReservationSharing_ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo

			'-- initialize the new schema object
			ListInfo = New CALNENIX.API.Core.Schema

			'-- schema.Name <- GetType(Interface).FullName
			'-- schema.TableName and .ItemCaption should not be localized
			ListInfo.Name = Me._ListInterface.FullName
			' Per the comment above, the caption and table name are fixed literals, while the
			' schema name comes from the interface type's full name.
			ListInfo.ItemCaption = "Hotel Reservation Sharing"
			ListInfo.TableName = "HOTEL_RESERVATION_SHARING"
			ListInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			'-- Initialize properties

			Property_HotelReservationSharing_ReservationId = New CALNENIX.API.Core.LongValuePropertyInfo
			With Property_HotelReservationSharing_ReservationId
				.Name = "ReservationId"
				.ColumnName = "RESERVATION_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Reservation ID"
				.Description = "This value property displays the reservation ID."
				.IsValueType = True
				.IsRequired = True
				' First key column; `IsRequired` together with the key position means a row needs
				' this value.
				.KeyPosition = 1
				' The range allows at most twelve digits on either side of zero, which is narrower
				' than the full range of `Long`.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With 'Property_HotelReservationSharing_ReservationId
			ListInfo.Add(Property_HotelReservationSharing_ReservationId)

			Property_HotelReservationSharing_ShareLastName = New CALNENIX.API.Core.StringValuePropertyInfo
			With Property_HotelReservationSharing_ShareLastName
				.Name = "ShareLastName"
				.ColumnName = "SHARE_LAST_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Share Last Name"
				.Description = "This value property displays the last name."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				' Last names are limited to 60 characters and use word capitalization.
				.MaxLength = 60
				.Capitalization = CapitalizationRuleEnum.Words
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "LAST_NAME"
			End With
			ListInfo.Add(Property_HotelReservationSharing_ShareLastName)

			Property_HotelReservationSharing_ShareFirstName = New CALNENIX.API.Core.StringValuePropertyInfo
			With Property_HotelReservationSharing_ShareFirstName
				.Name = "ShareFirstName"
				.ColumnName = "SHARE_FIRST_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Share First Name"
				.Description = "This value property displays the first name."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				' The first name allows 8000 characters, uses a different `TypeRef` from the last
				' name and sets no capitalization rule.
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "varchar"
			End With
			ListInfo.Add(Property_HotelReservationSharing_ShareFirstName)

			Property_HotelReservationSharing_AddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
			With Property_HotelReservationSharing_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				' User ids are limited to 20 characters and use the upper-case rule.
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With 'Property_HotelReservationSharing_AddedBy
			ListInfo.Add(Property_HotelReservationSharing_AddedBy)

			Property_HotelReservationSharing_AddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
			With Property_HotelReservationSharing_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With 'Property_HotelReservationSharing_AddedOn
			ListInfo.Add(Property_HotelReservationSharing_AddedOn)

			Property_HotelReservationSharing_ChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
			With Property_HotelReservationSharing_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				' Unlike `AddedBy`, no `IsRequired` is set for `ChangedBy` or `ChangedOn`, so they
				' keep whatever the property info's default is.
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			ListInfo.Add(Property_HotelReservationSharing_ChangedBy)

			Property_HotelReservationSharing_ChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
			With Property_HotelReservationSharing_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With 'Property_HotelReservationSharing_ChangedOn
			ListInfo.Add(Property_HotelReservationSharing_ChangedOn)

			Property_HotelReservationSharing_ConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
			With Property_HotelReservationSharing_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				' A new row starts with concurrency id 0 unless a value is loaded.
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With 'Property_HotelReservationSharing_ConcurrencyId
			ListInfo.Add(Property_HotelReservationSharing_ConcurrencyId)

			' The schema takes effect only once it is added to `Schemas`; properties added to
			' `ListInfo` after this line would still be in the same object.
			Me.Schemas.Add(ListInfo)
		End Sub 'InitializeSchema
#End Region 'Initializers


#Region " Item Accessors "
		''' <summary>
		''' Shadows the base indexer to return the typed interface. An index outside 0 to Count-1
		''' returns Nothing instead of throwing; for example, with three items, index 3 or -1 gives
		''' Nothing. `And` evaluates both comparisons, which is harmless here because neither one
		''' has side effects.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing
			Get
				'-- If the collection contains any items then cast that object to the given type and
				'   return it to the caller
				If(nIndex >= 0 And nIndex < Me.Items.Count)Then Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing)
				Return Nothing
			End Get
		End Property 'Item
#End Region 'Item Accessors


#Region " Fill Methods "

		''' <summary>
		''' Clears any earlier filter first, so repeated calls do not combine criteria. `CStr`
		''' converts the numeric id, so 42 becomes "42". The base `Fill()` then loads using the
		''' three key filters.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ReservationId As Long, ByVal ShareLastName As String, ByVal ShareFirstName As String)
			Filter.Reset()
			Filter.Add("ReservationId", CStr(ReservationId))
			Filter.Add("ShareLastName", ShareLastName)
			Filter.Add("ShareFirstName", ShareFirstName)
			Fill()
		End Sub 'Fill

#End Region 'Fill Methods

#Region " Add and Remove "

		''' <summary>
		''' Returns `Count - 1` after the base add, which is the new item's index only if the base
		''' appends at the end; adding to an empty collection returns 0.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing) As Integer 'Add
			MyBase.Add(Item)
			Return Count - 1
		End Function 'Add

		''' <summary>
		''' Delegates fully to the base and casts the result to the item interface.
		''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing 'AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing)
		End Function 'AddNew

		''' <summary>
		''' Gets an object from `BaseCreateNew` and sets `IsNewObjectFlag` to True before returning
		''' it; `AddNew` above does not set this flag itself.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing 'CreateNew
        Dim obj As CALNENIX.API.Core.IBusinessObject
			obj = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing)
		End Function 'CreateNew


		''' <summary>
		''' Typed wrapper that passes the item to the base `Remove`.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing) 'Remove
			MyBase.Remove(Item)
		End Sub 'Remove
#End Region 'Add and Remove

        ''' <summary>
        ''' Looks for a public static `PropertyDescriptors` on the resolved item type.
        ''' `FlattenHierarchy` lets a static method inherited from a base class count as well. If
        ''' one is found it is invoked with no arguments; otherwise all properties come from
        ''' `TypeDescriptor`. For the `HotelReservationSharing` class below, the method exists, so
        ''' its ordered list is used.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim obj As Type, Members As MethodInfo, oParmList As Object()

            obj = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing))
            Members = CType(obj.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy), MethodInfo)
            If Members Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(obj)
            Else
                oParmList = Nothing
                Return CType(Members.Invoke(Nothing, oParmList), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function 'PropertyDescriptors
End Class 'HotelReservationSharings

''' <summary>
''' Item type for `HotelReservationSharings`. Like `HotelReservation`, it stores its values through
''' the base `Getter`/`Setter` by property name.
''' </summary>
<Serializable(), System.ComponentModel.Description("Hotel Reservation Sharing")> _
Public Class HotelReservationSharing
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing


#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region 'Constructors

		''' <summary>
		''' Points back to `HotelReservationSharings`, pairing with the `_ItemType` that the
		''' collection resolves in `InitializeClass`.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type 'ContainerType
			Get
				Return GetType(HotelReservationSharings)
			End Get
		End Property 'ContainerType


#Region " Properties "

		''' <summary>
		''' The three writable properties are the schema's key columns, so changing any of them
		''' changes which row this item identifies.
		''' </summary>
		Public Overridable Property [ReservationId]() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ReservationId
			Get
				Return CType(Getter("ReservationId"),Long)
			End Get
			Set(ByVal Value As Long)
				Setter("ReservationId", Value)
			End Set
		End Property 'ReservationId

		Public Overridable Property [ShareLastName]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ShareLastName
			Get
				Return CType(Getter("ShareLastName"),String)
			End Get
			Set(ByVal Value As String)
				Setter("ShareLastName", Value)
			End Set
		End Property 'ShareLastName

		Public Overridable Property [ShareFirstName]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ShareFirstName
			Get
				Return CType(Getter("ShareFirstName"),String)
			End Get
			Set(ByVal Value As String)
				Setter("ShareFirstName", Value)
			End Set
		End Property 'ShareFirstName

		''' <summary>
		''' The audit fields and `ConcurrencyId` are read-only on the item even though the schema
		''' marks their columns `ReadWrite`.
		''' </summary>
		Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.AddedBy
			Get
				Return CType(Getter("AddedBy"),String)
			End Get
		End Property 'AddedBy

		Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.AddedOn
			Get
				Return CType(Getter("AddedOn"),Date)
			End Get
		End Property 'AddedOn

		Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ChangedBy
			Get
				Return CType(Getter("ChangedBy"),String)
			End Get
		End Property 'ChangedBy

		Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ChangedOn
			Get
				Return CType(Getter("ChangedOn"),Date)
			End Get
		End Property 'ChangedOn

		Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"),Long)
			End Get
		End Property 'ConcurrencyId

#End Region 'Properties

        ''' <summary>
        ''' `Members(7)` declares eight names, which covers every property this class defines, in
        ''' the same order as the schema. Only descriptors marked `Bindable(True)` are requested,
        ''' and they are then sorted to match this list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim Members(7) As String, Attributes(0) As Attribute


            Members(0) = "ReservationId"

            Members(1) = "ShareLastName"

            Members(2) = "ShareFirstName"

            Members(3) = "AddedBy"

            Members(4) = "AddedOn"

            Members(5) = "ChangedBy"

            Members(6) = "ChangedOn"

            Members(7) = "ConcurrencyId"


            Attributes(0) = New ComponentModel.BindableAttribute(True)

            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharing)), Attributes).Sort(Members)
        End Function 'PropertyDescriptors
End Class 'HotelReservationSharing


End Namespace 'CALNENIX.API.Generated.MiscellaneousInfo

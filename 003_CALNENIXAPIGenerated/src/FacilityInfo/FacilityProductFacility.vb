' Defines a product-to-facility business object and a typed collection of facility rooms, both
' built on generic bases that hold values by property name. The item class turns each name-based
' read from Getter into a typed value with CLng, CStr, CInt, CDate or DirectCast, and sends writes
' through Setter, so each name string must match a schema property exactly. The rooms collection
' describes its table in InitializeSchema: column names, a four-part key, value ranges, a room
' lookup and a link to meeting-room detail. InitializeClass fills the interface and type fields
' that InitializeSchema and the item lookups read. Both classes expose a shared
' PropertyDescriptors for data binding.
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace FacilityInfo
	
    ''' <summary>
    ''' Links a product to a facility identified by a master customer string and a sub customer
    ''' number. Value properties read and write through the base class by name, and the audit and
    ''' concurrency fields have only Get accessors here.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("Facility Product Facility")> _
    Public Class FacilityProductFacility
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility
	
		#Region "Class Variables"
		
		''' <summary>
		''' Backs the read-only FacilityName. It starts as an empty string rather than Nothing, so
		''' FacilityName returns empty until Friend code in the same assembly assigns it.
		''' </summary>
		Friend _FacilityName As String = String.Empty
		
		#End Region
		
		#Region "Initialize Class With Defaults"
		
		''' <summary>
		''' Every constructor only forwards to the base. The overloads take an owning collection, a
		''' collection plus a DataRow, a schema, or serialization data.
		''' </summary>
		Public Sub New()
			
			MyBase.New()
			
		End Sub
		
		Public Sub New( _
			ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			
			MyBase.New(Container)
			
		End Sub
		
		Public Sub New( _
			ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			
			MyBase.New(Container, Row)
			
		End Sub
		
		Public Sub New( _
			ByVal Schema As CALNENIX.API.Core.ISchema)
			
			MyBase.New(Schema)
			
		End Sub
		
		''' <summary>
		''' This constructor has the signature that runtime serialization uses, which goes with the
		''' Serializable attribute above. All state restoration is left to the base.
		''' </summary>
		Public Sub New( _
			ByVal info As SerializationInfo, _
			ByVal context As StreamingContext)
			
			MyBase.New(info, context)
			
		End Sub
		
		#End Region
		
		#Region "Properties"
		
		''' <summary>
		''' Tells the base which collection type owns items of this class. Each instance is paired
		''' with FacilityProductFacilities.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			
			Get
				
				Return GetType(FacilityProductFacilities)
				
			End Get
			
		End Property
		
		'''<summary>
		'''This value property displays the product ID.
		'''</summary>
		Public Overridable Property ProductId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.ProductId

			Get
                ' Option Strict forbids implicit narrowing from the Object that Getter returns, so
                ' each getter converts explicitly. CLng turns Nothing into 0 but throws
                ' InvalidCastException on DBNull.
                Return CLng(Getter("ProductId"))
			End Get
			Set(ByVal Value As Long)
                Setter("ProductId", Value)
			End Set

		End Property

		'''<summary>
		'''This value property displays the facility ID.
		'''</summary>
		Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.FacilityMasterCustomer

			Get
                Return CStr(Getter("FacilityMasterCustomer"))
			End Get
			Set(ByVal Value As String)
                Setter("FacilityMasterCustomer", Value)
			End Set

		End Property

		'''<summary>
		'''This value property displays the facility subcustomer ID.
		'''</summary>
		Public Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.FacilitySubCustomer

			Get
                ' CInt throws OverflowException for a stored value outside the Integer range. The
                ' rooms schema limits the sub customer to -999 through 999.
                Return CInt(Getter("FacilitySubCustomer"))
			End Get
			Set(ByVal Value As Integer)
                Setter("FacilitySubCustomer", Value)
			End Set

		End Property

		'''<summary>
		'''This value property displays the name of the person who added the record.
		'''</summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.AddedBy

			Get
                ' The audit fields have no Set accessor, so callers can only read what the base
                ' already holds.
                Return CStr(Getter("AddedBy"))
			End Get

		End Property

		'''<summary>
		'''This value property displays the date the record was added.
		'''</summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.AddedOn

			Get
                Return CDate(Getter("AddedOn"))
			End Get

		End Property

		'''<summary>
		'''This value property displays the name of the person who last modified the record.
		'''</summary>
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.ChangedBy

			Get
                Return CStr(Getter("ChangedBy"))
			End Get

		End Property

		'''<summary>
		'''This value property displays the date the record was last modified.
		'''</summary>
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.ChangedOn

			Get
                Return CDate(Getter("ChangedOn"))
			End Get

		End Property

		'''<summary>
		'''This value property displays the concurrency ID.
		'''</summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.ConcurrencyId

			Get
                Return CLng(Getter("ConcurrencyId"))
			End Get

		End Property

		Public Overridable ReadOnly Property Rooms() As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.Rooms

			Get
                ' DirectCast does no conversion. The object stored under "Rooms" must already
                ' implement the rooms interface, or else be Nothing, which passes through
                ' unchanged. Any other type throws InvalidCastException.
                Return DirectCast(Getter("Rooms"), CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms)
			End Get

		End Property

		Public Overridable ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.FacilityInfo

			Get
                Return DirectCast(Getter("FacilityInfo"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get

		End Property

		Public Overridable ReadOnly Property FacilityDetail() As CALNENIX.API.CustomerInfo.ICustomerFacility Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.FacilityDetail

			Get
                ' Like FacilityInfo, this related object is typed by a CustomerInfo interface and
                ' not by a FacilityInfo one.
                Return DirectCast(Getter("FacilityDetail"), CALNENIX.API.CustomerInfo.ICustomerFacility)
			End Get

		End Property

		Public Overridable ReadOnly Property FacilityName() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacility.FacilityName

			Get
				' Reads the field directly instead of calling Getter. The value therefore sits
				' outside the base's name-keyed storage and is not among the names sorted in
				' PropertyDescriptors.
				Return _FacilityName
			End Get

		End Property

		#End Region
		
		#Region "Property Descriptors"
		
		''' <summary>
		''' Shared, so a binding tool can call it without an instance. The properties are taken from
		''' the type that App maps to the interface, which may differ from this class.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			
			'properties to include in the property descriptor collection
			Dim propertyList() As String = New String() _
				{ _
					"ProductId", _
					"FacilityMasterCustomer", _
					"FacilitySubCustomer", _
					"AddedBy", _
					"AddedOn", _
					"ChangedBy", _
					"ChangedOn", _
					"ConcurrencyId"}
			
			'attributes with which to filter properties
			Dim attributes(0) As System.Attribute
			' The filtered property lookup takes an attribute array. The only criterion here is
			' Bindable(True).
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			
			'get filtered property descriptors
			Dim descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacility)), attributes)
			
			' Sort returns a new collection with the listed names first, in the given order, and
			' any other descriptors after them in the default order. For example, ProductId comes
			' first and ConcurrencyId eighth.
			Return descriptors.Sort(propertyList)
			
		End Function
		
		#End Region
		
	End Class
	
	'''<summary>
	'''A collection of FacilityProductFacilityRoom objects.
	'''</summary>
	<System.Serializable, _
	 System.ComponentModel.Bindable(True), _
	 System.ComponentModel.ListBindable(True), _
	 System.ComponentModel.Description("A collection of FacilityProductFacilityRoom objects.")> _
	Public Class FacilityProductFacilityRooms
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms

		#Region "Initialize Class With Defaults"
		
		''' <summary>
		''' The constructors only forward to the base collection. The overloads take organisation
		''' IDs, a name plus the parent business object, or serialization data.
		''' </summary>
		Public Sub New()
			
			MyBase.New()
			
		End Sub
		
		Public Sub New( _
			ByVal OrgId As String, _
			ByVal OrgUnitId As String)
			
			MyBase.New(OrgId, OrgUnitId)
			
		End Sub
		
		Public Sub New( _
			ByVal Name As String, _
			ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			
			MyBase.New(Name, ParentObject)
			
		End Sub
		
		Public Sub New( _
			ByVal info As SerializationInfo, _
			ByVal context As StreamingContext)
			
			MyBase.New(info, context)
			
		End Sub
		
		#End Region
		
		#Region "Schema"
		
		Protected Overrides Sub InitializeClass()
			
			' A non-empty name is kept. Only an empty one falls back to the class name.
			If Me.Name.Length = 0 Then
				Me.Name = "FacilityProductFacilityRooms"
			End If
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo
			Me._ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms)
			' The concrete list and item types are looked up from the interfaces rather than named
			' directly. The collection therefore works with whatever types App maps to those
			' interfaces.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
			
		End Sub
		
		Protected Overrides Sub InitializeSchema()

			Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			' Reads _ListInterface, which InitializeClass sets. If InitializeSchema ran before it,
			' this line would throw NullReferenceException.
			schema.Name = Me._ListInterface.FullName
			schema.ItemCaption = "Facility Product Facility Room"
			schema.TableName = "FAC_PRODUCT_FACILITY_ROOM"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			#Region "Properties"
			
			Dim ProductId As New LongValuePropertyInfo
			With ProductId
				.Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
				.IsRequired = True
                ' The key has four parts in this order: ProductId 1, FacilityMasterCustomer 2,
                ' FacilitySubCustomer 3 and FacilityRoomId 4. These are the same four values that
                ' Fill filters on.
                .KeyPosition = 1
				.MinValue = 0
                ' 999999999999 has twelve digits and is far above the Integer maximum of
                ' 2147483647. The property is Long for that reason, and the same limit is used for
                ' ConcurrencyId.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(ProductId)

			Dim FacilityMasterCustomer As New StringValuePropertyInfo
			With FacilityMasterCustomer
				.Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Facility ID"
                .Description = "This value property displays the facility ID."
                .IsValueType = True
				.IsRequired = True
                .KeyPosition = 2
                ' The maximum length comes from a runtime parameter rather than a constant, so it
                ' depends on the configured customer ID length.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                ' The property is padded on the left with the character "0". With a configured
                ' length of 6, "123" would be held as "000123", and it is also forced to
                ' uppercase.
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(FacilityMasterCustomer)

			Dim FacilitySubCustomer As New IntegerValuePropertyInfo
			With FacilitySubCustomer
				.Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the facility subcustomer ID."
                .IsValueType = True
				.IsRequired = True
                .KeyPosition = 3
				' The range allows negative sub IDs of up to three digits, from -999 to 999.
				.MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(FacilitySubCustomer)

			Dim AddedBy As New StringValuePropertyInfo
			With AddedBy
				.Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
				' AddedBy is required, but ChangedBy and both dates are not. A record that has
				' never been changed can leave the modification fields empty.
				.IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "USER_ID"
            End With
            schema.Add(AddedBy)

			Dim AddedOn As New DateValuePropertyInfo
			With AddedOn
				.Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "datetime"
            End With
            schema.Add(AddedOn)

			Dim ChangedBy As New StringValuePropertyInfo
			With ChangedBy
				.Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "USER_ID"
            End With
            schema.Add(ChangedBy)

			Dim ChangedOn As New DateValuePropertyInfo
			With ChangedOn
				.Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "datetime"
            End With
            schema.Add(ChangedOn)

			Dim ConcurrencyId As New LongValuePropertyInfo
			With ConcurrencyId
				.Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
				.MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.[Public]
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(ConcurrencyId)

			Dim FacilityRoomId As New CodePropertyInfo
			With FacilityRoomId
				.Name = "FacilityRoomId"
                .ColumnName = "FACILITY_ROOM_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.FacilityRoomLookup)
                .Caption = "Room Name"
                .Description = ""
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = AccessModifiers.[Public]
				' Both CodeParameter entries pass the facility master and sub customer columns
				' into the room lookup. Room codes are therefore resolved per facility, not
				' globally.
				.Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
				.Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
            End With
            schema.Add(FacilityRoomId)

			Dim RoomDetail As New ListPropertyInfo
			With RoomDetail
				.Name = "RoomDetail"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = ""
                .IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 and MaxOccurs 1 allow no more than one linked meeting-room detail
                ' per room row, even though the relationship type is declared OneToMany.
                .Relationship.MaxOccurs = 1
                ' The three pairs join on master customer, sub customer and room ID, with the same
                ' names on both sides. ToChild sets the direction in which these values propagate.
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.ToChild))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.ToChild))
                .Relationship.Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, ValuePropogationFlags.ToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.[Public]
            End With
            schema.Add(RoomDetail)

            ' FacilityRoomName and the three Decimal size properties set no ColumnName, no key
            ' position and no IsRequired, unlike the properties above.
            Dim FacilityRoomName As New StringValuePropertyInfo
			With FacilityRoomName
				.Name = "FacilityRoomName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Facility Room Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
            End With
            schema.Add(FacilityRoomName)

            Dim FacilityRoomLength As New DecimalValuePropertyInfo
			With FacilityRoomLength
				.Name = "FacilityRoomLength"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Facility Room Length"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
            End With
            schema.Add(FacilityRoomLength)

            Dim FacilityRoomWidth As New DecimalValuePropertyInfo
			With FacilityRoomWidth
				.Name = "FacilityRoomWidth"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Facility Room Width"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
            End With
            schema.Add(FacilityRoomWidth)

            Dim FacilityRoomSquareArea As New DecimalValuePropertyInfo
			With FacilityRoomSquareArea
				.Name = "FacilityRoomSquareArea"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Facility Room Square Area"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.[Public]
            End With
            schema.Add(FacilityRoomSquareArea)

            #End Region

			' Nothing in the schema takes effect until it is added here. The properties above are
			' all collected into this single schema.
			Me.Schemas.Add(schema)

		End Sub

		#End Region

		#Region "Fill Method"

		Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal FacilityRoomId As String)

			' Resetting first stops criteria from an earlier Fill from combining with the new
			' ones.
			Me.Filter.Reset()
			' Filter values are strings, so the numbers are converted with CStr. For example,
			' Fill(42, "000123", 1, roomId) adds ProductId "42" and FacilitySubCustomer "1".
			Me.Filter.Add("ProductId", CStr(ProductId))
			Me.Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
			Me.Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
			Me.Filter.Add("FacilityRoomId", FacilityRoomId)
			' Calls the parameterless base Fill, which uses the filter built just above.
			Fill()

		End Sub

		#End Region

		#Region "Method Add/AddNew/CreateNew/Remove"
		
		Public Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom) As Integer
			
			MyBase.Add(Item)
			' Returns Count - 1 as the new item's index, on the basis that the base appends it.
			' With three items before the call, the result is 3.
			Return Me.Count - 1
			
		End Function
		
		Public Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom

            ' CType narrows the base result to the room interface. It throws InvalidCastException
            ' if the base creates an object of a type that does not implement it.
            Return CType(MyBase.AddNew(), CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)

		End Function
		
		Public Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom
			
            Dim ro As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
			' Sets the new-object flag on the created object before returning it as the room
			' interface, which the plain AddNew path does not do here.
			ro.IsNewObjectFlag = True
			Return CType(ro, CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)
			
		End Function
		
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)
			
			MyBase.Remove(Item)
			
		End Sub
		
		#End Region

		#Region "Item"

		Public ReadOnly Default Overloads Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom

			Get
				' An index out of range returns Nothing instead of throwing. With two items, index
				' 2 or -1 yields Nothing.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)
				End If
				Return Nothing
			End Get

		End Property

		#End Region

		#Region "Property Descriptors"

		''' <summary>
		''' Returns a collection of property descriptors for use as meta data in visual applications.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim objectType As Type
			Dim collectionMethod As System.Reflection.MethodInfo

			objectType = App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom))
			' FlattenHierarchy lets GetMethod find a public shared PropertyDescriptors that the
			' item type inherits, not only one it declares itself.
			collectionMethod = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy) 

			'If the object type doesn't implement a member PropertyDescriptors() then return the type's own properties
			If collectionMethod Is Nothing Then Return TypeDescriptor.GetProperties(objectType)

			'Invoke Item PropertyDescriptors() to get the appropriate collection
			Return CType(collectionMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function

		#End Region
		
	End Class
	
End Namespace

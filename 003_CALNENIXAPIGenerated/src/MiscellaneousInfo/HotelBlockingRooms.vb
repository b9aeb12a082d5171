' Defines a bindable, serializable collection of hotel blocking room records stored in the
' HOTEL_BLOCKING_ROOMS table, built on the shared BusinessObjectCollection base. InitializeClass
' names the collection and resolves the concrete list and item types from their interfaces.
' InitializeSchema reads the list interface set there, so it relies on InitializeClass having run
' first. The schema describes the columns, a six-part key, code lookups and links to reservation
' details, the parent product and the hotel block. Fill loads rows by the full key, the add and
' remove members cast between the item interface and IBusinessObject and defer to the base, and
' PropertyDescriptors reports the item type's properties.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

  ''' <summary>
  ''' A collection of Hotel Blocking Room objects
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Hotel Blocking Room objects")> _
  Public Class HotelBlockingRooms
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms

#Region " Constructors "

    ''' <summary>
    ''' Root constructor; it passes nothing to the base, so the base's parameterless constructor
    ''' runs.
    ''' </summary>
    Public Sub New()
      'Create as root object
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation unit identifiers straight to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Child constructor; a Name given here survives InitializeClass, which only fills in an empty
    ''' name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject) 'Create as a child object
    End Sub

    ''' <summary>
    ''' Deserialization constructor; its SerializationInfo and StreamingContext signature is the one
    ''' runtime serialization looks for on a Serializable type.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialization "

    '**************************************************************************
    '* InitializeClass
    '*  
    '* When overridden in a derived class, it allows that class to set
    '* class-level variables (such as its Schema and object factory interfaces)
    '**************************************************************************
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced, so a caller's name (for example one passed by the child
      ' constructor) is kept.
      If Me.Name.Length = 0 Then Me.Name = "HotelBlockingRooms"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo

      'Determine the Interfaces for the Collection and its Items
      Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms)
      ' The concrete list type is looked up from the interface through the application rather than
      ' fixed to this class, so that mapping decides which type backs the list; the item type on
      ' the next lines is resolved the same way.
      Me._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

      Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)
      Me._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Indexer implementation "

    ''' <summary>
    ''' Typed default indexer; Overloads sets it beside the base Item and lets it fulfil the
    ''' interface's Item.
    ''' </summary>
    Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom _
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms.Item
      Get
        ' Both range checks are evaluated because And does not short-circuit, which is harmless
        ' here since they are plain comparisons.
        If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
          ' DirectCast raises InvalidCastException if the stored element does not implement
          ' IHotelBlockingRoom.
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)
        Else
          ' An out-of-range index such as -1 or Count gives Nothing instead of an exception, so
          ' callers must check the result.
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Fill methods "

    ''' <summary>
    ''' Filters on the full primary key.
    ''' </summary>
    '''<param name="RoomTypeCode">Room Type</param>
    Public Overridable Shadows Sub Fill(ByVal ProductId As Long, _
                                        ByVal FacilityMasterCustomer As String, _
                                        ByVal FacilitySubCustomer As Integer, _
                                        ByVal BlockId As String, _
                                        ByVal RoomDate As Date, _
                                        ByVal RoomTypeCode As String)
      ' Clearing the filter first keeps criteria from an earlier Fill from piling up with the six
      ' new ones.
      Filter.Reset()

        ' The filter names match the schema property names and, in the same order, key positions 1
        ' to 6.
        Filter.Add("ProductId", CStr(ProductId))
        Filter.Add("FacilityMasterCustomer", CStr(FacilityMasterCustomer))
        ' The integer becomes plain digits, e.g. 7 gives "7"; no zero padding is applied here,
        ' unlike the padding rule the schema gives the master customer.
        Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
        Filter.Add("BlockId", CStr(BlockId))
        ' CStr formats the date by VB's rules for the current culture and drops the time part when
        ' it is midnight.
        Filter.Add("RoomDate", CStr(RoomDate))
        Filter.Add("RoomTypeCode", CStr(RoomTypeCode))

      ' The base Fill runs only after all six filter entries are in place. Because this Fill is
      ' declared Shadows, it hides every base Fill overload by name for callers using this type.
      MyBase.Fill()

    End Sub

#End Region


#Region " Add method "

    Public Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom) As Integer _
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms.Add

      MyBase.Add(DirectCast(Item, IBusinessObject))
      ' The index is taken from Count after the base Add; with three rooms already held, Count
      ' becomes 4 and 3 is returned.
      Return Count - 1

    End Function

    Public Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom _
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms.AddNew
      ' The base creates the item; the cast gives the caller the typed interface.
      Return DirectCast(MyBase.AddNew, CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)
    End Function

    Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom _
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms.CreateNew

      Dim o As IBusinessObject = BaseCreateNew()
      ' The object is flagged as new before it is returned. Add is not called here, so a caller
      ' who wants it in this list passes it to Add.
      o.IsNewObjectFlag = True

      Return DirectCast(o, CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)

    End Function

#End Region


#Region " Remove method "

    ''' <summary>
    ''' Any child objects owned by this object will also be marked for deletion
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom) _
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms.Remove

      ' The cast to IBusinessObject fails with InvalidCastException for an item that does not
      ' implement it; removal itself is left to the base.
      Call MyBase.Remove(DirectCast(Item, IBusinessObject))

    End Sub

#End Region


#Region " Schema "

    ''' <summary>The schema class that defines the properties and property
    ''' groups for the Hotel Blocking Room object collection.</summary>
    Protected Overrides Sub InitializeSchema()

      ' One schema describes the item's properties; it is built fully and only registered at the
      ' end of this method.
      Dim ObjSchema As ISchema = New Schema()
      ' The schema is named after the list interface, e.g.
      ' CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms, which needs _ListInterface already set
      ' by InitializeClass.
      ObjSchema.Name = _ListInterface.FullName
      ObjSchema.ItemCaption = "Hotel Blocking Rooms"
      ObjSchema.TableName = "HOTEL_BLOCKING_ROOMS"
      ObjSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim ProductId As New LongValuePropertyInfo()
      With ProductId
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Product ID"
        .Description = "This value property displays thhe product ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 to 6 runs over ProductId, FacilityMasterCustomer, FacilitySubCustomer,
        ' BlockId, RoomDate and RoomTypeCode (set much further down), the same order as the Fill
        ' parameters.
        .KeyPosition = 1
        ' Twelve nines on either side bound the product ID.
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      ObjSchema.Add(ProductId)

      Dim FacilityMasterCustomer As New StringValuePropertyInfo()
      With FacilityMasterCustomer
        .Name = "FacilityMasterCustomer"
        .ColumnName = "FACILITY_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Facility ID"
        .Description = "This value property displays the facility's customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' The maximum length comes from runtime parameters, so it follows configuration rather
        ' than a constant.
        .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        ' Uppercase, left padding with '0' and an empty prefix describe the stored customer ID
        ' form; with a configured length of 6, "a12" would read "000A12".
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPad
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      ObjSchema.Add(FacilityMasterCustomer)

      Dim FacilitySubCustomer As New IntegerValuePropertyInfo()
      With FacilitySubCustomer
        .Name = "FacilitySubCustomer"
        .ColumnName = "FACILITY_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the facility's subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      ObjSchema.Add(FacilitySubCustomer)

      Dim BlockId As New StringValuePropertyInfo()
      With BlockId
        .Name = "BlockId"
        .ColumnName = "BLOCK_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Block ID"
        .Description = "This value property displays the block ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        ' BlockId has a fixed 8000-character limit and no padding or capitalization rules, unlike
        ' the customer ID.
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      ObjSchema.Add(BlockId)

      Dim RoomDate As New DateValuePropertyInfo()
      With RoomDate
        .Name = "RoomDate"
        .ColumnName = "ROOM_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Block Date"
        .Description = "This value property displays the block date."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      ObjSchema.Add(RoomDate)

      Dim RoomRate As New DecimalValuePropertyInfo()
      With RoomRate
        .Name = "RoomRate"
        .ColumnName = "ROOM_RATE"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Room Rate"
        .Description = "This value property displays the rate per room."
        .IsValueType = True
        .IsRequired = True
        ' Rate, rooms blocked, rooms reserved and the concurrency ID are required but default to
        ' 0, so a new row starts with zero values.
        .DefaultValue = 0
        .MinValue = -9999999999.99D
        .MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRICE"
      End With
      ObjSchema.Add(RoomRate)

      Dim RoomsBlocked As New LongValuePropertyInfo()
      With RoomsBlocked
        .Name = "RoomsBlocked"
        .ColumnName = "ROOMS_BLOCKED"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Rooms Blocked"
        .Description = "This value property displays the number of rooms in the block."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -9999999999L
        .MaxValue = 9999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      ObjSchema.Add(RoomsBlocked)

      Dim RoomsReserved As New LongValuePropertyInfo()
      With RoomsReserved
        .Name = "RoomsReserved"
        .ColumnName = "ROOMS_RESERVED"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Rooms Reserved"
        .Description = "This value property displays the different rooms reserved."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -9999999999L
        .MaxValue = 9999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      ObjSchema.Add(RoomsReserved)

      Dim AddedBy As New StringValuePropertyInfo()
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      ObjSchema.Add(AddedBy)

      Dim AddedOn As New DateValuePropertyInfo()
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      ObjSchema.Add(AddedOn)

      ' ChangedBy and ChangedOn, unlike AddedBy and AddedOn, are not marked IsRequired.
      Dim ChangedBy As New StringValuePropertyInfo()
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      ObjSchema.Add(ChangedBy)

      Dim ChangedOn As New DateValuePropertyInfo()
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      ObjSchema.Add(ChangedOn)

      Dim ConcurrencyId As New LongValuePropertyInfo()
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      ObjSchema.Add(ConcurrencyId)

      ' RoomTypeCode is a code reference resolved through a room type lookup and is the sixth key
      ' part; the two CodeParameters added below tie that lookup to this row's FACILITY_MAST_CUST
      ' and FACILITY_SUB_CUST values.
      Dim RoomTypeCode As New CodePropertyInfo()
      With RoomTypeCode
        .Name = "RoomTypeCode"
        .ColumnName = "ROOM_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeRef
        .Type = GetType(API.Core.CustomerFacilityHotelRoomTypeLookup)
        .Caption = "Room Type"
        .Description = "Room Type"
        .KeyPosition = 6
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
        .Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
      End With
      ObjSchema.Add(RoomTypeCode)

      ' CurrencyCode is also a code reference but has no KeyPosition and no parameters, so it is
      ' not part of the key.
      Dim CurrencyCode As New CodePropertyInfo()
      With CurrencyCode
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeRef
        .Type = GetType(API.Core.CurrencyCode)
        .Caption = "Currency"
        .Description = "Currency"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(CurrencyCode)

      ' ReservationDetails has no ColumnName because it is a related list, not a column.
      Dim ReservationDetails As New ListPropertyInfo()
      With ReservationDetails
        .Name = "ReservationDetails"
        .Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays the reservation details."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' All six key properties are paired with same-named properties on the details, so a room
        ' row's details are those matching its whole key.
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("BlockId", "BlockId", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("RoomDate", "RoomDate", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("RoomTypeCode", "RoomTypeCode", True, Enumerations.ValuePropogationFlags.Always))
        ' Owning marks this row as the owner of its reservation details, the relationship the
        ' Remove summary refers to when it says owned children are marked for deletion.
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owning
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(ReservationDetails)

      Dim ProductInfo As New ListPropertyInfo()
      With ProductInfo
        .Name = "ProductInfo"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Parent Product"
        .Description = "This list property displays informatio about the product."
        .IsValueType = False
        ' The item type is IProduct while the target collection is IProducts; with MaxOccurs 1 and
        ' a join on ProductId alone, a room with ProductId 42 links to at most product 42.
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(ProductInfo)

      ' HotelBlock joins on four key parts, leaving out RoomDate and RoomTypeCode, so rooms for
      ' different dates and room types in one block all point to the same block row.
      Dim HotelBlock As New ListPropertyInfo()
      With HotelBlock
        .Name = "HotelBlock"
        .Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Hotel Block"
        .Description = "This list property displays the hotel block."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("BlockId", "BlockId", True, Enumerations.ValuePropogationFlags.Always))
        ' Owned is the reverse of Owning: this row sits under the block rather than owning it.
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(HotelBlock)

      ' NumberRemaining has neither ColumnName nor KeyPosition, so this schema maps it to no table
      ' column.
      Dim NumberRemaining As New IntegerValuePropertyInfo()
      With NumberRemaining
        .Name = "NumberRemaining"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Number Remaining"
        .Description = "This transient property displays the remaining number of rooms."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(NumberRemaining)

      ' Nights, like NumberRemaining, has no column mapping and is not required.
      Dim Nights As New IntegerValuePropertyInfo()
      With Nights
        .Name = "Nights"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Nights"
        .Description = "This transient property displays the amount of nights the block pricing is available for."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      ObjSchema.Add(Nights)

      ' Registering the schema is the last step, so it is added only once every property has been
      ' set up.
      Schemas.Add(ObjSchema)

    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Shared, so it can be called without an instance; it describes the item type's properties,
    ''' not the collection's.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' It uses the same interface-to-type mapping as InitializeClass, so the descriptors match
      ' the item type the collection holds.
      Dim ObjType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom))

      ' FlattenHierarchy together with Static and Public lets the lookup find a public shared
      ' PropertyDescriptors method declared on a base class of the item type.
      Dim Method As System.Reflection.MethodInfo = ObjType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public _
                                                                     Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type exposes no such method, the component model's reflected properties for
      ' that type are returned instead.
      If Method Is Nothing Then
        Return TypeDescriptor.GetProperties(ObjType)
      Else
        ' Invoked with no target because the method is shared and with no arguments, so only a
        ' parameterless method fits; DirectCast fails if it returns another type.
        Return DirectCast(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace

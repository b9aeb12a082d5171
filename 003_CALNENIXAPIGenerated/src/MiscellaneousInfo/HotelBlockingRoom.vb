' Defines a business object for one room line of a hotel block, plus a typed collection of hotel
' reservation detail records. HotelBlockingRoom reads and writes most of its values by passing a
' property name to the inherited Getter and Setter and casting the result. It reaches its
' reservation details, currency, product and block the same way. Two values, NumberRemaining and
' Nights, live in plain fields outside that path. HotelReservationDetails builds a schema that
' maps its properties to the HOTEL_RESERVATION_DETAIL table, with seven key columns, and its Fill
' turns those seven key values into filter criteria before loading. Both classes expose a shared
' PropertyDescriptors function for data binding.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

''' <summary>
''' Serializable lets the object be persisted with the runtime serializers, and the Description text
''' is the caption tools read for the type. The class adds no storage of its own beyond the two
''' Friend fields below; every other property delegates to the BusinessObject base through string
''' property names.
''' </summary>
<Global.System.Serializable, _
Global.System.ComponentModel.Description("Hotel Blocking Rooms")> _
Public Class HotelBlockingRoom
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom

#Region " Private Variables "
    ''' <summary>
    ''' Backing value for NumberRemaining. Nothing in this class assigns it, so it stays 0 unless
    ''' other code in the same assembly sets it, since the field is Friend.
    ''' </summary>
    Friend _NumberRemaining As integer
    ''' <summary>
    ''' Backing value for Nights, kept in the object itself rather than passed to Setter, so it does
    ''' not go through the base property store the other properties use.
    ''' </summary>
    Friend _Nights As integer
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Parameterless form, leaving every setting to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the object inside a container collection while passing Nothing as the data row, so
    ''' the base starts without row data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates the object bound to a container and an existing DataRow, which the base uses as the
    ''' source for Getter and Setter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates the object from a schema description alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Has the signature the .NET serializer calls when it rebuilds an ISerializable object, and
    ''' hands both arguments to the base to restore state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Tells the base which collection type holds objects of this class: HotelBlockingRooms, not
    ''' the HotelReservationDetails class declared in this document.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Global.System.Type
        Get
            Return GetType(HotelBlockingRooms)
        End Get
    End Property

#End Region

#Region " CALNENIX.API.Core Property Wrappers "

    ''' <summary>
    ''' Every stored property follows this pattern: the getter asks the base for the named value and
    ''' converts it with CType, and the setter hands the name and new value to Setter. If Getter
    ''' returns Nothing, CType gives 0 here because Long is a value type.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the product ID."), Global.System.ComponentModel.DisplayName("Product ID")> _
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ProductId
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' String-valued key part. When Getter returns Nothing, CType passes Nothing through instead of
    ''' an empty string, so callers should test for Nothing.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the facility's customer ID."), Global.System.ComponentModel.DisplayName("Facility ID")> _
    Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.FacilityMasterCustomer
        Get
            Return CType(Getter("FacilityMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("FacilityMasterCustomer", Value)
        End Set
    End Property

    <Global.System.ComponentModel.Description("This value property displays the facility's subcustomer ID."), Global.System.ComponentModel.DisplayName("Sub-Customer")> _
    Public Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.FacilitySubCustomer
        Get
            Return CType(Getter("FacilitySubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("FacilitySubCustomer", Value)
        End Set
    End Property

    <Global.System.ComponentModel.Description("This value property displays the block ID."), Global.System.ComponentModel.DisplayName("Block ID")> _
    Public Overridable Property BlockId() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.BlockId
        Get
            Return CType(Getter("BlockId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BlockId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Date value. A Nothing from Getter converts to Date's default, midnight on 1 January of year
    ''' 1, rather than raising an error.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the room date."), Global.System.ComponentModel.DisplayName("Block Date")> _
    Public Overridable Property RoomDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.RoomDate
        Get
            Return CType(Getter("RoomDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("RoomDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the room type as a code object. The string form is available through
    ''' RoomTypeCodeString.
    ''' </summary>
    <Global.System.ComponentModel.Description(""), Global.System.ComponentModel.DisplayName("Room Type")> _
    Public Overridable Property RoomTypeCode() As ICode Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.RoomTypeCode
        Get
            Return CType(Getter("RoomTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("RoomTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Lets the room type be read and written as plain text instead of an ICode object. It has no
    ''' Implements clause, so it is reachable only through this class, not through
    ''' IHotelBlockingRoom.
    ''' </summary>
    Public Property RoomTypeCodeString() As String
        Get
            ' Passes True as a second argument to Getter for the same property name and casts the
            ' result to String, reading the code as text instead of as the ICode object the plain
            ' getter returns.
            Return CType(Getter("RoomTypeCode",True), String)
        End Get
        Set(Value As String)
            ' Uses the current RoomTypeCode object's List to find the entry matching the given
            ' text, converts that entry with ToCodeObject, and assigns it through the RoomTypeCode
            ' setter. This relies on RoomTypeCode already holding an object whose List can be
            ' indexed.
            Me.RoomTypeCode = RoomTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    <Global.System.ComponentModel.Description("This value property displays the room rate."), Global.System.ComponentModel.DisplayName("Room Rate")> _
    Public Overridable Property RoomRate() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.RoomRate
        Get
            Return CType(Getter("RoomRate"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("RoomRate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Count of rooms in the block for this date. It is stored as Long, unlike NumberRemaining,
    ''' which is Integer.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the number of rooms blocked."), Global.System.ComponentModel.DisplayName("Blocked")> _
    Public Overridable Property RoomsBlocked() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.RoomsBlocked
        Get
            Return CType(Getter("RoomsBlocked"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("RoomsBlocked", Value)
        End Set
    End Property

    ''' <summary>
    ''' Count of rooms already reserved from the block, read and written through the same Getter and
    ''' Setter path as RoomsBlocked.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the number of rooms reserved."), Global.System.ComponentModel.DisplayName("Reserved")> _
    Public Overridable Property RoomsReserved() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.RoomsReserved
        Get
            Return CType(Getter("RoomsReserved"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("RoomsReserved", Value)
        End Set
    End Property


    ''' <summary>
    ''' The audit properties from here to ConcurrencyId have getters only, so code using this class
    ''' or its interface cannot assign them. They come from whatever the base loaded.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the name of the person who added the record."), Global.System.ComponentModel.DisplayName("Added by")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    <Global.System.ComponentModel.Description("This value property displays the date the record was added."), Global.System.ComponentModel.DisplayName("Added on")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    <Global.System.ComponentModel.Description("This value property displays the name of the person who last modified the record."), Global.System.ComponentModel.DisplayName("Modified by")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    <Global.System.ComponentModel.Description("This value property displays the date the record was last modified."), Global.System.ComponentModel.DisplayName("Modified on")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Read-only counter value, also reached through Getter. A Nothing result converts to 0.
    ''' </summary>
    <Global.System.ComponentModel.Description("This value property displays the concurrency ID."), Global.System.ComponentModel.DisplayName("Concurrency ID")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property
#End Region

#Region " CALNENIX.API.Core Parent Child Wrappers "
    ''' <summary>
    ''' Child collection of reservation details, obtained from Getter by name and cast to
    ''' IHotelReservationDetails, the interface the HotelReservationDetails class below implements.
    ''' </summary>
    <Global.System.ComponentModel.Description("")> Public Overridable ReadOnly Property ReservationDetails() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ReservationDetails
        Get
            Return CType(Getter("ReservationDetails"), CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
        End Get
    End Property

#End Region

#Region " Calculated Non-CALNENIX.API.Core Property Wrappers "

    ''' <summary>
    ''' Calculated value kept outside the Getter path. It has no setter, so code outside the
    ''' assembly sees whatever the Friend field holds.
    ''' </summary>
    <Description("GENERATED: The number of rooms remaining available to the delegate.")> _
    Public Overridable ReadOnly Property NumberRemaining() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.NumberRemaining
        Get
            return _NumberRemaining
        End Get
    End Property
    
    ''' <summary>
    ''' Read-write calculated value. Setting it changes only the private field and calls neither
    ''' Setter nor any other base member.
    ''' </summary>
    <Description("GENERATED: The number of nights for this booking.")> _
    Public Overridable Property Nights() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.Nights
        Get
            return _Nights
        End Get
        Set(Value as Integer) 
            _Nights = Value
        End Set
    End Property

#End Region


#Region " CALNENIX.API.Core Parent Keys "

    ''' <summary>
    ''' Currency of the room rate, held as a code object and reached through Getter and Setter like
    ''' the other stored values.
    ''' </summary>
    <Global.System.ComponentModel.Description("")> _
    Public Overridable Property CurrencyCode() As ICode Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("CurrencyCode", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Text form of CurrencyCode, with the same getter and setter behaviour as RoomTypeCodeString.
    ''' </summary>
    Public Property CurrencyCodeString() As String
        Get
            Return CType(Getter("CurrencyCode",True), String)
        End Get
        Set(Value As String)
            ' Needs CurrencyCode to already hold an object, because its List supplies the entry
            ' that matches the text.
            Me.CurrencyCode = CurrencyCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' Related product record, returned from Getter and cast to IProduct. It is read-only here.
    ''' </summary>
    <Global.System.ComponentModel.Description("")> Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.ProductInfo
        Get
            Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    ''' <summary>
    ''' The hotel block this room line belongs to, fetched by name from the base and cast to
    ''' IHotelBlockingBlock.
    ''' </summary>
    <Global.System.ComponentModel.Description("")> Public Overridable ReadOnly Property HotelBlock() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom.HotelBlock
        Get
            Return CType(Getter("HotelBlock"), CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)
        End Get
    End Property
#End Region


#Region " PropertyDescriptors "

    ''' <summary>
    ''' Builds the ordered property list that data-binding code uses for this type, so columns
    ''' appear in a fixed order instead of the order reflection happens to give.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection

    Dim tColl As Global.System.ComponentModel.PropertyDescriptorCollection
    ' Declared with upper bound 14, which in Visual Basic gives 15 slots, indices 0 to 14, one for
    ' each name assigned below.
    Dim sNames(14) As String
    Dim tAttributes( 0 ) as Global.System.Attribute

    ' The single attribute passed with the property request is Bindable(True), used as the filter
    ' for the properties that come back.
    tAttributes(0) = New System.ComponentModel.BindableAttribute(True)
    sNames(0) = "ProductId"
sNames(1) = "FacilityMasterCustomer"
sNames(2) = "FacilitySubCustomer"
sNames(3) = "BlockId"
sNames(4) = "RoomDate"
sNames(5) = "RoomTypeCode"
sNames(6) = "RoomRate"
sNames(7) = "RoomsBlocked"
sNames(8) = "RoomsReserved"
sNames(9) = "AddedBy"
sNames(10) = "AddedOn"
sNames(11) = "ChangedBy"
sNames(12) = "ChangedOn"
sNames(13) = "ConcurrencyId"
sNames(14) = "CurrencyCode"

    ' Resolves the concrete class registered for IHotelBlockingRoom and asks the application type
    ' cache for its properties, passing the attribute array built above.
    tColl = Global.App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)), tAttributes)
    ' PropertyDescriptorCollection.Sort puts the named properties first, in array order, and
    ' places the remaining ones after them in the collection's default order. So ProductId comes
    ' first, CurrencyCode fifteenth, and properties such as Nights and NumberRemaining follow.
    Return tColl.Sort(sNames)
    
    End Function

#End Region

End Class

''' <summary>
''' Typed collection of reservation detail objects. ListBindable and Bindable mark it for use as a
''' data-binding source, and Serializable lets it be persisted like the items it holds.
''' </summary>
<global.System.Serializable(), _
Global.System.ComponentModel.Description("A collection of HotelReservationDetail objects."), _
global.System.ComponentModel.ListBindable(True), _
global.System.ComponentModel.Bindable(True)> _
Public Class HotelReservationDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Creates an empty collection scoped to an organisation and organisation unit, passing both
    ''' identifiers to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named child of a parent object. That is how a parent such as
    ''' HotelBlockingRoom can own one.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    ''' <summary>
    ''' Runs while the base sets up the collection. It records the list and item interfaces and
    ''' resolves the concrete types registered for them, so later item creation and casts use the
    ''' right class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Keeps a name already supplied through the constructor and sets the default name only
        ' when none was given.
        if Me.Name.Length = 0 then Me.Name = "HotelReservationDetails"
        me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.Miscellaneousinfo
        _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
        ' The concrete types come from the application registry rather than from fixed class
        ' references, so whatever class is registered for each interface is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed indexer. Out-of-range indexes give Nothing instead of an exception: with 3 items,
    ''' index 3 or -1 returns Nothing and index 2 returns the last item.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.Item
        Get
            ' Uses the non-short-circuit And, so both bounds are always evaluated. Neither
            ' comparison can fail, so the result is the same as with AndAlso.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the records matching one full key. Its seven parameters are the seven KeyPosition
    ''' properties defined in InitializeSchema, in the same order.
    ''' </summary>
    Public Overridable Overloads Sub Fill( _
    ByVal ReservationId As Long, _
    ByVal ProductId As Long, _
    ByVal FacilityMasterCustomer As String, _
    ByVal FacilitySubCustomer As Integer, _
    ByVal BlockId As String, _
    ByVal RoomDate As Date, _
    ByVal RoomTypeCode As String) Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.Fill
        ' Clears any criteria left from an earlier fill, so the new load uses only the seven
        ' values added below.
        Me.Filter.Reset()
        Me.Filter.Add("ReservationId",CStr(ReservationId))
    Me.Filter.Add("ProductId",CStr(ProductId))
    Me.Filter.Add("FacilityMasterCustomer",FacilityMasterCustomer)
    Me.Filter.Add("FacilitySubCustomer",CStr(FacilitySubCustomer))
    Me.Filter.Add("BlockId",BlockId)
    ' CStr on a Date follows the current culture's short date format and leaves out the time when
    ' it is midnight, so the filter text depends on the machine's regional settings.
    Me.Filter.Add("RoomDate",CStr(RoomDate))
    Me.Filter.Add("RoomTypeCode",RoomTypeCode)
        ' Calls the parameterless Fill overload, which runs with the filter just built.
        Fill
    End Sub
    
    ''' <summary>
    ''' Returns Count - 1 after adding, which is the new item's index only if the base appends at
    ''' the end. For example, adding to an empty collection returns 0.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail) As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.Add
        MyBase.Add(Item)
        ' Reads Count after MyBase.Add has finished, so the returned number includes the item just
        ' added.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew so callers get the item typed as IHotelReservationDetail, and casts
    ''' whatever the base created and added.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and returns it typed. Unlike AddNew, it calls no Add
    ''' on this collection itself.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.CreateNew
        Dim bo As IBusinessObject = MyBase.BaseCreateNew()
        ' Marks the object as new so later processing can tell it apart from a loaded record.
        bo.IsNewObjectFlag = True
        Return CType(bo, CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)
    End Function

    ''' <summary>
    ''' Shadows the base Remove with a typed parameter and passes the item straight to the base.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail) Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the schema describing the HOTEL_RESERVATION_DETAIL table and registers it with the
    ''' collection. Each property entry links a property name to a column, a .NET type, a caption,
    ''' limits and a type reference, and the seven entries with a KeyPosition form the composite
    ''' key.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        
        Dim oSchema As CALNENIX.API.Core.ISchema
        Dim oPropertyInfo As CALNENIX.API.Core.IPropertyInfo
        
        '// Create a new schema
        oSchema = New CALNENIX.API.Core.Schema()
        With oSchema
            ' Names the schema after the full name of the list interface recorded in
            ' InitializeClass, so InitializeClass has to run before this method.
            .Name = _ListInterface.FullName
            .ItemCaption = "Hotel Reservation Detail"
            .TableName = "HOTEL_RESERVATION_DETAIL"
            .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
        End With
        
        '// Create the properties

        oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        ' The four audit entries carry no KeyPosition, so they are not part of the key. Here
        ' IsRequired is set only for AddedBy, not for ChangedBy.
        With CType(oPropertyInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        ' The concurrency value is limited to 0 through 999999999999, twelve nines, which fits
        ' easily in a Long.
        oPropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' First key column, with KeyPosition 1. Its range allows negative identifiers down to
        ' -999999999999.
        oPropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ReservationId"
            .ColumnName = "RESERVATION_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Reservation ID"
            .Description = "This value property displays the reservation ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' Third key column. Its length limit and padding rules are set on the schema entry rather
        ' than in the business object.
        oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "FacilityMasterCustomer"
            .ColumnName = "FACILITY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Facility ID"
            .Description = "This value property displays the facility's customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Length is read from the application runtime parameters when the schema is built, so
            ' changing that setting changes the limit for schemas built afterwards.
            .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
            ' Configured to pad on the left with the character 0 and no prefix.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' Fourth key column, an integer limited to the range -999 through 999.
        oPropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "FacilitySubCustomer"
            .ColumnName = "FACILITY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the facility's subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "BlockId"
            .ColumnName = "BLOCK_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Block ID"
            .Description = "This value property displays the block ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            ' The block identifier accepts up to 8000 characters and is typed as varchar, unlike
            ' the 24-character room type code.
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "varchar"
        End With
        oSchema.Add(oPropertyInfo)

        ' Sixth key column. Because RoomDate is part of the key, each date in a block needs its
        ' own detail record.
        oPropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "RoomDate"
            .ColumnName = "ROOM_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Block Date"
            .Description = "This value property displays the room date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 6
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        ' Last key column. Here the room type is stored as a string, while HotelBlockingRoom
        ' exposes it as an ICode.
        oPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oPropertyInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "RoomTypeCode"
            .ColumnName = "ROOM_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Room Type"
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 7
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "varchar"
        End With
        oSchema.Add(oPropertyInfo)


        '// End of properties

        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Gives binding code the property list for the item type without referring to a fixed class,
    ''' by looking at the type registered for IHotelReservationDetail.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        Dim oMethod As Global.System.Reflection.MethodInfo

        Dim tType As Global.System.Type = app.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail))
        ' Searches for a public shared PropertyDescriptors method, including inherited ones,
        ' because FlattenHierarchy makes static members of base classes visible.
        oMethod = tType.GetMethod("PropertyDescriptors", Global.System.Reflection.BindingFlags.Public Or Global.System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, TypeDescriptor.GetProperties supplies the default
        ' descriptors for that type, with no fixed ordering.
        If oMethod Is Nothing Then
            Return Global.System.ComponentModel.TypeDescriptor.GetProperties(tType)
        Else
            ' Invokes the shared method with no instance and no arguments and casts its result. If
            ' the item type follows the same pattern as HotelBlockingRoom, the list comes back
            ' already sorted.
            Return CType(oMethod.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class

End Namespace

' Wraps one meeting product record as a business object whose column-backed values are read and
' written through the base class Getter and Setter by name. Each getter converts what Getter
' returns to the property's type. Several other properties keep their values in Friend fields that
' nothing in this class assigns, so only code in the same assembly can fill them, and they never
' pass through Getter. Each Getter-backed property name is repeated as a string in its Getter and
' Setter calls and again in PropertyDescriptors, so a rename must change all of these together.
' PropertyDescriptors returns the bindable properties sorted into the order of that list.
Namespace MeetingInfo
''' <summary>
''' Serializable is paired with the SerializationInfo constructor below, and the Description text is
''' what component designers show for the type.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Meeting Product")> _
Public Class MeetingProduct
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MeetingInfo.IMeetingProduct

#Region " Constructors "

    ''' <summary>
    ''' Builds an object with no container, row or schema, leaving all setup to the base
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Equivalent to the container-and-row constructor with Nothing passed as the row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.new(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and an existing DataRow to the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates the object from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor in the form formatters call for ISerializable types; it forwards
    ''' both arguments to the base class untouched.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Overrides the base member and also implements IBusinessObject.ContainerType, naming the
    ''' generated MeetingProducts collection as the type that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type Implements CALNENIX.API.Core.IBusinessObject.ContainerType
        Get
            Return GetType(CALNENIX.API.Generated.MeetingInfo.MeetingProducts)
        End Get
    End Property

#Region " Properties "

    ''' <summary>
    ''' Category attributes group properties in component designers: Data for scalar and code
    ''' values, Object for properties that return collections or related objects.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property ProductId As Long Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ProductID
        Get
            ' CLng widens any numeric or numeric-string value to Long, so "12" reads as 12. A
            ' Nothing result reads as 0, and a value that cannot convert, such as DBNull, throws
            ' InvalidCastException.
            Return CLng(Getter("ProductId"))
        End Get
        Set(value As Long)
            ' Setter gets the Long under the same name the getter reads; if the two strings
            ' differ, reads and writes go to different values.
            Setter("ProductId", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property StartDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.StartDate
        Get
            ' CDate turns a Nothing result into Date.MinValue, so an unset date reads as that
            ' value rather than failing; a string source is parsed with the current culture.
            Return CDate(Getter("StartDate"))
        End Get
        Set(value As Date)
            ' Nothing here ties StartDate to EndDate, so an end before the start reaches Setter
            ' unchanged.
            Setter("StartDate", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property EndDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EndDate
        Get
            Return CDate(Getter("EndDate"))
        End Get
        Set(value As Date)
            Setter("EndDate", value)
        End Set
    End Property

    ''' <summary>
    ''' ToleranceBefore and ToleranceAfter are plain integers. Nothing in this class gives them a
    ''' unit or applies them to StartDate or EndDate.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property ToleranceBefore As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ToleranceBefore
        Get
            ' CInt rounds a fractional source to the nearest even integer, so 2.5 reads as 2 and
            ' 3.5 as 4. A value outside the Integer range, such as a Long of 3000000000, throws
            ' OverflowException.
            Return CInt(Getter("ToleranceBefore"))
        End Get
        Set(value As Integer)
            Setter("ToleranceBefore", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property ToleranceAfter As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ToleranceAfter
        Get
            Return CInt(Getter("ToleranceAfter"))
        End Get
        Set(value As Integer)
            Setter("ToleranceAfter", value)
        End Set
    End Property

    ''' <summary>
    ''' LastRegistrationDate and LastRefundDate are stored with no comparison to StartDate or to
    ''' each other.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property LastRegistrationDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.LastRegistrationDate
        Get
            Return CDate(Getter("LastRegistrationDate"))
        End Get
        Set(value As Date)
            Setter("LastRegistrationDate", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property LastRefundDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.LastRefundDate
        Get
            Return CDate(Getter("LastRefundDate"))
        End Get
        Set(value As Date)
            Setter("LastRefundDate", value)
        End Set
    End Property

    ''' <summary>
    ''' Capacity and Registrations are stored independently. No property here derives free seats
    ''' from them, and AvailableRegistrations further down comes from a Friend field instead.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property Capacity As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Capacity
        Get
            Return CInt(Getter("Capacity"))
        End Get
        Set(value As Integer)
            Setter("Capacity", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property Registrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Registrations
        Get
            Return CInt(Getter("Registrations"))
        End Get
        Set(value As Integer)
            Setter("Registrations", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property FillDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FillDate
        Get
            Return CDate(Getter("FillDate"))
        End Get
        Set(value As Date)
            Setter("FillDate", value)
        End Set
    End Property

    ''' <summary>
    ''' The waitlist counts follow the same independent pattern as Capacity and Registrations, and
    ''' AvailableWaitlistRegistrations is kept separately in a Friend field.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property WaitListCapacity As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.WaitListCapacity
        Get
            Return CInt(Getter("WaitListCapacity"))
        End Get
        Set(value As Integer)
            Setter("WaitListCapacity", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property WaitListRegistrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.WaitListRegistrations
        Get
            Return CInt(Getter("WaitListRegistrations"))
        End Get
        Set(value As Integer)
            Setter("WaitListRegistrations", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property MaxTickets As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MaxTickets
        Get
            Return CInt(Getter("MaxTickets"))
        End Get
        Set(value As Integer)
            Setter("MaxTickets", value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only at this level: only Getter is exposed, so callers of this type cannot assign
    ''' Coordinator, Committee or MultiDayId.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property Coordinator As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Coordinator
        Get
            ' CStr passes a Nothing result through as Nothing. Getter-backed strings can therefore
            ' read as Nothing, unlike the Friend-field strings, which start as String.Empty.
            Return CStr(Getter("Coordinator"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property Committee As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Committee
        Get
            Return CStr(Getter("Committee"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property MultiDayId As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MultiDayID
        Get
            Return CStr(Getter("MultiDayId"))
        End Get
    End Property

    ''' <summary>
    ''' RepeatedEventId is writable even though the similar MultiDayId above is read-only.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property RepeatedEventId As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RepeatedEventID
        Get
            Return CStr(Getter("RepeatedEventId"))
        End Get
        Set(value As String)
            Setter("RepeatedEventId", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property AllowSessionConflictFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AllowSessionConflictFlag
        Get
            Return CBool(Getter("AllowSessionConflictFlag"))
        End Get
        Set(value As Boolean)
            Setter("AllowSessionConflictFlag", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property EnforceMasterBlockFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EnforceMasterBlockFlag
        Get
            Return CBool(Getter("EnforceMasterBlockFlag"))
        End Get
        Set(value As Boolean)
            Setter("EnforceMasterBlockFlag", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property EnforceInventoryFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EnforceInventoryFlag
        Get
            Return CBool(Getter("EnforceInventoryFlag"))
        End Get
        Set(value As Boolean)
            Setter("EnforceInventoryFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' FacilityMasterCustomer is a string while FacilitySubCustomer below is an Integer; the two
    ''' are set separately, and nothing here checks that they belong together.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property FacilityMasterCustomer As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityMasterCustomer
        Get
            Return CStr(Getter("FacilityMasterCustomer"))
        End Get
        Set(value As String)
            Setter("FacilityMasterCustomer", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property FacilitySubCustomer As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilitySubCustomer
        Get
            Return CInt(Getter("FacilitySubCustomer"))
        End Get
        Set(value As Integer)
            Setter("FacilitySubCustomer", value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters here, yet all five
    ''' are still named in PropertyDescriptors.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ConcurrencyID
        Get
            ' A non-numeric ConcurrencyId value makes CLng throw InvalidCastException rather than
            ' read as 0.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Object-category getters return related collections through Getter. DirectCast passes Nothing
    ''' through unchanged but throws InvalidCastException when the stored object does not implement
    ''' the interface.
    ''' </summary>
    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property RequirementActuals As CALNENIX.API.MeetingInfo.IMeetingRequirementActuals Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RequirementActuals
        Get
            Return DirectCast(Getter("RequirementActuals"), CALNENIX.API.MeetingInfo.IMeetingRequirementActuals)
        End Get
    End Property

    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property RequirementInventories As CALNENIX.API.MeetingInfo.IMeetingRequirementInventories Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RequirementInventories
        Get
            Return DirectCast(Getter("RequirementInventories"), CALNENIX.API.MeetingInfo.IMeetingRequirementInventories)
        End Get
    End Property

    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property RoomScheduleMasters As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RoomScheduleMasters
        Get
            Return DirectCast(Getter("RoomScheduleMasters"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
        End Get
    End Property

    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property RoomScheduleDetails As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RoomScheduleDetails
        Get
            Return DirectCast(Getter("RoomScheduleDetails"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)
        End Get
    End Property

    ''' <summary>
    ''' Holds a code object rather than text; SessionTrackCodeString below reads and writes the same
    ''' column as a string.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property SessionTrackCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MeetingInfo.IMeetingProduct.SessionTrackCode
        Get
            Return DirectCast(Getter("SessionTrackCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("SessionTrackCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Bindable(False) sets this text form apart from SessionTrackCode, and it is left out of the
    ''' PropertyDescriptors list. Unlike most members here, it is not Overridable.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Bindable(False)> _
    Public Property SessionTrackCodeString As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.SessionTrackCodeString
        Get
            ' Reads the SessionTrackCode value through Getter's two-argument form with True, then
            ' converts the result with CStr.
            Return CStr(Getter("SessionTrackCode", True))
        End Get
        Set(value As String)
            ' Looks the text up in the List of the current SessionTrackCode object and converts
            ' the entry with ToCodeObject. It then assigns the result through the SessionTrackCode
            ' setter, so the write lands in the same column the code property uses.
            SessionTrackCode = SessionTrackCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property IncludeInProgramFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.IncludeInProgramFlag
        Get
            Return CBool(Getter("IncludeInProgramFlag"))
        End Get
        Set(value As Boolean)
            Setter("IncludeInProgramFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' MeetingLength is a bare integer with no unit and no link to StartDate or EndDate in this
    ''' class.
    ''' </summary>
    <System.ComponentModel.Category("Data")> _
    Public Overridable Property MeetingLength As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MeetingLength
        Get
            Return CInt(Getter("MeetingLength"))
        End Get
        Set(value As Integer)
            Setter("MeetingLength", value)
        End Set
    End Property

    <System.ComponentModel.Category("Data")> _
    Public Overridable Property MultiDayFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MultiDayFlag
        Get
            Return CBool(Getter("MultiDayFlag"))
        End Get
        Set(value As Boolean)
            Setter("MultiDayFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' ProductLocations comes from Getter, while MeetingProductLocations further down is a separate
    ''' Friend field; setting one does not change the other.
    ''' </summary>
    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property ProductLocations As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ProductLocations
        Get
            Return DirectCast(Getter("ProductLocations"), CALNENIX.API.MeetingInfo.IMeetingProductLocations)
        End Get
    End Property

    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ProductInfo
        Get
            Return DirectCast(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class assigns this Friend field, so it reads 0 until other code in the same
    ''' assembly sets it. Public callers can only read it, through the property below.
    ''' </summary>
    Friend _AvailableRegistrations As Integer
    Public Overridable ReadOnly Property AvailableRegistrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AvailableRegistrations
        Get
            Return _AvailableRegistrations
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as _AvailableRegistrations: it reads 0 until assembly code assigns it, and it
    ''' is read-only to public callers.
    ''' </summary>
    Friend _AvailableWaitlistRegistrations As Integer
    Public Overridable ReadOnly Property AvailableWaitlistRegistrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AvailableWaitlistRegistrations
        Get
            Return _AvailableWaitlistRegistrations
        End Get
    End Property

    ''' <summary>
    ''' Starts as String.Empty, so the read-only FacilityLabelName does not return Nothing before it
    ''' is first assigned; only code in the same assembly can change it.
    ''' </summary>
    Friend _FacilityLabelName As String = String.Empty
    Public Overridable ReadOnly Property FacilityLabelName As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityLabelName
        Get
            Return _FacilityLabelName
        End Get
    End Property

    ''' <summary>
    ''' FacilityLocation, FacilityRoom and FacilityRoomConfiguration keep their values in plain
    ''' fields rather than through Getter. They are not named in PropertyDescriptors, and a value
    ''' set here stays in this instance's field.
    ''' </summary>
    Friend _FacilityLocation As String = String.Empty
    Public Overridable Property FacilityLocation As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityLocation
        Get
            Return _FacilityLocation
        End Get
        Set(value As String)
            _FacilityLocation = value
        End Set
    End Property

    Friend _FacilityRoom As String = String.Empty
    Public Overridable Property FacilityRoom As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityRoom
        Get
            Return _FacilityRoom
        End Get
        Set(value As String)
            _FacilityRoom = value
        End Set
    End Property

    Friend _FacilityRoomConfiguration As String = String.Empty
    Public Overridable Property FacilityRoomConfiguration As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityRoomConfiguration
        Get
            Return _FacilityRoomConfiguration
        End Get
        Set(value As String)
            _FacilityRoomConfiguration = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing and is separate from both ProductLocations and AllProductLocations; the
    ''' setter just replaces the stored reference.
    ''' </summary>
    Friend _MeetingProductLocations As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    Public Overridable Property MeetingProductLocations As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MeetingProductLocations
        Get
            Return _MeetingProductLocations
        End Get
        Set(value As CALNENIX.API.MeetingInfo.IMeetingProductLocations)
            _MeetingProductLocations = value
        End Set
    End Property

    ''' <summary>
    ''' Like FacilityLabelName, this is read-only to public callers and starts as String.Empty.
    ''' </summary>
    Friend _FacilityLastName As String = String.Empty
    Public Overridable ReadOnly Property FacilityLastName As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityLastName
        Get
            Return _FacilityLastName
        End Get
    End Property

    ''' <summary>
    ''' AllProductLocations, ProductLocations and ParentProductLocations are three separate Getter
    ''' names of the same interface type, and this class does not merge them.
    ''' </summary>
    <System.ComponentModel.Category("Object")> _
    Public Overridable ReadOnly Property AllProductLocations As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AllProductLocations
        Get
            Return DirectCast(Getter("AllProductLocations"), CALNENIX.API.MeetingInfo.IMeetingProductLocations)
        End Get
    End Property

    ''' <summary>
    ''' Plain field that starts as Nothing; nothing in this class fills it or clears it.
    ''' </summary>
    Friend _NewMultiDayScheduleMasters As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Public Overridable Property NewMultiDayScheduleMasters As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.MeetingInfo.IMeetingProduct.NewMultiDayScheduleMasters
        Get
            Return _NewMultiDayScheduleMasters
        End Get
        Set(value As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
            _NewMultiDayScheduleMasters = value
        End Set
    End Property

    ''' <summary>
    ''' From here on, most properties carry no Category attribute, so designers that group by
    ''' category place them in their default group.
    ''' </summary>
    Public Overridable Property ParentProductID As Long Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ParentProductID
        Get
            Return CLng(Getter("ParentProductID"))
        End Get
        Set(value As Long)
            Setter("ParentProductID", value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same DirectCast rule as the other collection getters, so a Nothing value comes back
    ''' as Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property ParentProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ParentProductLocations
        Get
            Return DirectCast(Getter("ParentProductLocations"), CALNENIX.API.MeetingInfo.IMeetingProductLocations)
        End Get
    End Property

    ''' <summary>
    ''' Returns a single location rather than a collection, using the same DirectCast rule as the
    ''' collection getters.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryLocation() As CALNENIX.API.MeetingInfo.IMeetingProductLocation Implements CALNENIX.API.MeetingInfo.IMeetingProduct.PrimaryLocation
        Get
            Return DirectCast(Getter("PrimaryLocation"), CALNENIX.API.MeetingInfo.IMeetingProductLocation)
        End Get
    End Property

    ''' <summary>
    ''' Sessions holds a product collection in a Friend field. The setter stores whatever is
    ''' assigned, and nothing in this class populates it.
    ''' </summary>
    Friend _Sessions As CALNENIX.API.ProductInfo.IProducts
    Public Overridable Property Sessions As CALNENIX.API.ProductInfo.IProducts Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Sessions
        Get
            Return _Sessions
        End Get
        Set(value As CALNENIX.API.ProductInfo.IProducts)
            _Sessions = value
        End Set
    End Property

    ''' <summary>
    ''' MinRequiredRegistrations is stored without comparison to Capacity or Registrations.
    ''' </summary>
    Public Overridable Property MinRequiredRegistrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MinRequiredRegistrations
        Get
            Return CInt(Getter("MinRequiredRegistrations"))
        End Get
        Set(value As Integer)
            Setter("MinRequiredRegistrations", value)
        End Set
    End Property

    Public Overridable Property AllowCapacityOverride As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AllowCapacityOverride
        Get
            Return CBool(Getter("AllowCapacityOverride"))
        End Get
        Set(value As Boolean)
            Setter("AllowCapacityOverride", value)
        End Set
    End Property

    Public Overridable Property EnableHotelReservationFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EnableHotelReservationFlag
        Get
            Return CBool(Getter("EnableHotelReservationFlag"))
        End Get
        Set(value As Boolean)
            Setter("EnableHotelReservationFlag", value)
        End Set
    End Property

    Public Overridable Property HotelReservationEventID As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.HotelReservationEventID
        Get
            Return CStr(Getter("HotelReservationEventID"))
        End Get
        Set(value As String)
            Setter("HotelReservationEventID", value)
        End Set
    End Property


    ''' <summary>
    ''' RegistrantTypeSource and DefaultRegistrantTypeSource are two separate strings; nothing here
    ''' makes the second a fallback for the first.
    ''' </summary>
    Public Overridable Property RegistrantTypeSource As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RegistrantTypeSource
        Get
            Return CStr(Getter("RegistrantTypeSource"))
        End Get
        Set(value As String)
            Setter("RegistrantTypeSource", value)
        End Set
    End Property

    Public Overridable Property DefaultRegistrantTypeSource As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.DefaultRegistrantTypeSource
        Get
            Return CStr(Getter("DefaultRegistrantTypeSource"))
        End Get
        Set(value As String)
            Setter("DefaultRegistrantTypeSource", value)
        End Set
    End Property

    Public Overridable ReadOnly Property MeetingParentProductTracks As CALNENIX.API.MeetingInfo.IMeetingParentProductTracks Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MeetingParentProductTracks
        Get
            Return DirectCast(Getter("MeetingParentProductTracks"), CALNENIX.API.MeetingInfo.IMeetingParentProductTracks)
        End Get
    End Property

    Public Overridable ReadOnly Property MeetingSessionProductTracks As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MeetingSessionProductTracks
        Get
            Return DirectCast(Getter("MeetingSessionProductTracks"), CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
        End Get
    End Property

    Public Overridable Property AttendanceDefaultFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AttendanceDefaultFlag
        Get
            Return CBool(Getter("AttendanceDefaultFlag"))
        End Get
        Set(value As Boolean)
            Setter("AttendanceDefaultFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' The AttendanceDefaultFlag setter above does not touch this flag, so changing that flag
    ''' leaves this one unchanged; a caller that needs the change recorded must set it as well.
    ''' </summary>
    Friend _AttendanceDefaultFlagChanged As Boolean
    Public Overridable Property AttendanceDefaultFlagChanged As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AttendanceDefaultFlagChanged
        Get
            Return _AttendanceDefaultFlagChanged
        End Get
        Set(value As Boolean)
            _AttendanceDefaultFlagChanged = value
        End Set
    End Property

    ''' <summary>
    ''' RoomDataSource and ConfigDataSource are code lists exposed read-only. Their Friend fields
    ''' start as Nothing, and no member of this class fills them.
    ''' </summary>
    Friend _RoomDataSource As CALNENIX.API.Core.ICodeList
    Public Overridable ReadOnly Property RoomDataSource As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RoomDataSource
        Get
            Return _RoomDataSource
        End Get
    End Property


    Friend _ConfigDataSource As CALNENIX.API.Core.ICodeList
    Public Overridable ReadOnly Property ConfigDataSource As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ConfigDataSource
        Get
            Return _ConfigDataSource
        End Get
    End Property

    ''' <summary>
    ''' Read-only Boolean that stays False until code in the same assembly sets the Friend field.
    ''' </summary>
    Friend _EnablePrimaryRoomAndConfigration As Boolean
    Public Overridable ReadOnly Property EnablePrimaryRoomAndConfigration As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EnablePrimaryRoomAndConfigration
        Get
            Return _EnablePrimaryRoomAndConfigration
        End Get
    End Property

    ''' <summary>
    ''' TimeZoneCode follows the same pairing of code object and text as SessionTrackCode, with
    ''' TimeZoneCodeString below as its text form.
    ''' </summary>
    Public Overridable Property TimeZoneCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MeetingInfo.IMeetingProduct.TimeZoneCode
        Get
            Return DirectCast(Getter("TimeZoneCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("TimeZoneCode", value)
        End Set
    End Property

    <System.ComponentModel.Bindable(False)> _
    Public Property TimeZoneCodeString As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.TimeZoneCodeString
        Get
            Return CStr(Getter("TimeZoneCode", True))
        End Get
        Set(value As String)
            ' Resolves the text through the current TimeZoneCode's List and assigns the converted
            ' code, so the value is written to the TimeZoneCode column.
            TimeZoneCode = TimeZoneCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property Location As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.Location
        Get
            Return CStr(Getter("Location"))
        End Get
        Set(value As String)
            Setter("Location", value)
        End Set
    End Property

    ''' <summary>
    ''' LimitedSeatsThreshold is stored as given; nothing in this class compares it with Capacity or
    ''' Registrations.
    ''' </summary>
    Public Overridable Property LimitedSeatsThreshold As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.LimitedSeatsThreshold
        Get
            Return CInt(Getter("LimitedSeatsThreshold"))
        End Get
        Set(value As Integer)
            Setter("LimitedSeatsThreshold", value)
        End Set
    End Property

    Public Overridable Property DisplayEmergencyContact As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.DisplayEmergencyContact
        Get
            Return CBool(Getter("DisplayEmergencyContact"))
        End Get
        Set(value As Boolean)
            Setter("DisplayEmergencyContact", value)
        End Set
    End Property

    Public Overridable Property DisplaySpecialNeedsControl As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.DisplaySpecialNeedsControl
        Get
            Return CBool(Getter("DisplaySpecialNeedsControl"))
        End Get
        Set(value As Boolean)
            Setter("DisplaySpecialNeedsControl", value)
        End Set
    End Property

    Public Overridable Property CreateSessionDetailPage As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.CreateSessionDetailPage
        Get
            Return CBool(Getter("CreateSessionDetailPage"))
        End Get
        Set(value As Boolean)
            Setter("CreateSessionDetailPage", value)
        End Set
    End Property

    ''' <summary>
    ''' EventFormatCode is the third code property with a string twin. All three twins are
    ''' Bindable(False) and absent from PropertyDescriptors.
    ''' </summary>
    Public Overridable Property EventFormatCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EventFormatCode
        Get
            Return DirectCast(Getter("EventFormatCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("EventFormatCode", value)
        End Set
    End Property

    <System.ComponentModel.Bindable(False)> _
    Public Property EventFormatCodeString As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.EventFormatCodeString
        Get
            Return CStr(Getter("EventFormatCode", True))
        End Get
        Set(value As String)
            ' Same lookup as the other string twins: the current EventFormatCode's List, then
            ' ToCodeObject, then the EventFormatCode setter.
            EventFormatCode = EventFormatCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property DailyFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.DailyFlag
        Get
            Return CBool(Getter("DailyFlag"))
        End Get
        Set(value As Boolean)
            Setter("DailyFlag", value)
        End Set
    End Property

    Public Overridable Property AvailableForDailyRatesFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AvailableForDailyRatesFlag
        Get
            Return CBool(Getter("AvailableForDailyRatesFlag"))
        End Get
        Set(value As Boolean)
            Setter("AvailableForDailyRatesFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned exactly as given; this property does not format or check the text.
    ''' </summary>
    Public Overridable Property TwitterHashtag As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.TwitterHashtag
        Get
            Return CStr(Getter("TwitterHashtag"))
        End Get
        Set(value As String)
            Setter("TwitterHashtag", value)
        End Set
    End Property

    Public Overridable Property WebDisplayRegistrantContactInfoFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.WebDisplayRegistrantContactInfoFlag
        Get
            Return CBool(Getter("WebDisplayRegistrantContactInfoFlag"))
        End Get
        Set(value As Boolean)
            Setter("WebDisplayRegistrantContactInfoFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' Despite its name, this is a plain string property over a Friend field that starts as
    ''' String.Empty; reading it fetches nothing.
    ''' </summary>
    Friend _GetRegistrantsForACS As String = String.Empty
    Public Overridable Property GetRegistrantsForACS As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.GetRegistrantsForACS
        Get
            Return _GetRegistrantsForACS
        End Get
        Set(value As String)
            _GetRegistrantsForACS = value
        End Set
    End Property

    Public Overridable Property RepeatingFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RepeatingFlag
        Get
            Return CBool(Getter("RepeatingFlag"))
        End Get
        Set(value As Boolean)
            Setter("RepeatingFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' MaxRegistrantRegistrations is separate from MaxTickets and from Capacity, and nothing here
    ''' relates them.
    ''' </summary>
    Public Overridable Property MaxRegistrantRegistrations As Integer Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MaxRegistrantRegistrations
        Get
            Return CInt(Getter("MaxRegistrantRegistrations"))
        End Get
        Set(value As Integer)
            Setter("MaxRegistrantRegistrations", value)
        End Set
    End Property

    ''' <summary>
    ''' RepeatingRootProductId, RepeatingFlag and RepeatedEventId are stored independently, and no
    ''' member here keeps them consistent.
    ''' </summary>
    Public Overridable Property RepeatingRootProductId As Long Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RepeatingRootProductId
        Get
            Return CLng(Getter("RepeatingRootProductId"))
        End Get
        Set(value As Long)
            Setter("RepeatingRootProductId", value)
        End Set
    End Property

    ''' <summary>
    ''' ScheduleDataFetchedFromDate and ScheduleDataFetchedTillDate live in plain fields and start
    ''' at Date.MinValue. Nothing here checks that From is at or before Till.
    ''' </summary>
    Friend _ScheduleDataFetchedFromDate As Date
    Public Overridable Property ScheduleDataFetchedFromDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ScheduleDataFetchedFromDate
        Get
            Return _ScheduleDataFetchedFromDate
        End Get
        Set(value As Date)
            _ScheduleDataFetchedFromDate = value
        End Set
    End Property

    Friend _ScheduleDataFetchedTillDate As Date
    Public Overridable Property ScheduleDataFetchedTillDate As Date Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ScheduleDataFetchedTillDate
        Get
            Return _ScheduleDataFetchedTillDate
        End Get
        Set(value As Date)
            _ScheduleDataFetchedTillDate = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same DirectCast pattern as the other related-collection getters.
    ''' </summary>
    Public Overridable ReadOnly Property MeetingFacilityRooms As CALNENIX.API.MeetingInfo.IMeetingFacilityRooms Implements CALNENIX.API.MeetingInfo.IMeetingProduct.MeetingFacilityRooms
        Get
            Return DirectCast(Getter("MeetingFacilityRooms"), CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
        End Get
    End Property

    Public Overridable Property AllowRegistrationOfOthersFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AllowRegistrationOfOthersFlag
        Get
            Return CBool(Getter("AllowRegistrationOfOthersFlag"))
        End Get
        Set(value As Boolean)
            Setter("AllowRegistrationOfOthersFlag", value)
        End Set
    End Property

    Public Overridable Property InviteOnlyFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.InviteOnlyFlag
        Get
            Return CBool(Getter("InviteOnlyFlag"))
        End Get
        Set(value As Boolean)
            Setter("InviteOnlyFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' FacilityKey can be read publicly but written only through the Friend field, and it starts as
    ''' String.Empty.
    ''' </summary>
    Friend _FacilityKey As String = String.Empty
    Public Overridable ReadOnly Property FacilityKey As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.FacilityKey
        Get
            Return _FacilityKey
        End Get
    End Property

    Public Overridable Function AddLocation() As CALNENIX.API.MeetingInfo.IMeetingProductLocation Implements CALNENIX.API.MeetingInfo.IMeetingProduct.AddLocation
        Throw New NotImplementedException(" AddLocation is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RemoveLocation(HashCode As Integer) As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RemoveLocation
        Throw New NotImplementedException(" RemoveLocation is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    Public Overridable Function CreateRoomSchedule(ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal FacilityRoomId As String, ByVal ConfigurationCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As String Implements CALNENIX.API.MeetingInfo.IMeetingProduct.CreateRoomSchedule
        Throw New NotImplementedException(" CreateRoomSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RemoveNewSchedule() As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RemoveNewSchedule
        Throw New NotImplementedException(" RemoveNewSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RemoveRoomSchedule(ByVal FacilityMastCust As String, ByVal FaciltiySubCust As Integer, ByVal ConfigCode As String, ByVal FacilityRoomId As String, ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal InvSession As Boolean = False) As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.RemoveRoomSchedule
        Throw New NotImplementedException(" RemoveRoomSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub UpdatePrimaryFacility() Implements CALNENIX.API.MeetingInfo.IMeetingProduct.UpdatePrimaryFacility
        Throw New NotImplementedException(" UpdatePrimaryFacility is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Function ProcessRecordsForACS() As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingProduct.ProcessRecordsForACS
        Throw New NotImplementedException(" ProcessRecordsForACS is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Returns the bindable properties of the API type registered for IMeetingProduct, ordered by
    ''' the names listed below. The list names every Getter-backed value or code property, in
    ''' declaration order. It leaves out related-object collections, Friend-field properties and the
    ''' Bindable(False) string twins.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' A bound of 54 gives 55 slots, indices 0 through 54. A new column property needs the
        ' bound raised and its name appended, or it keeps only the collection's default placement.
        Dim Descriptors(54) As String

        Descriptors(0) = "ProductId"
        Descriptors(1) = "StartDate"
        Descriptors(2) = "EndDate"
        Descriptors(3) = "ToleranceBefore"
        Descriptors(4) = "ToleranceAfter"
        Descriptors(5) = "LastRegistrationDate"
        Descriptors(6) = "LastRefundDate"
        Descriptors(7) = "Capacity"
        Descriptors(8) = "Registrations"
        Descriptors(9) = "FillDate"
        Descriptors(10) = "WaitListCapacity"
        Descriptors(11) = "WaitListRegistrations"
        Descriptors(12) = "MaxTickets"
        Descriptors(13) = "Coordinator"
        Descriptors(14) = "Committee"
        Descriptors(15) = "MultiDayId"
        Descriptors(16) = "RepeatedEventId"
        Descriptors(17) = "AllowSessionConflictFlag"
        Descriptors(18) = "EnforceMasterBlockFlag"
        Descriptors(19) = "EnforceInventoryFlag"
        Descriptors(20) = "FacilityMasterCustomer"
        Descriptors(21) = "FacilitySubCustomer"
        Descriptors(22) = "AddedBy"
        Descriptors(23) = "AddedOn"
        Descriptors(24) = "ChangedBy"
        Descriptors(25) = "ChangedOn"
        Descriptors(26) = "ConcurrencyId"
        Descriptors(27) = "SessionTrackCode"
        Descriptors(28) = "IncludeInProgramFlag"
        Descriptors(29) = "MeetingLength"
        Descriptors(30) = "MultiDayFlag"
        Descriptors(31) = "ParentProductID"
        Descriptors(32) = "MinRequiredRegistrations"
        Descriptors(33) = "AllowCapacityOverride"
        Descriptors(34) = "EnableHotelReservationFlag"
        Descriptors(35) = "HotelReservationEventID"
        Descriptors(36) = "RegistrantTypeSource"
        Descriptors(37) = "DefaultRegistrantTypeSource"
        Descriptors(38) = "AttendanceDefaultFlag"
        Descriptors(39) = "TimeZoneCode"
        Descriptors(40) = "Location"
        Descriptors(41) = "LimitedSeatsThreshold"
        Descriptors(42) = "DisplayEmergencyContact"
        Descriptors(43) = "DisplaySpecialNeedsControl"
        Descriptors(44) = "CreateSessionDetailPage"
        Descriptors(45) = "EventFormatCode"
        Descriptors(46) = "DailyFlag"
        Descriptors(47) = "AvailableForDailyRatesFlag"
        Descriptors(48) = "TwitterHashtag"
        Descriptors(49) = "WebDisplayRegistrantContactInfoFlag"
        Descriptors(50) = "RepeatingFlag"
        Descriptors(51) = "MaxRegistrantRegistrations"
        Descriptors(52) = "RepeatingRootProductId"
        Descriptors(53) = "AllowRegistrationOfOthersFlag"
        Descriptors(54) = "InviteOnlyFlag"
        ' A one-element array holding BindableAttribute(True) is the attribute filter handed to
        ' TypeCache.GetProperties.
        Dim Attributes(0) As System.Attribute
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Looks up the concrete type for the interface, gets its properties with the attribute
        ' filter, and sorts them. PropertyDescriptorCollection.Sort puts the named properties
        ' first in array order and the rest after them in the default order, which is usually
        ' alphabetical.
        Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingProduct)), Attributes).Sort(Descriptors)

    End Function

#End Region

End Class

End Namespace

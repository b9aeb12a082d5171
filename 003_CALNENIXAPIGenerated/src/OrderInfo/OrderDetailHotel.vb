' Represents one hotel-reservation record attached to an order line, as a business object whose
' values live in the BusinessObject base. Every read-write property passes its own name as the key
' to the base Getter and Setter, and casts the stored value back to the declared type. The audit,
' concurrency and OrderDetail properties only read. HotelReservationURL and HotelReservationFor
' are instead backed by Friend fields that start empty and are never assigned later in this class.
' PropertyDescriptors gives data-binding code a descriptor list in a fixed column order.
Imports System
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.CIS.Helper
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Utilities
Imports CALNENIX.API

Namespace OrderInfo
  ''' <summary>
  ''' The Serializable attribute lets instances be serialized by the runtime, and the Description
  ''' attribute gives component-model tooling a readable label for the type.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Order Detail Hotel")> Public Class OrderDetailHotel
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderDetailHotel

    ''' <summary>
    ''' Creates a detached instance; all state setup is left to the BusinessObject constructor.
    ''' </summary>
    Public Sub New()
      MyBase.new()
    End Sub

    ''' <summary>
    ''' Passes the owning collection to the base so the object is created as a member of that
    ''' container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.new(Container)
    End Sub

    ''' <summary>
    ''' Forwards the owning collection and a DataRow together; how the row's columns become property
    ''' values is decided by BusinessObject, since each accessor below only calls Getter and Setter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.new(Container, Row)
    End Sub

    ''' <summary>
    ''' Lets the caller supply an ISchema to the base instead of a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Has the (SerializationInfo, StreamingContext) signature that .NET serialization calls when
    ''' rebuilding an ISerializable object; the stream data goes straight to the base without any
    ''' field handling here.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Reports the collection type that holds these objects, so base code can work out the matching
    ''' container type for a record.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        Return GetType(OrderDetailHotels)
      End Get
    End Property

    ''' <summary>
    ''' Sets the pattern for every read-write property below: the string literal must match the
    ''' property name exactly, because it is the key shared by Getter and Setter, and the literal in
    ''' PropertyDescriptors must match it as well.
    ''' </summary>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.OrderNumber
      Get
        Return CType(Getter("OrderNumber"), String)
      End Get
      Set(value As String)
        Setter("OrderNumber", value)
      End Set
    End Property

    ''' <summary>
    ''' For value types such as Decimal, CType on a Nothing result from Getter yields the type's
    ''' default, so an unset line number reads as 0 rather than failing.
    ''' </summary>
    Public Overridable Property OrderLineNumber As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.OrderLineNumber
      Get
        Return CType(Getter("OrderLineNumber"), Decimal)
      End Get
      Set(value As Decimal)
        Setter("OrderLineNumber", value)
      End Set
    End Property

    Public Overridable Property HotelReservationBridgeId As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelReservationBridgeId
      Get
        Return CType(Getter("HotelReservationBridgeId"), String)
      End Get
      Set(value As String)
        Setter("HotelReservationBridgeId", value)
      End Set
    End Property

    Public Overridable Property LastName As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.LastName
      Get
        Return CType(Getter("LastName"), String)
      End Get
      Set(value As String)
        Setter("LastName", value)
      End Set
    End Property

    Public Overridable Property NamePrefix As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.NamePrefix
      Get
        Return CType(Getter("NamePrefix"), String)
      End Get
      Set(value As String)
        Setter("NamePrefix", value)
      End Set
    End Property

    Public Overridable Property FirstName As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.FirstName
      Get
        Return CType(Getter("FirstName"), String)
      End Get
      Set(value As String)
        Setter("FirstName", value)
      End Set
    End Property

    Public Overridable Property MiddleName As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.MiddleName
      Get
        Return CType(Getter("MiddleName"), String)
      End Get
      Set(value As String)
        Setter("MiddleName", value)
      End Set
    End Property

    Public Overridable Property Phone As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.Phone
      Get
        Return CType(Getter("Phone"), String)
      End Get
      Set(value As String)
        Setter("Phone", value)
      End Set
    End Property

    Public Overridable Property Fax As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.Fax
      Get
        Return CType(Getter("Fax"), String)
      End Get
      Set(value As String)
        Setter("Fax", value)
      End Set
    End Property

    Public Overridable Property EmailAddress As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.EmailAddress
      Get
        Return CType(Getter("EmailAddress"), String)
      End Get
      Set(value As String)
        Setter("EmailAddress", value)
      End Set
    End Property

    Public Overridable Property Address1 As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.Address1
      Get
        Return CType(Getter("Address1"), String)
      End Get
      Set(value As String)
        Setter("Address1", value)
      End Set
    End Property

    Public Overridable Property Address2 As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.Address2
      Get
        Return CType(Getter("Address2"), String)
      End Get
      Set(value As String)
        Setter("Address2", value)
      End Set
    End Property

    Public Overridable Property City As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.City
      Get
        Return CType(Getter("City"), String)
      End Get
      Set(value As String)
        Setter("City", value)
      End Set
    End Property

    Public Overridable Property State As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.State
      Get
        Return CType(Getter("State"), String)
      End Get
      Set(value As String)
        Setter("State", value)
      End Set
    End Property

    Public Overridable Property PostalCode As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.PostalCode
      Get
        Return CType(Getter("PostalCode"), String)
      End Get
      Set(value As String)
        Setter("PostalCode", value)
      End Set
    End Property

    Public Overridable Property CountryCode As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.CountryCode
      Get
        Return CType(Getter("CountryCode"), String)
      End Get
      Set(value As String)
        Setter("CountryCode", value)
      End Set
    End Property

    Public Overridable Property JobTitle As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.JobTitle
      Get
        Return CType(Getter("JobTitle"), String)
      End Get
      Set(value As String)
        Setter("JobTitle", value)
      End Set
    End Property

    Public Overridable Property Employer As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.Employer
      Get
        Return CType(Getter("Employer"), String)
      End Get
      Set(value As String)
        Setter("Employer", value)
      End Set
    End Property

    ''' <summary>
    ''' Stored and returned as Decimal, like OrderLineNumber, so an absent value reads back as 0
    ''' under the same CType rule.
    ''' </summary>
    Public Overridable Property RoomBlockId As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.RoomBlockId
      Get
        Return CType(Getter("RoomBlockId"), Decimal)
      End Get
      Set(value As Decimal)
        Setter("RoomBlockId", value)
      End Set
    End Property

    Public Overridable Property HotelReservationId As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelReservationId
      Get
        Return CType(Getter("HotelReservationId"), String)
      End Get
      Set(value As String)
        Setter("HotelReservationId", value)
      End Set
    End Property

    Public Overridable Property HotelName As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelName
      Get
        Return CType(Getter("HotelName"), String)
      End Get
      Set(value As String)
        Setter("HotelName", value)
      End Set
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, CType to Date gives the zero date (midnight, 1 January 0001), not
    ''' an error, so callers cannot tell an unset date from that value.
    ''' </summary>
    Public Overridable Property ReservationStartDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ReservationStartDate
      Get
        Return CType(Getter("ReservationStartDate"), Date)
      End Get
      Set(value As Date)
        Setter("ReservationStartDate", value)
      End Set
    End Property

    ''' <summary>
    ''' Reads and writes on its own key; nothing in this class checks that the end date comes after
    ''' ReservationStartDate.
    ''' </summary>
    Public Overridable Property ReservationEndDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ReservationEndDate
      Get
        Return CType(Getter("ReservationEndDate"), Date)
      End Get
      Set(value As Date)
        Setter("ReservationEndDate", value)
      End Set
    End Property

    Public Overridable Property RoomDescription As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.RoomDescription
      Get
        Return CType(Getter("RoomDescription"), String)
      End Get
      Set(value As String)
        Setter("RoomDescription", value)
      End Set
    End Property

    ''' <summary>
    ''' Converted with CType to Integer, so a Nothing result reads as 0 guests.
    ''' </summary>
    Public Overridable Property NumberOfGuests As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.NumberOfGuests
      Get
        Return CType(Getter("NumberOfGuests"), Integer)
      End Get
      Set(value As Integer)
        Setter("NumberOfGuests", value)
      End Set
    End Property

    Public Overridable Property RoomRate As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.RoomRate
      Get
        Return CType(Getter("RoomRate"), Decimal)
      End Get
      Set(value As Decimal)
        Setter("RoomRate", value)
      End Set
    End Property

    Public Overridable Property CurrencyCode As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), String)
      End Get
      Set(value As String)
        Setter("CurrencyCode", value)
      End Set
    End Property

    ''' <summary>
    ''' Uses its own key like the other read-write properties; this class itself never assigns it.
    ''' </summary>
    Public Overridable Property ErrorDescription As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ErrorDescription
      Get
        Return CType(Getter("ErrorDescription"), String)
      End Get
      Set(value As String)
        Setter("ErrorDescription", value)
      End Set
    End Property

    ''' <summary>
    ''' Has no setter, so code using this type can only read the value, and whatever is stored under
    ''' the AddedOn key must come through the base.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' Read-only and typed Long; a Nothing result from Getter reads as 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property RegistrantTypeCode As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.RegistrantTypeCode
      Get
        Return CType(Getter("RegistrantTypeCode"), String)
      End Get
      Set(value As String)
        Setter("RegistrantTypeCode", value)
      End Set
    End Property

    ''' <summary>
    ''' Casts the Getter result to the IOrderDetail interface; a Nothing result passes through as
    ''' Nothing, so callers should check before using it.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetail As IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.OrderDetail
      Get
        Return CType(Getter("OrderDetail"), IOrderDetail)
      End Get
    End Property

    ''' <summary>
    ''' Friend, so only code in the same assembly can set it; the property below returns it as is,
    ''' giving String.Empty until such code assigns it.
    ''' </summary>
    Friend _HotelReservationURL As String = String.Empty
    Public Overridable ReadOnly property HotelReservationURL As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelReservationURL
      Get
       Return _HotelReservationURL      
      End Get
    End Property

    Public Overridable Property RegistrantType As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.RegistrantType
      Get
        Return CType(Getter("RegistrantType"), String)
      End Get
      Set(value As String)
        Setter("RegistrantType", value)
      End Set
    End Property

    Friend _HotelReservationFor As String = String.Empty
    ''' <summary>
    ''' Like HotelReservationURL, this bypasses Getter, so its value is not part of the key-based
    ''' state the other properties share.
    ''' </summary>
    Public Overridable ReadOnly property HotelReservationFor As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelReservationFor
      Get
        return _HotelReservationFor
      End Get
    End Property

    ''' <summary>
    ''' Kept at the end of the sort list in PropertyDescriptors, so a new property meant to appear
    ''' in a fixed position must be added to that list as well.
    ''' </summary>
    Public Overridable Property HotelReservationStatus As String Implements CALNENIX.API.OrderInfo.IOrderDetailHotel.HotelReservationStatus
      Get
        Return CType(Getter("HotelReservationStatus"), String)
      End Get
      Set(value As String)
        Setter("HotelReservationStatus", value)
      End Set
    End Property

    ''' <summary>
    ''' Shared and Shadows, so it hides any base member named PropertyDescriptors, and callers reach
    ''' it through OrderDetailHotel rather than through an instance.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Sort(35) sets 35 as the upper bound, giving 36 slots (0 to 35), one for each name
        ' assigned below; adding a name means raising the bound, or the extra assignment throws
        ' IndexOutOfRangeException.
        Dim Sort(35) As String
        ' Holds a single attribute that is passed to the type cache along with the resolved type.
        Dim Attributes(0) As System.Attribute
        Sort(0) = "OrderNumber"
        Sort(1) = "OrderLineNumber"
        Sort(2) = "HotelReservationBridgeId"
        Sort(3) = "LastName"
        Sort(4) = "NamePrefix"
        Sort(5) = "FirstName"
        Sort(6) = "MiddleName"
        Sort(7) = "Phone"
        Sort(8) = "Fax"
        Sort(9) = "EmailAddress"
        Sort(10) = "Address1"
        Sort(11) = "Address2"
        Sort(12) = "City"
        Sort(13) = "State"
        Sort(14) = "PostalCode"
        Sort(15) = "CountryCode"
        Sort(16) = "JobTitle"
        Sort(17) = "Employer"
        Sort(18) = "RoomBlockId"
        Sort(19) = "HotelReservationId"
        Sort(20) = "HotelName"
        Sort(21) = "ReservationStartDate"
        Sort(22) = "ReservationEndDate"
        Sort(23) = "RoomDescription"
        Sort(24) = "NumberOfGuests"
        Sort(25) = "RoomRate"
        Sort(26) = "CurrencyCode"
        Sort(27) = "ErrorDescription"
        ' The read-only audit and concurrency names sit in the list too, so they keep fixed
        ' positions next to the editable fields.
        Sort(28) = "AddedOn"
        Sort(29) = "AddedBy"
        Sort(30) = "ChangedOn"
        Sort(31) = "ChangedBy"
        Sort(32) = "ConcurrencyId"
        ' OrderDetail, HotelReservationURL and HotelReservationFor have no entry, so any
        ' descriptors returned for them are placed after the listed names.
        Sort(33) = "RegistrantTypeCode"
        Sort(34) = "RegistrantType"
        Sort(35) = "HotelReservationStatus"
        ' A BindableAttribute(True) is the only entry in the array given to GetProperties.
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The descriptors come from the type that App.GetAPITypeForInterface resolves for
        ' IOrderDetailHotel, not from GetType(OrderDetailHotel), so the result follows whatever
        ' type App maps to that interface.
        Dim Result As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailHotel)), Attributes)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection: the named
        ' descriptors come first in array order (OrderNumber, then OrderLineNumber, and so on),
        ' any others follow in the collection's default order, and names with no matching
        ' descriptor are skipped.
        Return Result.Sort(Sort)
    End Function

  End Class

End Namespace

Imports System.Runtime.Serialization

Namespace MiscellaneousInfo
'''<summary>
''' Defines the Hotel Reservation Detail business object.
'''</summary>
<System.Serializable>
<System.ComponentModel.Description("Hotel Reservation Detail")> _
Public Class HotelReservationDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The serialization formatter calls this signature to rebuild the object, so its parameters
    ''' must stay exactly as they are.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " IBusinessObject Members "
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Collections of this object are of type HotelReservationDetails, so this value must
            ' change together with that class.
            Return GetType(HotelReservationDetails)
        End Get
    End Property

#End Region

#Region " Property Accessors "
    ''' <summary>
    ''' The user name who created this Entity in the database.
    ''' </summary>
    <ComponentModel.DisplayName("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.AddedBy
        Get
            ' The audit fields have no setter here, so their values only come from loaded data.
            Return Getter(Of String)("AddedBy")
        End Get
    End Property
    ''' <summary>
    ''' The date that this Entity was added.
    ''' </summary>
    <ComponentModel.DisplayName("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.AddedOn
        Get
            Return Getter(Of Date)("AddedOn")
        End Get
    End Property
    ''' <summary>
    ''' The user name who last changed this Entity in the database.
    ''' </summary>
    <ComponentModel.DisplayName("Changed By")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property
    ''' <summary>
    ''' The date that this Entity was last changed.
    ''' </summary>
    <ComponentModel.DisplayName("Changed On")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.ChangedOn
        Get
            Return Getter(Of Date)("ChangedOn")
        End Get
    End Property
    ''' <summary>
    ''' The concurrency identifier.
    ''' </summary>
    <ComponentModel.DisplayName("Concurrency")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Unique Identifier for Reservation.
    ''' </summary>
    <ComponentModel.DisplayName("Reservation Id")> _
    Public Overridable Property ReservationId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.ReservationId
        Get
            ' The key passed to Getter and Setter equals the property name and the name in
            ' PropertyDescriptors, so renaming a property means changing all three.
            Return Getter(Of Long)("ReservationId")
        End Get
        Set(value As Long)
            Setter("ReservationId", value)
        End Set
    End Property
    ''' <summary>
    ''' Property which represents the reference to the product being reserved.
    ''' </summary>
    <ComponentModel.DisplayName("Product")> _
    <Externally_Managed()> _
   Public Overridable Property ProductId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.ProductId
        Get
            Return Getter(Of Long)("ProductId")
        End Get
        Set(value As Long)
            Setter("ProductId", value)
        End Set
    End Property
    ''' <summary>
    ''' Combined with FacilitySubCustomer this represents the unique Customer ID for a sub-customer in the Property System. 
    ''' </summary>
    <ComponentModel.DisplayName("Facility Master Customer")> _
    Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.FacilityMasterCustomer
        Get
            Return Getter(Of String)("FacilityMasterCustomer")
        End Get
        Set(value As String)
            Setter("FacilityMasterCustomer", value)
        End Set
    End Property
    ''' <summary>
    ''' Combined with FacilityMasterCustomer this represents the unique Customer ID for a sub-customer in the Property System.
    ''' </summary>
    <ComponentModel.DisplayName("Facility Sub Customer")> _
    Public Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.FacilitySubCustomer
        Get
            ' This is an Integer, while the other identifiers are Long. Code that joins it with
            ' FacilityMasterCustomer has to keep that type.
            Return Getter(Of Integer)("FacilitySubCustomer")
        End Get
        Set(value As Integer)
            Setter("FacilitySubCustomer", value)
        End Set
    End Property
    ''' <summary>
    ''' Combined with RoomTypeCode this represents a unique combination for a room assignment. 
    ''' </summary>
    <ComponentModel.DisplayName("Block Id")> _
    Public Overridable Property BlockId() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.BlockId
        Get
            Return Getter(Of String)("BlockId")
        End Get
        Set(value As String)
            Setter("BlockId", value)
        End Set
    End Property
    ''' <summary>
    ''' Combined with ProductId this represents the start date/time the Reservation.
    ''' </summary>
    <ComponentModel.DisplayName("Room Date")> _
    Public Overridable Property RoomDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.RoomDate
        Get
            Return Getter(Of Date)("RoomDate")
        End Get
        Set(value As Date)
            Setter("RoomDate", value)
        End Set
    End Property
    ''' <summary>
    ''' Property which represents the type of room for a room assignment.
    ''' </summary>
    <ComponentModel.DisplayName("Room Type Code")> _
    Public Overridable Property RoomTypeCode() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail.RoomTypeCode
        Get
            Return Getter(Of String)("RoomTypeCode")
        End Get
        Set(value As String)
            Setter("RoomTypeCode", value)
        End Set
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Property Descriptors
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' The order of this array fixes the order of the descriptors used for binding. Sort puts
        ' the listed names first, in this order, so each entry must match a property name exactly.
        ' A new property belongs here too, or it will not appear in this order.
        Dim Properties() As String = {"AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", _
                                      "ReservationId", "ProductId", "FacilityMasterCustomer", "FacilitySubCustomer", "BlockId", _
                                      "RoomDate", "RoomTypeCode"}
        Dim attrs() As Attribute = {New System.ComponentModel.BindableAttribute(True)}

        ' The descriptors are read from the type returned for the IHotelReservationDetail
        ' interface rather than from this class, and only with the Bindable(True) attribute filter
        ' given above.
        Dim properties_ As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)), attrs)
        Return properties_.Sort(Properties)
    End Function
#End Region

End Class
End Namespace

' Represents one hotel reservation record as a bindable, serializable business object whose field
' values are all stored by the BusinessObject base class. Each property reads and writes by
' passing its own name as a string key to the inherited Getter and Setter, then casts the returned
' Object to the declared type. The constructors build the object empty, attached to a collection
' with or without a DataRow, from a schema alone, or from serialized data. ContainerType and
' PropertyDescriptors tell the surrounding framework which collection type holds these objects and
' in what order to show their bindable properties.
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

    ''' <summary>
    ''' Serializable goes together with the SerializationInfo constructor further down, which the
    ''' runtime formatter calls when it rebuilds an instance from a stream.
    ''' </summary>
    <Serializable()>
    <Description("Hotel Reservation Master")>
    Public Class HotelReservationMaster
        Inherits BusinessObject
        Implements IHotelReservationMaster

        ''' <summary>
        ''' Create a new HotelReservationMaster object.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214: DoNotCallOverridableMethodsInConstructors")>
        Public Sub New()
            ' Every constructor only forwards to a base constructor and adds no state of its own.
            ' The suppression attribute silences the analyzer rule on overridable calls during
            ' construction, which matters because every data property here is Overridable.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new HotelReservationMaster object.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214: DoNotCallOverridableMethodsInConstructors")>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passing Nothing as the row attaches the object to its collection without any backing
            ' DataRow, so field values start out however the base class initializes them.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Create a new HotelReservationMaster object.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214: DoNotCallOverridableMethodsInConstructors")>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Used when a collection wraps an existing DataRow, so the getters below read that
            ' row's current values.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Call this constructor to create a HotelReservationMaster object in memory only.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214: DoNotCallOverridableMethodsInConstructors")>
        Public Sub New(ByVal Schema As ISchema)
            ' Builds a detached object from a schema alone, with no collection or row, as the
            ' summary notes.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Create a new HotelReservationMaster object.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214: DoNotCallOverridableMethodsInConstructors")>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Required by the ISerializable pattern; the base constructor restores the stored
            ' field values from info.
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Get the type of HotelReservationMasters
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Lets the base class and framework learn the collection type that holds these
                ' objects without having to hard-code it.
                Return GetType(HotelReservationMasters)
            End Get
        End Property

        ''' <summary>
        ''' Reservation Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property ReservationId() As Long Implements IHotelReservationMaster.ReservationId
            Get
                ' The string key must match the field name the base storage uses, so renaming a
                ' property without its key breaks the link. If Getter returns Nothing, CType to
                ' Long yields 0 instead of throwing.
                Return CType(Getter("ReservationId"), Long)
            End Get
            Set(value As Long)
                ' Writes go through Setter rather than a backing field, so any change tracking the
                ' base class performs applies to every property.
                Setter("ReservationId", value)
            End Set
        End Property

        ''' <summary>
        ''' Order Number
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property OrderNumber() As String Implements IHotelReservationMaster.OrderNumber
            Get
                ' For String targets CType passes Nothing through, so an unset order number reads
                ' as Nothing rather than an empty string.
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(value As String)
                Setter("OrderNumber", value)
            End Set
        End Property

        ''' <summary>
        ''' Order Line Number
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property OrderLineNumber() As Decimal Implements IHotelReservationMaster.OrderLineNumber
            Get
                ' The value is held as Decimal, so a Getter value of Nothing comes back as 0D.
                Return CType(Getter("OrderLineNumber"), Decimal)
            End Get
            Set(value As Decimal)
                Setter("OrderLineNumber", value)
            End Set
        End Property

        ''' <summary>
        ''' Reservation Name
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property ReservationName() As String Implements IHotelReservationMaster.ReservationName
            Get
                Return CType(Getter("ReservationName"), String)
            End Get
            Set(value As String)
                Setter("ReservationName", value)
            End Set
        End Property

        ''' <summary>
        ''' Reservation Status Code
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property ReservationStatusCode() As ICode Implements IHotelReservationMaster.ReservationStatusCode
            Get
                ' Returns a code object rather than a raw value; the string form is available
                ' through ReservationStatusCodeString below.
                Return CType(Getter("ReservationStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ReservationStatusCode", value)
            End Set
        End Property
        ''' <summary>
        ''' ReadOnly(True) marks the property read-only for designers and property grids even though
        ''' it has a setter. It is neither Overridable nor part of IHotelReservationMaster.
        ''' </summary>
        <Bindable(True), [ReadOnly](True)> _
        Public Property ReservationStatusCodeString() As String
            Get
                ' The Getter overload with True is cast to String, so for this key it must hand
                ' back a value that converts to text.
                Return CType(Getter("ReservationStatusCode", True), String)
            End Get
            Set(value As String)
                ' Looks up the text in the list owned by the current code object and converts the
                ' match to a code object. This requires ReservationStatusCode to be non-Nothing
                ' already, since a Nothing code has no List to search. The result is assigned
                ' through the ReservationStatusCode property, so it goes through Setter like any
                ' direct assignment.
                Me.ReservationStatusCode = Me.ReservationStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Reservation Status Date
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property ReservationStatusDate() As Date Implements IHotelReservationMaster.ReservationStatusDate
            Get
                ' A Nothing value from Getter converts to Date.MinValue under VB's CType rules.
                Return CType(Getter("ReservationStatusDate"), Date)
            End Get
            Set(value As Date)
                Setter("ReservationStatusDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Number of Guests
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property NumberGuests() As Long Implements IHotelReservationMaster.NumberGuests
            Get
                ' Stored as Long, so zero and negative values pass through unchanged; nothing here
                ' checks the range.
                Return CType(Getter("NumberGuests"), Long)
            End Get
            Set(value As Long)
                Setter("NumberGuests", value)
            End Set
        End Property

        ''' <summary>
        ''' House Account Flag
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property HouseAccountFlag() As Boolean Implements IHotelReservationMaster.HouseAccountFlag
            Get
                ' If Getter returns Nothing, the Boolean cast yields False, so an unset flag reads
                ' the same as an explicit False.
                Return CType(Getter("HouseAccountFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("HouseAccountFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Wheelchair Access Flag
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property WheelchairAccessFlag() As Boolean Implements IHotelReservationMaster.WheelchairAccessFlag
            Get
                Return CType(Getter("WheelchairAccessFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("WheelchairAccessFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' The hotel&amp;#39;s confirmation number for the reservation.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property HotelConfirmation() As String Implements IHotelReservationMaster.HotelConfirmation
            Get
                Return CType(Getter("HotelConfirmation"), String)
            End Get
            Set(value As String)
                Setter("HotelConfirmation", value)
            End Set
        End Property

        ''' <summary>
        ''' Free form notes used to convey special needs for the guest(s), such as single bed, king size bed, etc.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property SpecialRequests() As String Implements IHotelReservationMaster.SpecialRequests
            Get
                Return CType(Getter("SpecialRequests"), String)
            End Get
            Set(value As String)
                Setter("SpecialRequests", value)
            End Set
        End Property

        ''' <summary>
        ''' User that first added this record
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String Implements IHotelReservationMaster.AddedBy
            Get
                ' The audit properties from here through ConcurrencyId have no setter, so callers
                ' can only read them; their values can reach the base storage only by means other
                ' than this class.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date that this record was added
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IHotelReservationMaster.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' User that last changed this record
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IHotelReservationMaster.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date that this record was last changed
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IHotelReservationMaster.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Data Concurrency Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IHotelReservationMaster.ConcurrencyId
            Get
                ' Exposed read-only alongside the audit fields, so callers cannot change it
                ' through this class.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Number of Rooms Requested
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property RoomsRequested() As Long Implements IHotelReservationMaster.RoomsRequested
            Get
                Return CType(Getter("RoomsRequested"), Long)
            End Get
            Set(value As Long)
                Setter("RoomsRequested", value)
            End Set
        End Property

        ''' <summary>
        ''' Non-Smoking Flag - Y/N
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property NonSmokingFlag() As Boolean Implements IHotelReservationMaster.NonSmokingFlag
            Get
                ' Although the summary says Y/N, the value is cast to Boolean, so callers see True
                ' or False.
                Return CType(Getter("NonSmokingFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("NonSmokingFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Last Print Date
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property LastPrintDate() As Date Implements IHotelReservationMaster.LastPrintDate
            Get
                ' A Nothing value converts to Date.MinValue, so that value can mark a reservation
                ' that has never been printed.
                Return CType(Getter("LastPrintDate"), Date)
            End Get
            Set(value As Date)
                Setter("LastPrintDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Hotel Reservation Details
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property Details() As IHotelReservationDetails Implements IHotelReservationMaster.Details
            Get
                ' The child details collection comes from the same Getter keyed by name. With no
                ' setter, callers can use the returned collection but cannot replace the reference
                ' through this property.
                Return CType(Getter("Details"), IHotelReservationDetails)
            End Get
        End Property

        ''' <summary>
        ''' Hotel Reservation Sharings
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property Sharings() As IHotelReservationSharings Implements IHotelReservationMaster.Sharings
            Get
                ' Same pattern as Details: a read-only reference to the sharings collection
                ' fetched by key.
                Return CType(Getter("Sharings"), IHotelReservationSharings)
            End Get
        End Property

        ''' <summary>
        ''' Returns a collection of PropertyDescriptor objects for managing the presentation of this object by user interface technologies.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Only properties carrying BindableAttribute(True) are requested, which covers every
            ' property declared above.
            Dim Attrs() As Attribute = New Attribute() {New BindableAttribute(True)}
            ' This array sets the display order. It names the nineteen scalar properties and
            ' leaves out Details, Sharings and ReservationStatusCodeString.
            Dim Names() As String = New String() {"ReservationId", _
                                                  "OrderNumber", _
                                                  "OrderLineNumber", _
                                                  "ReservationName", _
                                                  "ReservationStatusCode", _
                                                  "ReservationStatusDate", _
                                                  "NumberGuests", _
                                                  "HouseAccountFlag", _
                                                  "WheelchairAccessFlag", _
                                                  "HotelConfirmation", _
                                                  "SpecialRequests", _
                                                  "AddedBy", _
                                                  "AddedOn", _
                                                  "ChangedBy", _
                                                  "ChangedOn", _
                                                  "ConcurrencyId", _
                                                  "RoomsRequested", _
                                                  "NonSmokingFlag", _
                                                  "LastPrintDate"}

            ' Descriptors come from the API type mapped to IHotelReservationMaster, not directly
            ' from this class, and then they are ordered by Names. Shared Shadows hides the base
            ' class's PropertyDescriptors, so the call must go through this class's name to reach
            ' this version.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IHotelReservationMaster)), Attrs).Sort(Names)
        End Function

    End Class

End Namespace

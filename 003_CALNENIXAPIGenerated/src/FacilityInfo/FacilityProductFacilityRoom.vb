Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace FacilityInfo

    ''' <summary>
    ''' Room linked to a facility product. ProductId, FacilityMasterCustomer, FacilitySubCustomer
    ''' and FacilityRoomId are read and written through the base Getter and Setter by property name.
    ''' The room name and dimension values are held in plain fields instead.
    ''' </summary>
    <Serializable()> _
    <Description("Facility Product Facility Room")> _
    Public Class FacilityProductFacilityRoom
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom

        ''' <summary>
        ''' These four fields are Friend, so only code in this assembly can fill them. Until then
        ''' FacilityRoomName reads as an empty string and the three dimensions read as 0.
        ''' </summary>
        Friend _FacilityRoomName As String = String.Empty
        Friend _FacilityRoomLength As Decimal
        Friend _FacilityRoomWidth As Decimal
        Friend _FacilityRoomSquareArea As Decimal

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductFacilityRoom.
        ''' </summary>

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductFacilityRoom
        ''' </summary>

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passes Nothing as the row. Use the two-argument constructor to build the object from
            ' an existing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductFacilityRoom
        ''' </summary>

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductFacilityRoom
        ''' </summary>

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductFacilityRoom
        ''' during a serialization operation.
        ''' </summary>

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Returns the type of this object's collection.
        ''' </summary>
        ''' <returns>A system type.</returns>

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FacilityProductFacilityRooms)
            End Get
        End Property


        ''' <value>
        ''' <para>A long integer.</para>
        ''' </value>

        <Description("")> _
        Overridable Property ProductId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.ProductId
            Get
                Return MyBase.Getter(Of Long)("ProductId")
            End Get
            Set(value As Long)
                MyBase.Setter("ProductId", value)
            End Set
        End Property


        ''' <value>
        ''' <para>A string value up to maximum length of 20 characters.</para>
        ''' </value>

        <Description("")> _
        Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityMasterCustomer
            Get
                Return MyBase.Getter(Of String)("FacilityMasterCustomer")
            End Get
            Set(value As String)
                MyBase.Setter("FacilityMasterCustomer", value)
            End Set
        End Property


        ''' <value>
        ''' <para>A integer.</para>
        ''' </value>

        <Description("")> _
        Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilitySubCustomer
            Get
                Return MyBase.Getter(Of Integer)("FacilitySubCustomer")
            End Get
            Set(value As Integer)
                MyBase.Setter("FacilitySubCustomer", value)
            End Set
        End Property


        ''' <summary>
        ''' Returns the name of the person who added the record.
        ''' </summary>
        ''' <value>
        ''' <para>A string value up to maximum length of 20 characters.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the name of the person who added the record.")> _
        Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.AddedBy
            Get
                Return MyBase.Getter(Of String)("AddedBy")
            End Get
        End Property


        ''' <summary>
        ''' Returns the date the record was added.
        ''' </summary>
        ''' <returns>
        ''' A system.date value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the date the record was added.")> _
        Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.AddedOn
            Get
                Return MyBase.Getter(Of Date)("AddedOn")
            End Get
        End Property


        ''' <summary>
        ''' Returns the name of the person who last modified the record.
        ''' </summary>
        ''' <value>
        ''' <para>A string value up to maximum length of 20 characters.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the name of the person who last modified the record.")> _
        Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.ChangedBy
            Get
                Return MyBase.Getter(Of String)("ChangedBy")
            End Get
        End Property


        ''' <summary>
        ''' Returns the date the record was last modified.
        ''' </summary>
        ''' <returns>
        ''' A system.date value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the date the record was last modified.")> _
        Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.ChangedOn
            Get
                Return MyBase.Getter(Of Date)("ChangedOn")
            End Get
        End Property


        ''' <summary>
        ''' Returns the workstation date and time that the record was last saved.
        ''' </summary>
        ''' <value>
        ''' <para>A long integer.</para>
        ''' </value>
        ''' <returns>
        ''' A long integer.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the workstation date and time that the record was last saved.")> _
        Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.ConcurrencyId
            Get
                ' Like the added and changed audit values above, ConcurrencyId has no setter here.
                Return MyBase.Getter(Of Long)("ConcurrencyId")
            End Get
        End Property


        ''' <returns>
        ''' A MeetingFacilityRoom value.
        ''' </returns>

        <Description("")> _
        Overridable ReadOnly Property RoomDetail() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.RoomDetail
            Get
                ' Read-only: no setter is exposed, so the room detail cannot be replaced through
                ' this property.
                Return MyBase.Getter(Of CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)("RoomDetail")
            End Get
        End Property


        ''' <value>
        ''' <para>A code value.</para>
        ''' </value>
        ''' <returns>
        ''' A code value.
        ''' </returns>

        <Description("")> _
        Overridable Property FacilityRoomId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomId
            Get
                Return MyBase.Getter(Of CALNENIX.API.Core.ICode)("FacilityRoomId")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.Setter("FacilityRoomId", value)
            End Set
        End Property


        ''' <summary>
        ''' A string representing Facility Room Id code value.
        ''' </summary>
        ''' <value>
        ''' <para>A string value.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>

        <Description("")> _
        Property FacilityRoomIdString() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomIdString
            Get
                ' The string form reads the same "FacilityRoomId" entry as the code property, with
                ' True passed to Getter. Nothing is stored separately for it.
                Return MyBase.Getter(Of String)("FacilityRoomId", True)
            End Get
            Set(value As String)
                ' The string is looked up in the list of the current FacilityRoomId code, so
                ' FacilityRoomId must not be Nothing when a string is assigned. Otherwise the call
                ' fails with a NullReferenceException.
                Me.FacilityRoomId = Me.FacilityRoomId.List(value).ToCodeObject()
            End Set
        End Property


        ''' <value>
        ''' <para>A string value.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>

        <Description("")> _
        Overridable ReadOnly Property FacilityRoomName() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomName
            Get
                Return _FacilityRoomName
            End Get
        End Property


        ''' <value>
        ''' <para>A decimal value.</para>
        ''' </value>
        ''' <returns>
        ''' A decimal value.
        ''' </returns>

        <Description("")> _
        Overridable ReadOnly Property FacilityRoomLength() As Decimal Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomLength
            Get
                Return _FacilityRoomLength
            End Get
        End Property


        ''' <value>
        ''' <para>A decimal value.</para>
        ''' </value>
        ''' <returns>
        ''' A decimal value.
        ''' </returns>

        <Description("")> _
        Overridable ReadOnly Property FacilityRoomWidth() As Decimal Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomWidth
            Get
                Return _FacilityRoomWidth
            End Get
        End Property


        ''' <value>
        ''' <para>A decimal value.</para>
        ''' </value>
        ''' <returns>
        ''' A decimal value.
        ''' </returns>

        <Description("")> _
        Overridable ReadOnly Property FacilityRoomSquareArea() As Decimal Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom.FacilityRoomSquareArea
            Get
                Return _FacilityRoomSquareArea
            End Get
        End Property

#Region "Property Descriptors"

        ''' <summary>
        ''' Generates the property descriptors for the properties 
        ''' of this object.
        ''' </summary>
        ''' <returns>
        ''' A System.ComponentModel.PropertyDescriptorCollection object.
        ''' </returns>
        ''' <remarks>
        ''' Property descriptors are cached after the first
        ''' time they are requested.
        ''' </remarks>

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1720", MessageId:="bool")> _
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            Dim attr(0) As System.Attribute
            attr(0) = New System.ComponentModel.BindableAttribute(True)

            ' The bound 8 gives nine slots, indices 0 to 8. Adding a name means raising the bound,
            ' and an unfilled slot stays Nothing.
            Dim sortArray(8) As String

            ' This is the display order for bound properties. FacilityRoomIdString, RoomDetail and
            ' the room name and dimension properties are not listed. Any of them in the result
            ' comes after these nine, in alphabetical order.
            sortArray(0) = "ProductId"
            sortArray(1) = "FacilityMasterCustomer"
            sortArray(2) = "FacilitySubCustomer"
            sortArray(3) = "AddedBy"
            sortArray(4) = "AddedOn"
            sortArray(5) = "ChangedBy"
            sortArray(6) = "ChangedOn"
            sortArray(7) = "ConcurrencyId"
            sortArray(8) = "FacilityRoomId"


            ' Properties are taken from whatever type the interface maps to, not from this class.
            ' They are matched against the Bindable(True) attribute built above.
            pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRoom)), attr)

            ' Sort returns a new collection in the listed order; pdc keeps its original order.
            Return pdc.Sort(sortArray)

        End Function

#End Region

    End Class

End Namespace

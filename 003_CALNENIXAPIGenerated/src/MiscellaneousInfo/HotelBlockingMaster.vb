' Wraps one hotel blocking master record as a business object whose data properties read and write
' named fields through the base class Getter and Setter, converting each value to the type its
' interface declares. Every constructor forwards its container, data row, schema or serialization
' data to the base class unchanged. The compensatory amount earned and the facility label live in
' Friend fields outside that field store, so other code in the same assembly must fill them. The
' shared PropertyDescriptors function returns the bindable properties with the sixteen stored data
' fields first, in a fixed order.
Option Explicit On
Option Strict On

Imports CALNENIX.API.[Interfaces].FilterOptions

Namespace MiscellaneousInfo

    ''' <summary>
    ''' Serializable, together with the info and context constructor below, lets the runtime rebuild
    ''' an instance through the base class; the Description text is metadata that designers and
    ''' TypeDescriptor can read.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("Hotel Blocking Master")> _
    Public Class HotelBlockingMaster
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster


        ''' <summary>
        ''' Parameterless constructor, usable by code that creates instances by reflection; all
        ''' setup is left to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            ' Attaches the object to a container but passes Nothing as the row, so what the fields
            ' hold before any row exists is up to the base class.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
            ByVal Row As System.Data.DataRow)

            ' Container and row are handed to the base class as given; this class keeps no
            ' reference of its own to either.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(
            ByVal Schema As CALNENIX.API.Core.ISchema)

            ' Builds the object from a schema alone, with no container or row passed.
            MyBase.New(Schema)
        End Sub


        Public Sub New(
            ByVal info As System.Runtime.Serialization.SerializationInfo,
            ByVal context As System.Runtime.Serialization.StreamingContext)

            ' Deserialization constructor matching the Serializable attribute; all state is
            ' restored by the base class from the serialization info.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the collection type HotelBlockingMasters itself, not an instance of it.
                Return GetType(HotelBlockingMasters)
            End Get
        End Property

#Region "Shared Method Types"

#End Region

#Region "Properties"

        ''' <summary>
        ''' The ProductId field does not allow null values.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property ProductId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ProductId
            Get
                ' The string must match the field name that Getter and Setter use. With Option
                ' Strict on, CType converts the returned Object to Long, turns Nothing into 0, and
                ' throws if the stored value cannot be converted.
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The FacilityMasterCustomer field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.FacilityMasterCustomer
            Get
                ' For a String target, CType leaves Nothing as Nothing, so callers should expect a
                ' null reference when the field is empty.
                Return CType(Getter("FacilityMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FacilityMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' The FacilitySubCustomer field does not allow null values.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.FacilitySubCustomer
            Get
                ' Same conversion as ProductId but to Integer, so a stored value outside the
                ' Integer range makes the cast throw an overflow error.
                Return CType(Getter("FacilitySubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("FacilitySubCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' The ContactName field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property ContactName() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ContactName
            Get
                Return CType(Getter("ContactName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ContactName", Value)
            End Set
        End Property

        ''' <summary>
        ''' The ContactEmail field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property ContactEmail() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ContactEmail
            Get
                Return CType(Getter("ContactEmail"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ContactEmail", Value)
            End Set
        End Property

        ''' <summary>
        ''' The ContactFax field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property ContactFax() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ContactFax
            Get
                Return CType(Getter("ContactFax"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ContactFax", Value)
            End Set
        End Property

        ''' <summary>
        ''' The ContactPhone field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property ContactPhone() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ContactPhone
            Get
                Return CType(Getter("ContactPhone"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ContactPhone", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CompRoomsPer field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property CompRoomsPer() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.CompRoomsPer
            Get
                ' Declared as Long, so a value that Getter returns as Nothing reads back as 0, the
                ' same as a stored zero.
                Return CType(Getter("CompRoomsPer"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CompRoomsPer", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CancellationDate field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property CancellationDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.CancellationDate
            Get
                ' A Nothing from Getter converts to the default Date value, not to an empty value.
                Return CType(Getter("CancellationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CancellationDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CancellationFee field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property CancellationFee() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.CancellationFee
            Get
                ' A Nothing from Getter reads back as 0D.
                Return CType(Getter("CancellationFee"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CancellationFee", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Comments field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable Property Comments() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The AddedBy field does not allow null values.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.AddedBy
            Get
                ' No setter is exposed, so this class only reads this audit value; it is never
                ' assigned through this type.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' The AddedOn field does not allow null values.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.AddedOn
            Get
                ' A Nothing from Getter would read as the default Date value.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' The ChangedBy field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' The ChangedOn field allows null values and therefore
        ''' is a Nullable type.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' The ConcurrencyId field does not allow null values.
        ''' </summary>
        <System.ComponentModel.Category("Data")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.ConcurrencyId
            Get
                ' Read-only; the value comes only from the field store and cannot be set through
                ' this class.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        <System.ComponentModel.Category("Collections")> _
        Public Overridable ReadOnly Property Blocks() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.Blocks
            Get
                ' Child collection fetched through Getter under the name Blocks; whatever Getter
                ' returns must implement IHotelBlockingBlocks, or the CType cast throws.
                Return CType(Getter("Blocks"), CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks)
            End Get
        End Property


        Public Overridable ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomerFacility Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.FacilityInfo
            Get
                ' Related facility object fetched by name like the other fields; the cast fails if
                ' the returned object does not implement ICustomerFacility.
                Return CType(Getter("FacilityInfo"), CALNENIX.API.CustomerInfo.ICustomerFacility)
            End Get
        End Property

        ''' <summary>
        ''' Friend so code in the same assembly can assign it; it starts at 0 and is not read or
        ''' written through Getter and Setter.
        ''' </summary>
        Friend _CompensatoryEarned As Decimal
        <System.ComponentModel.Category("Data")>
        Public Overridable ReadOnly Property CompensatoryEarned() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.CompensatoryEarned
            Get
                Return _CompensatoryEarned
            End Get
        End Property
        ''' <summary>
        ''' Starts as an empty string, not Nothing, so the property never returns a null reference
        ''' unless other code in the assembly assigns one.
        ''' </summary>
        Friend _FacilityLabelName As String = String.Empty
        <System.ComponentModel.Category("Data")>
        Public Overridable ReadOnly Property FacilityLabelName() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster.FacilityLabelName
            Get
                Return _FacilityLabelName
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Shared Shadows hides any base method of the same name; a call made through
        ''' BusinessObject still reaches the base version, not this one.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' VB array bounds give the upper index, so (15) creates sixteen slots, 0 to 15, one
            ' for each name assigned below.
            Dim froreturn(15) As String
            ' One-element array, bound 0, holding the single attribute passed to the type cache.
            Dim arrattrib(0) As Attribute

            ' The index order here is the order in which these properties appear first in the
            ' returned collection.
            froreturn(0) = "ProductId"
            froreturn(1) = "FacilityMasterCustomer"
            froreturn(2) = "FacilitySubCustomer"
            froreturn(3) = "ContactName"
            froreturn(4) = "ContactEmail"
            froreturn(5) = "ContactFax"
            froreturn(6) = "ContactPhone"
            froreturn(7) = "CompRoomsPer"
            froreturn(8) = "CancellationDate"
            froreturn(9) = "CancellationFee"
            froreturn(10) = "Comments"
            froreturn(11) = "AddedBy"
            froreturn(12) = "AddedOn"
            froreturn(13) = "ChangedBy"
            froreturn(14) = "ChangedOn"
            froreturn(15) = "ConcurrencyId"


            ' BindableAttribute(True) is the only attribute passed to the type cache along with
            ' the resolved type.
            arrattrib(0) = New System.ComponentModel.BindableAttribute(True)

            Dim froObj As System.ComponentModel.PropertyDescriptorCollection
            ' The type is looked up from the IHotelBlockingMaster interface rather than written as
            ' this class, and its descriptors come from the application type cache.
            froObj = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster)), arrattrib)
            ' Sort places the named descriptors first, in array order, and any others, such as
            ' Blocks if present, follow in the collection's default order, usually alphabetical.
            ' The result is a new collection, so froObj itself keeps its order.
            Return froObj.Sort(froreturn)

        End Function
#End Region
    End Class

End Namespace

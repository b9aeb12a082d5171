' Exposes one exhibition customer record through IExhibitionCustomer. Most values live in the
' BusinessObject base and are read and written by field name through Getter and Setter, with each
' result cast to the declared type. The point totals, space credit balance and priority value come
' instead from Friend decimal fields that this class only reads, so any other values must be
' assigned by code in the same assembly. The shared PropertyDescriptors function gives
' data-binding code a fixed property order.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API

Namespace ExhibitionInfo
''' <summary>
''' The Serializable attribute works with the SerializationInfo constructor below: deserialization
''' calls that constructor, which hands info and context to the base class.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Exhibition Customer")> _
Public Class ExhibitionCustomer
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer


    ' Memebr Variables
    Friend _TotalSpacePoints As Decimal
    ''' <summary>
    ''' These fields and _TotalSpacePoints back read-only properties that return them directly,
    ''' bypassing Getter. Nothing in this class assigns them, so as Decimal fields each reads 0
    ''' until other code in the assembly sets it.
    ''' </summary>
    Friend _TotalShowPoints As Decimal
    Friend _TotalBonusPoints As Decimal
    Friend _TotalViolations As Decimal
    Friend _TotalPoints As Decimal
    Friend _TotalShows As Decimal
    Friend _SpaceCreditBalance As Decimal
    Friend _PriorityValue As Decimal


    ' Constructors
    Public Sub New()
        ' This parameterless form is needed for creation without a container, row or schema;
        ' everything is left to the base constructor.
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' CType(Nothing, DataRow) gives the Nothing a type, so the (Container, DataRow) base
        ' overload is chosen. This creates an object in a container with no backing row.
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        ' Use this overload to wrap an existing DataRow, for example one taken from a filled
        ' table, inside its owning collection.
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        ' This forwards the schema to the base, for construction outside any collection.
        MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Deserialization calls this constructor; it must keep this exact signature or serialized
        ' objects cannot be rebuilt.
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' The base class gets the collection type for this object from here, so
            ' ExhibitionCustomers must stay the matching collection class.
            Return GetType(ExhibitionCustomers)
        End Get
    End Property


    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.MasterCustomerId
        Get
            ' Getter returns Object, and Option Strict requires the explicit CType. If the field
            ' holds Nothing, this returns Nothing.
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            ' The name passed to Setter must match the one used by Getter, or the written value
            ' will not be read back.
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    Public Overridable Property SubCustomerId() As Int32 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.SubCustomerId
        Get
            ' For value types, CType of a Nothing result gives the default, so a missing
            ' SubCustomerId reads as 0 rather than failing.
            Return CType(Getter("SubCustomerId"), Int32)
        End Get
        Set(ByVal Value As Int32)
            Setter("SubCustomerId", Value)
        End Set
    End Property
    Public Overridable Property UsePrimaryAddressFlag() As Boolean Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.UsePrimaryAddressFlag
        Get
            Return CType(Getter("UsePrimaryAddressFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("UsePrimaryAddressFlag", Value)
        End Set
    End Property
    Public Overridable Property CustomerAddressId() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.CustomerAddressId
        Get
            Return CType(Getter("CustomerAddressId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("CustomerAddressId", Value)
        End Set
    End Property
    Public Overridable Property AddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.AddressTypeCode
        Get
            Return CType(Getter("AddressTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AddressTypeCode", Value)
        End Set
    End Property
    Public Property AddressTypeCodeString() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.AddressTypeCodeString
        Get
            ' This reads the same AddressTypeCode field through the Getter overload that takes
            ' True, and casts the result to String.
            Return CType(Getter("AddressTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through the current AddressTypeCode object's List. AddressTypeCode
            ' must therefore be non-Nothing before this setter runs, or the call fails with a
            ' NullReferenceException.
            Me.AddressTypeCode = Me.AddressTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property DirectoryName() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.DirectoryName
        Get
            Return CType(Getter("DirectoryName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("DirectoryName", Value)
        End Set
    End Property
    Public Overridable Property SignageName() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.SignageName
        Get
            Return CType(Getter("SignageName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SignageName", Value)
        End Set
    End Property
    Public Overridable Property ContactMasterCustomer() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ContactMasterCustomer
        Get
            Return CType(Getter("ContactMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ContactMasterCustomer", Value)
        End Set
    End Property
    Public Overridable Property ContactSubCustomer() As Int32 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ContactSubCustomer
        Get
            Return CType(Getter("ContactSubCustomer"), Int32)
        End Get
        Set(ByVal Value As Int32)
            Setter("ContactSubCustomer", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit fields from here to ConcurrencyId have no setters, so callers of this class cannot
    ''' change them; only the base storage holds their values.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property
    ''' <summary>
    ''' ConcurrencyId is exposed read-only. It is among the names PropertyDescriptors lists for
    ''' binding.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property

    ''' <summary>
    ''' Related objects such as Points, Values, Customer and SpaceCredits come from Getter under
    ''' their property names. Each is cast to its interface, so a stored object of another type
    ''' throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property Points As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.Points
        Get
            Return CType(Getter("Points"), CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
        End Get
    End Property
    Public Overridable ReadOnly Property Values As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.Values
        Get
            Return CType(Getter("Values"), CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues)
        End Get
    End Property
    Public Overridable ReadOnly Property Customer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.Customer
        Get
            Return CType(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
    Public Overridable ReadOnly Property ContactCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.ContactCustomer
        Get
            Return CType(Getter("ContactCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
    Public Overridable ReadOnly Property SpaceCredits As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.SpaceCredits
        Get
            Return CType(Getter("SpaceCredits"), CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
        End Get
    End Property
    ''' <summary>
    ''' Unlike the stored fields, the totals from here on read the Friend fields directly. Writes
    ''' through Setter never change them.
    ''' </summary>
    Public Overridable ReadOnly Property TotalSpacePoints() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalSpacePoints
        Get
            Return _TotalSpacePoints
        End Get
    End Property
    Public Overridable ReadOnly Property TotalShowPoints() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalShowPoints
        Get
            Return _TotalShowPoints
        End Get
    End Property
    Public Overridable ReadOnly Property TotalBonusPoints() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalBonusPoints
        Get
            Return _TotalBonusPoints
        End Get
    End Property
    Public Overridable ReadOnly Property TotalViolations() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalViolations
        Get
            Return _TotalViolations
        End Get
    End Property
    Public Overridable ReadOnly Property TotalPoints() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalPoints
        Get
            Return _TotalPoints
        End Get
    End Property
    Public Overridable ReadOnly Property TotalShows() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.TotalShows
        Get
            Return _TotalShows
        End Get
    End Property
    Public Overridable ReadOnly Property SpaceCreditBalance() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.SpaceCreditBalance
        Get
            Return _SpaceCreditBalance
        End Get
    End Property
    ''' <summary>
    ''' Orders is fetched by name like the other related objects, and a Nothing result is passed on
    ''' unchanged.
    ''' </summary>
    Public Overridable ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.Orders
        Get
            Return CType(Getter("Orders"), CALNENIX.API.OrderInfo.IOrderDetails)
        End Get
    End Property
    ''' <summary>
    ''' PriorityValue is 0 unless assembly code assigns _PriorityValue, like the other Friend-backed
    ''' totals.
    ''' </summary>
    Public Overridable ReadOnly Property PriorityValue() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.PriorityValue
        Get
            Return _PriorityValue
        End Get
    End Property
    ''' <summary>
    ''' AddressDetailInfo is the last Getter-backed related object. It is not in the sort list
    ''' below.
    ''' </summary>
    Public Overridable ReadOnly Property AddressDetailInfo As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomer.AddressDetailInfo
        Get
            Return CType(Getter("AddressDetailInfo"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
        End Get
    End Property


    ''' <summary>
    ''' This builds the bindable property list for IExhibitionCustomer, ordered for display. It is
    ''' Shared, so no instance is needed.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pd As System.ComponentModel.PropertyDescriptorCollection


        ' VB array bounds are inclusive, so sortOrder(13) holds 14 names, indexes 0 to 13. Adding
        ' a property to the fixed order means raising this bound as well.
        Dim sortOrder(13) As String
        Dim attributes(0) As Attribute
        sortOrder(0) = "MasterCustomerId"
        sortOrder(1) = "SubCustomerId"
        sortOrder(2) = "UsePrimaryAddressFlag"
        sortOrder(3) = "CustomerAddressId"
        sortOrder(4) = "AddressTypeCode"
        sortOrder(5) = "DirectoryName"
        sortOrder(6) = "SignageName"
        sortOrder(7) = "ContactMasterCustomer"
        sortOrder(8) = "ContactSubCustomer"
        sortOrder(9) = "AddedBy"
        sortOrder(10) = "AddedOn"
        sortOrder(11) = "ChangedBy"
        sortOrder(12) = "ChangedOn"
        sortOrder(13) = "ConcurrencyId"

        ' This attribute acts as a filter: only properties carrying Bindable(True) are returned.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' The interface is resolved to its API type before reflection, and App.TypeCache supplies
        ' the descriptors for that type.
        pd = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)), attributes)

        ' PropertyDescriptorCollection.Sort(String()) puts the listed names first in array order,
        ' then sorts any remaining descriptors alphabetically. MasterCustomerId therefore comes
        ' first, and an unlisted bindable property such as Points would follow ConcurrencyId.
        Return pd.Sort(sortOrder)

    End Function

End Class
End Namespace

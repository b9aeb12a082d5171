' Defines a serializable business object for one food line of a facility order. Each field is a
' typed property that reads through the base class Getter and writes through Setter, keyed by the
' field's name string. The constructors forward to BusinessObject so an instance can be built
' empty, inside a collection with or without a backing DataRow, from a schema, or during
' deserialization. The audit fields and ConcurrencyId have no setter here. PropertyDescriptors
' returns the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FacilityInfo

Namespace FacilityInfo
<Serializable, System.ComponentModel.Description("Facility Order Detail Food")> _
Public Class FacilityOrderDetailFood
    Inherits BusinessObject
    Implements IFacilityOrderDetailFood

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object joins the collection with no DataRow behind it.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Row supplies the stored values that Getter reads for this instance.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; Serializable alone does not call it, so it must stay for the
    ''' base class's custom serialization to rebuild the object.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds these objects, here
    ''' FacilityOrderDetailFoods.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(FacilityOrderDetailFoods)
        End Get
    End Property

    Public Overridable Property OrderNumber() As String Implements IFacilityOrderDetailFood.OrderNumber
        Get
            ' The key string must match the name used in PropertyDescriptors and the backing
            ' field; a misspelling is only caught at run time.
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements IFacilityOrderDetailFood.OrderLineNumber
        Get
            ' If Getter returns Nothing, CType gives 0 here rather than failing, so an unset value
            ' and a real zero look the same.
            Return CType(Getter("OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property SetupDate() As DateTime Implements IFacilityOrderDetailFood.SetupDate
        Get
            ' If Getter returns Nothing, CType gives DateTime.MinValue, which callers may need to
            ' treat as no date.
            Return CType(Getter("SetupDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("SetupDate", Value)
        End Set
    End Property

    Public Overridable Property TearDownDate() As DateTime Implements IFacilityOrderDetailFood.TearDownDate
        Get
            Return CType(Getter("TearDownDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("TearDownDate", Value)
        End Set
    End Property

    Public Overridable Property VendorMasterCustomer() As String Implements IFacilityOrderDetailFood.VendorMasterCustomer
        Get
            Return CType(Getter("VendorMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("VendorMasterCustomer", Value)
        End Set
    End Property

    Public Overridable Property VendorSubCustomer() As Integer Implements IFacilityOrderDetailFood.VendorSubCustomer
        Get
            Return CType(Getter("VendorSubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("VendorSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property ServiceForNumber() As Integer Implements IFacilityOrderDetailFood.ServiceForNumber
        Get
            Return CType(Getter("ServiceForNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("ServiceForNumber", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements IFacilityOrderDetailFood.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The read-only audit and concurrency properties expose values that this class never writes.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFacilityOrderDetailFood.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFacilityOrderDetailFood.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IFacilityOrderDetailFood.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFacilityOrderDetailFood.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFacilityOrderDetailFood.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Shared so binding code can get the column list without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' In VB, Dim Names(12) sets the upper bound, giving 13 slots for indexes 0 to 12. A new
        ' property needs a larger bound and a new entry.
        Dim Names(12) As String
        Dim Attributes(0) As Attribute
        Names(0) = "OrderNumber"
        Names(1) = "OrderLineNumber"
        Names(2) = "SetupDate"
        Names(3) = "TearDownDate"
        Names(4) = "VendorMasterCustomer"
        Names(5) = "VendorSubCustomer"
        Names(6) = "ServiceForNumber"
        Names(7) = "Comments"
        Names(8) = "AddedBy"
        Names(9) = "AddedOn"
        Names(10) = "ChangedBy"
        Names(11) = "ChangedOn"
        Names(12) = "ConcurrencyId"
        ' Only properties marked Bindable(True) pass this filter, so an unmarked property is left
        ' out even if listed in Names.
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and sorts
        ' any others alphabetically after them.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFacilityOrderDetailFood)), Attributes).Sort(Names)
    End Function

End Class
End Namespace

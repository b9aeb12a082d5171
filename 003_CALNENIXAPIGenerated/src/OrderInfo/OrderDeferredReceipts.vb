' Wraps one deferred-receipt record of an order line as a bindable business object. Every property
' stores its value in the BusinessObject base through Getter and Setter, keyed by field name. The
' constructors only forward to the base, for an unattached object, one owned by a collection, one
' loaded from a DataRow, one built against a schema and one rebuilt by serialization. The shared
' PropertyDescriptors function gives a fixed order to the eleven interface properties.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.Shared.Extensions
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    ''' <summary>
    ''' One deferred payment receipt on an order line. Each property reads or writes a field by name
    ''' through Getter and Setter, so each string must match the schema field name exactly.
    ''' </summary>
    <Serializable()> _
    <Description("Order Deferred Receipts")> _
    Public Class OrderDeferredReceipts
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDeferredReceipts

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used when the object belongs to a collection; the container is passed on so the base can
        ''' link this record to its list.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Builds the object around an existing DataRow, so the Getter calls below read that row's
        ''' values.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor; it must keep this exact signature for the formatter to
        ''' rebuild a serialized instance.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base which collection type holds this kind of record.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(OrderDeferredReceiptes)
            End Get
        End Property

        Public Overridable Property DeferredAuthReference As String _
            Implements IOrderDeferredReceipts.DeferredAuthReference
            Get
                Return CType(Getter("DeferredAuthReference"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DeferredAuthReference", Value)
            End Set
        End Property

        Public Overridable Property OrderNumber As String _
            Implements IOrderDeferredReceipts.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber As Integer _
            Implements IOrderDeferredReceipts.OrderLineNumber
            Get
                ' CType on the Object from Getter follows VB conversion rules, so a Nothing value
                ' comes back as 0 rather than raising an error; the Long properties behave the
                ' same way.
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property DeferredReceiptNumber As Long _
            Implements IOrderDeferredReceipts.DeferredReceiptNumber
            Get
                Return CType(Getter("DeferredReceiptNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("DeferredReceiptNumber", Value)
            End Set
        End Property

        Public Overridable Property DeferredCCAuthExpDate As Date _
            Implements IOrderDeferredReceipts.DeferredCCAuthExpDate
            Get
                ' A Nothing value converts to the default Date (midnight, 1 January of year 1),
                ' not to an empty value.
                Return CType(Getter("DeferredCCAuthExpDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("DeferredCCAuthExpDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedBy through ConcurrencyId have only a getter, so callers can read
        ''' them but never assign them through this type.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String _
            Implements IOrderDeferredReceipts.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date _
            Implements IOrderDeferredReceipts.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String _
            Implements IOrderDeferredReceipts.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date _
            Implements IOrderDeferredReceipts.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As String _
            Implements IOrderDeferredReceipts.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), String)
            End Get
        End Property

        Public Overridable Property CustomerCreditCardProfileId As Long _
            Implements IOrderDeferredReceipts.CustomerCreditCardProfileId
            Get
                Return CType(Getter("CustomerCreditCardProfileId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerCreditCardProfileId", Value)
            End Set
        End Property

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Must equal the number of sortorder entries below. Adding a property means raising
            ' this count and adding its name; otherwise the extra assignment throws
            ' IndexOutOfRangeException.
            Const PROPERTY_COUNT As Int32 = 11

            Dim attributes(0) As Attribute
            Dim pdc As PropertyDescriptorCollection
            Dim sortorder(PROPERTY_COUNT - 1) As String

            ' Passed to the property lookup as its attribute filter.
            attributes(0) = New BindableAttribute(True)
            sortorder(0) = "DeferredAuthReference"
            sortorder(1) = "OrderNumber"
            sortorder(2) = "OrderLineNumber"
            sortorder(3) = "DeferredReceiptNumber"
            sortorder(4) = "DeferredCCAuthExpDate"
            sortorder(5) = "AddedBy"
            sortorder(6) = "AddedOn"
            sortorder(7) = "ChangedBy"
            sortorder(8) = "ChangedOn"
            sortorder(9) = "ConcurrencyId"
            sortorder(10) = "CustomerCreditCardProfileId"

            ' Properties are read from the concrete type the application maps to
            ' IOrderDeferredReceipts, not from this class directly, so a substituted
            ' implementation supplies its own descriptors.
            pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDeferredReceipts)), attributes)

            ' Sort(String()) returns a new collection with the named properties first, in array
            ' order, and any other properties after them in alphabetical order.
            Return pdc.Sort(sortorder)

        End Function

    End Class

End Namespace

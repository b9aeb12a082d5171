' Holds one order sales rep customer record as a business object whose properties all read and
' write named fields through the base class's Getter and Setter, so storage and serialization stay
' in BusinessObject. Code-valued fields come in pairs: a typed ICode property and a String
' property that reads the same field with a second Getter argument and writes by looking the text
' up in the current code's List. ContainerType links the object to its OrderSalesRepCustomers
' collection. PropertyDescriptors supplies bindable property descriptors in a fixed display order.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace OrderInfo

    ''' <summary>
    ''' Serializable works with the SerializationInfo constructor below, which hands deserialization
    ''' to the base class.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Order Sales Rep Customer")> _
    Public Class OrderSalesRepCustomer
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an object that belongs to a collection but has no data row yet; casting Nothing
        ''' to DataRow makes the call bind to the base constructor that takes a DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Used when the object is deserialized; the base class restores the field values from
        ''' info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection type that holds these objects, so the base class and callers can
        ''' build the right container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(OrderSalesRepCustomers)
            End Get
        End Property

        Public Overridable Property OrderSalesRepCustomerId() As Long Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.OrderSalesRepCustomerId
            Get
                ' With Option Strict Off, a Nothing field value converts to 0 here rather than
                ' failing; a DBNull value would throw.
                Return CType(Getter("OrderSalesRepCustomerId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Boxes the value to Object, since Setter stores every field as Object by name.
                Setter("OrderSalesRepCustomerId", CType(Value, Object))
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", CType(Value, Object))
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", CType(Value, Object))
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", CType(Value, Object))
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", CType(Value, Object))
            End Set
        End Property

        ''' <summary>
        ''' Returns the field as a code object; the String companion below reads and writes the same
        ''' field.
        ''' </summary>
        Public Overridable Property SalesRepClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.SalesRepClassCode
            Get
                Return CType(Getter("SalesRepClassCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("SalesRepClassCode", CType(Value, Object))
            End Set
        End Property
        Public Property SalesRepClassCodeString() As String
            Get
                ' Reads the same field as SalesRepClassCode but passes True to Getter, and CStr
                ' turns whatever comes back into text.
                Return CStr(Getter("SalesRepClassCode", True))
            End Get
            Set(Value As String)
                ' Looks the text up in the List of the current code object and converts the match
                ' back to a code object. The assignment goes through the typed property, so the
                ' value is stored by the same Setter call.
                SalesRepClassCode = SalesRepClassCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property SalesRepStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.SalesRepStatusCode
            Get
                Return CType(Getter("SalesRepStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("SalesRepStatusCode", CType(Value, Object))
            End Set
        End Property
        Public Property SalesRepStatusCodeString() As String
            Get
                ' Same pattern as SalesRepClassCodeString, applied to the status code field.
                Return CStr(Getter("SalesRepStatusCode", True))
            End Get
            Set(Value As String)
                ' Resolves the text against the current status code's List, then stores the result
                ' through SalesRepStatusCode.
                SalesRepStatusCode = SalesRepStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property SalesRepStatusDate() As Date Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.SalesRepStatusDate
            Get
                ' A Nothing field value converts to Date.MinValue rather than raising an error.
                Return CType(Getter("SalesRepStatusDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("SalesRepStatusDate", CType(Value, Object))
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so
        ''' callers can only read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only, like the audit fields; callers cannot set it through this class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns the related detail sales rep collection from the same Getter, cast to its
        ''' interface type.
        ''' </summary>
        Public Overridable ReadOnly Property DetailSalesReps() As CALNENIX.API.OrderInfo.IOrderDetailSalesReps Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.DetailSalesReps
            Get
                Return CType(Getter("DetailSalesReps"), CALNENIX.API.OrderInfo.IOrderDetailSalesReps)
            End Get
        End Property

        Public Overridable ReadOnly Property SalesRepCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.SalesRepCustomer
            Get
                Return CType(Getter("SalesRepCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesRepCustomer.Subsystem
            Get
                Return CType(Getter("Subsystem"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Subsystem", CType(Value, Object))
            End Set
        End Property
        Public Property SubsystemString() As String
            Get
                Return CStr(Getter("Subsystem", True))
            End Get
            Set(Value As String)
                ' Resolves the text against the current Subsystem code's List and stores the
                ' result through the typed Subsystem property.
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Shared Shadows hides any base member with this name, so each business object type
        ''' supplies its own descriptor list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim _attributes() As System.Attribute
            Dim _properties As System.ComponentModel.PropertyDescriptorCollection
            ' VB array bounds are upper indexes, so (13) gives 14 slots, numbered 1 to 14 in the
            ' trailing comments.
            Dim _sortOrder(13) As String
            _attributes = New System.Attribute(0) {}

            ' DetailSalesReps, SalesRepCustomer and the String code properties are not listed.
            ' Sort places listed names first in this order and sorts any others alphabetically
            ' after them.
            _sortOrder(0) = "OrderSalesRepCustomerId" '1
            _sortOrder(1) = "OrganizationId" '2
            _sortOrder(2) = "OrganizationUnitId" '3
            _sortOrder(3) = "MasterCustomerId" '4
            _sortOrder(4) = "SubCustomerId" '5
            _sortOrder(5) = "SalesRepClassCode" '6
            _sortOrder(6) = "SalesRepStatusCode" '7
            _sortOrder(7) = "SalesRepStatusDate" '8
            _sortOrder(8) = "AddedBy" '9
            _sortOrder(9) = "AddedOn" '10
            _sortOrder(10) = "ChangedBy" '11
            _sortOrder(11) = "ChangedOn" '12
            _sortOrder(12) = "ConcurrencyId" '13
            _sortOrder(13) = "Subsystem" '14

            ' This single attribute is the filter, so only properties matching
            ' BindableAttribute(True) are returned.
            _attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors come from the API type the application maps to IOrderSalesRepCustomer,
            ' not from this class by name. A subclass registered for the interface therefore
            ' supplies its own properties.
            _properties = CALNENIX.[Global].App.TypeCache.GetProperties(CALNENIX.[Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderSalesRepCustomer)), _attributes)
            Return _properties.Sort(_sortOrder)

        End Function

    End Class

End Namespace

' Holds one sales rep assignment on an order line as a serializable business object. Every
' property reads and writes a named field through the inherited Getter and Setter, so where values
' are kept and how they are loaded is left to BusinessObject. The constructors only pass their
' arguments to the base. ContainerType ties the object to the OrderDetailSalesReps collection, and
' PropertyDescriptors returns the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

    ''' <Generated>
    <System.Serializable(), _
        System.ComponentModel.Description("Order Detail Sales Rep")>
    Public Class OrderDetailSalesRep
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDetailSalesRep


#Region " Constructors "
        ''' <Generated>
        Public Sub New()
            ' Creates a standalone object with no container and no DataRow; any setup of its
            ' fields is left to the base constructor.
            MyBase.New()
        End Sub
        ''' <Generated>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Joins a container but passes Nothing as the row, so the base decides how the fields
            ' are backed before any row exists.
            MyBase.New(Container, Nothing)
        End Sub
        ''' <Generated>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Binds the object to an existing DataRow owned by the given container, so property
            ' reads and writes go through that row's fields.
            MyBase.New(Container, Row)
        End Sub
        ''' <Generated>
        Sub New(ByVal Schema As ISchema)
            ' With no access modifier, this Sub New is Public by Visual Basic's default for
            ' procedures in a class. It builds the object from a schema alone.
            MyBase.New(Schema)
        End Sub
        ''' <Generated>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' This signature is the one .NET runtime serialization calls when it rebuilds an
            ' object that handles its own serialization. The info and context are passed through
            ' unchanged.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection type this object belongs in, so code that must create or check a
        ''' container can use OrderDetailSalesReps.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(OrderDetailSalesReps)
            End Get
        End Property
#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Every property below uses a string key equal to its own name. Renaming a property does
        ''' not change its key, and the key must still match a field the base knows.
        ''' </summary>
        Public Overridable Property OrderDetailSalesRepId() As Long Implements IOrderDetailSalesRep.OrderDetailSalesRepId
            Get
                Return Getter(Of Long)("OrderDetailSalesRepId")
            End Get
            Set(ByVal Value As Long)
                Setter("OrderDetailSalesRepId", Value)
            End Set
        End Property

        Public Overridable Property OrderSalesRepCustomerId() As Long Implements IOrderDetailSalesRep.OrderSalesRepCustomerId
            Get
                Return Getter(Of Long)("OrderSalesRepCustomerId")
            End Get
            Set(ByVal Value As Long)
                Setter("OrderSalesRepCustomerId", Value)
            End Set
        End Property

        Public Overridable Property OrderNumber() As String Implements IOrderDetailSalesRep.OrderNumber
            Get
                Return Getter(Of String)("OrderNumber")
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber() As Decimal Implements IOrderDetailSalesRep.OrderLineNumber
            Get
                Return Getter(Of Decimal)("OrderLineNumber")
            End Get
            Set(ByVal Value As Decimal)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property SalesRepMasterCustomerId() As String Implements IOrderDetailSalesRep.SalesRepMasterCustomerId
            Get
                Return Getter(Of String)("SalesRepMasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("SalesRepMasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SalesRepSubCustomerId() As Integer Implements IOrderDetailSalesRep.SalesRepSubCustomerId
            Get
                Return Getter(Of Integer)("SalesRepSubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SalesRepSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the code as an ICode object rather than as text. CommissionTypeCodeString gives
        ''' the text form of the same field.
        ''' </summary>
        Public Overridable Property CommissionTypeCode() As ICode Implements IOrderDetailSalesRep.CommissionTypeCode
            Get
                Return Getter(Of ICode)("CommissionTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("CommissionTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Shares the CommissionTypeCode field but is neither Overridable nor part of the
        ''' interface. The getter passes True as a second argument to Getter for that same key.
        ''' </summary>
        Public Property CommissionTypeCodeString() As String
            Get
                Return Getter(Of String)("CommissionTypeCode", True)
            End Get
            Set(ByVal value As String)
                ' Looks the text up through the list reached from the current CommissionTypeCode
                ' value, so that property must already hold an object. The converted code is then
                ' stored through the CommissionTypeCode setter, which keeps a single write path.
                CommissionTypeCode = CommissionTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AssignedToShipCustomerFlag() As Boolean Implements IOrderDetailSalesRep.AssignedToShipCustomerFlag
            Get
                Return Getter(Of Boolean)("AssignedToShipCustomerFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("AssignedToShipCustomerFlag", Value)
            End Set
        End Property

        Public Overridable Property AssignedToBillCustomerFlag() As Boolean Implements IOrderDetailSalesRep.AssignedToBillCustomerFlag
            Get
                Return Getter(Of Boolean)("AssignedToBillCustomerFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("AssignedToBillCustomerFlag", Value)
            End Set
        End Property

        Public Overridable Property SalesRepCommissionPercent() As Decimal Implements IOrderDetailSalesRep.SalesRepCommissionPercent
            Get
                Return Getter(Of Decimal)("SalesRepCommissionPercent")
            End Get
            Set(ByVal Value As Decimal)
                Setter("SalesRepCommissionPercent", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so they can only be filled by
        ''' the base through its Getter store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IOrderDetailSalesRep.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderDetailSalesRep.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderDetailSalesRep.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderDetailSalesRep.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only, so callers cannot change this value; it can only come from the field the base
        ''' holds.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderDetailSalesRep.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        Public Overridable Property ManualOverrideFlag() As Boolean Implements IOrderDetailSalesRep.ManualOverrideFlag
            Get
                Return Getter(Of Boolean)("ManualOverrideFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualOverrideFlag", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IOrderDetailSalesRep.Comments
            Get
                Return Getter(Of String)("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property CommissionPaymentCheckNumber() As String Implements IOrderDetailSalesRep.CommissionPaymentCheckNumber
            Get
                Return Getter(Of String)("CommissionPaymentCheckNumber")
            End Get
            Set(ByVal Value As String)
                Setter("CommissionPaymentCheckNumber", Value)
            End Set
        End Property

        Public Overridable Property ORD640Operator() As String Implements IOrderDetailSalesRep.ORD640Operator
            Get
                Return Getter(Of String)("ORD640Operator")
            End Get
            Set(ByVal Value As String)
                Setter("ORD640Operator", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only, and its key is not in the PropertyDescriptors name list. Any place it takes
        ''' in that collection depends on Sort's rule for unnamed properties.
        ''' </summary>
        Public Overridable ReadOnly Property SalesRepCustomer() As ICustomer Implements IOrderDetailSalesRep.SalesRepCustomer
            Get
                Return Getter(Of ICustomer)("SalesRepCustomer")
            End Get
        End Property

        ''' <summary>
        ''' Maps the interface to its API type, then takes the properties that carry Bindable(True)
        ''' from the type cache. PropertyDescriptorCollection.Sort returns a new collection with the
        ''' named properties first, in the array's order, and any others after them.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            With Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailSalesRep)), New System.Attribute() {New System.ComponentModel.BindableAttribute(True)})
                ' New String(18) sets the upper bound, so the array has 19 slots (0 through 18).
                ' That matches the 19 names listed. A name added to the list needs this bound
                ' raised by one.
                Return .Sort(New String(18) { _
                    "OrderDetailSalesRepId", _
                    "OrderSalesRepCustomerId", _
                    "OrderNumber", _
                    "OrderLineNumber", _
                    "SalesRepMasterCustomerId", _
                    "SalesRepSubCustomerId", _
                    "CommissionTypeCode", _
                    "AssignedToShipCustomerFlag", _
                    "AssignedToBillCustomerFlag", _
                    "SalesRepCommissionPercent", _
                    "AddedBy", _
                    "AddedOn", _
                    "ChangedBy", _
                    "ChangedOn", _
                    "ConcurrencyId", _
                    "ManualOverrideFlag", _
                    "Comments", _
                    "CommissionPaymentCheckNumber", _
                    "ORD640Operator" _
                           })
            End With
        End Function

#End Region

    End Class

End Namespace

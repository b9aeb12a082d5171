' Exposes one order-detail commission payment record as a typed object: each property reads or
' writes a named field through the inherited Getter and Setter, so BusinessObject holds the actual
' values. The constructors choose how that storage starts: empty, as a new row in a collection,
' loaded from a DataRow, from a schema only, or from serialized data. Each coded field comes as a
' pair, an ICode property holding the code object and a String property that calls Getter with
' True and writes by looking the text up in the current code's list. PropertyDescriptors gives
' data binding the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Security.Principal

Namespace OrderInfo
<Serializable(), Description("Order Detail Commission Payment")> _
Public Class OrderDetailCommissionPayment
   Inherits BusinessObject
   Implements IOrderDetailCommissionPayment

   'Empty Constructor
   Public Sub New()
      MyBase.New()
   End Sub

   'Create New Row constructors
   Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Unlike the load constructor below, no DataRow is handed on; the base receives Nothing for
      ' the row.
      MyBase.New(Container, Nothing)
   End Sub

   'Load Row constructors
   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
   End Sub

   'Schema Only constructor
   Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
   End Sub

   'Serialization constructor
   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.new(info, context)
   End Sub

   Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names the collection type that holds these items, OrderDetailCommissionPayments.
        Return GetType(OrderInfo.OrderDetailCommissionPayments)
      End Get
   End Property

   Public Overridable Property CommissionPaymentId As Long Implements IOrderDetailCommissionPayment.CommissionPaymentId
      Get
         ' Parsing the text, rather than casting, accepts any stored numeric type: a boxed Integer
         ' 42 becomes "42" and then 42L. A Nothing value fails on ToString, and an empty string
         ' makes Parse throw.
         Return Long.Parse(Getter("CommissionPaymentId").ToString)
      End Get
      Set(value As Long)
         Setter("CommissionPaymentId", value)
      End Set
   End Property

   Public Overridable Property CommissionCustomerMasterCustomerId As String Implements IOrderDetailCommissionPayment.CommissionCustomerMasterCustomerId
      Get
         ' DirectCast to String needs the stored value to be a String or Nothing, and Nothing is
         ' returned as Nothing.
         Return DirectCast(Getter("CommissionCustomerMasterCustomerId"), String)
      End Get
      Set(value As String)
         Setter("CommissionCustomerMasterCustomerId", value)
      End Set
   End Property

   Public Overridable Property CommissionCustomerSubCustomerId As Integer Implements IOrderDetailCommissionPayment.CommissionCustomerSubCustomerId
      Get
         ' Unboxing needs an exact boxed Integer, so a stored Long or Short throws
         ' InvalidCastException; Nothing gives 0.
         Return DirectCast(Getter("CommissionCustomerSubCustomerId"), Integer)
      End Get
      Set(value As Integer)
         Setter("CommissionCustomerSubCustomerId", value)
      End Set
   End Property

   Public Overridable Property CommissionPaymentStatusCode As ICode Implements IOrderDetailCommissionPayment.CommissionPaymentStatusCode
      Get
         Return DirectCast(Getter("CommissionPaymentStatusCode"), ICode)
      End Get
      Set(value As ICode)
         Setter("CommissionPaymentStatusCode", value)
      End Set
   End Property

    Public Property CommissionPaymentStatusCodeString As String Implements IOrderDetailCommissionPayment.CommissionPaymentStatusCodeString
        Get
            ' Unlike the ICode property, this goes through Getter with True as a second argument
            ' and is not Overridable.
            Return Me.Getter("CommissionPaymentStatusCode", True)
        End Get
        Set(Value As String)
            ' Looks Value up in the list of the code already assigned and assigns the result
            ' through the ICode property, so the same Setter runs. If CommissionPaymentStatusCode
            ' is still Nothing, this line throws NullReferenceException.
            Me.CommissionPaymentStatusCode = Me.CommissionPaymentStatusCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property CommissionPaymentStatusDate As DateTime Implements IOrderDetailCommissionPayment.CommissionPaymentStatusDate
        Get
            ' A Nothing value unboxes to the default DateTime rather than throwing, so an unset
            ' date cannot be told apart from that default.
            Return DirectCast(Getter("CommissionPaymentStatusDate"), DateTime)
        End Get
        Set(value As DateTime)
            Setter("CommissionPaymentStatusDate", value)
        End Set
    End Property

    Public Overridable Property PaymentStatusReasonCode As ICode Implements IOrderDetailCommissionPayment.PaymentStatusReasonCode
        Get
            Return DirectCast(Getter("PaymentStatusReasonCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("PaymentStatusReasonCode", value)
        End Set
    End Property

    Public Property PaymentStatusReasonCodeString As String Implements IOrderDetailCommissionPayment.PaymentStatusReasonCodeString
        Get
            Return Me.Getter("PaymentStatusReasonCode", True)
        End Get
        Set(Value As String)
            ' Uses the same lookup pattern as the status code and needs PaymentStatusReasonCode to
            ' be set first.
            Me.PaymentStatusReasonCode = Me.PaymentStatusReasonCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property CommissionPaymentDate As DateTime Implements IOrderDetailCommissionPayment.CommissionPaymentDate
        Get
            Return DirectCast(Getter("CommissionPaymentDate"), DateTime)
        End Get
        Set(value As DateTime)
            Setter("CommissionPaymentDate", value)
        End Set
    End Property

    Public Overridable Property BaseCommissionPaymentAmount As Decimal Implements IOrderDetailCommissionPayment.BaseCommissionPaymentAmount
        Get
            ' Needs an exact boxed Decimal; a stored Double or Integer throws InvalidCastException
            ' instead of converting.
            Return DirectCast(Getter("BaseCommissionPaymentAmount"), Decimal)
        End Get
        Set(value As Decimal)
            Setter("BaseCommissionPaymentAmount", value)
        End Set
    End Property

    Public Overridable Property CommissionPaymentCheckNumber As String Implements IOrderDetailCommissionPayment.CommissionPaymentCheckNumber
        Get
            Return DirectCast(Getter("CommissionPaymentCheckNumber"), String)
        End Get
        Set(value As String)
            Setter("CommissionPaymentCheckNumber", value)
        End Set
    End Property

    Public Overridable Property CommissionPaymentMethodCode As ICode Implements IOrderDetailCommissionPayment.CommissionPaymentMethodCode
        Get
            Return DirectCast(Getter("CommissionPaymentMethodCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("CommissionPaymentMethodCode", value)
        End Set

    End Property
    Public Property CommissionPaymentMethodCodeString As String Implements IOrderDetailCommissionPayment.CommissionPaymentMethodCodeString
        Get
            Return Me.Getter("CommissionPaymentMethodCode", True)
        End Get
        Set(Value As String)
            ' Uses the same lookup pattern and needs CommissionPaymentMethodCode to be non-Nothing
            ' before a string is assigned.
            Me.CommissionPaymentMethodCode = Me.CommissionPaymentMethodCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property Comments As String Implements IOrderDetailCommissionPayment.Comments
        Get
            Return DirectCast(Getter("Comments"), String)
        End Get
        Set(value As String)
            Setter("Comments", value)
        End Set
    End Property

    Public Overridable Property ORD640Operator As String Implements IOrderDetailCommissionPayment.ORD640Operator
        Get
            Return DirectCast(Getter("ORD640Operator"), String)
        End Get
        Set(value As String)
            Setter("ORD640Operator", value)
        End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements IOrderDetailCommissionPayment.AddedBy
        Get
            ' The audit properties from here on have no setter, so their values come only from the
            ' underlying storage.
            Return DirectCast(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements IOrderDetailCommissionPayment.AddedOn
        Get
            Return DirectCast(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IOrderDetailCommissionPayment.ChangedBy
        Get
            Return DirectCast(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements IOrderDetailCommissionPayment.ChangedOn
        Get
            Return DirectCast(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IOrderDetailCommissionPayment.ConcurrencyId
        Get
            ' Unlike CommissionPaymentId, this is cast rather than parsed, so it needs a boxed
            ' Long exactly.
            Return DirectCast(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property CommissionCustomer As ICustomer Implements IOrderDetailCommissionPayment.CommissionCustomer
        Get
            ' There is no matching Setter call anywhere in this class; the customer object is only
            ' read from the field named CommissionCustomer.
            Return DirectCast(Getter("CommissionCustomer"), ICustomer)
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' A one-element attribute array, so GetProperties keeps only properties marked
      ' BindableAttribute(True).
      Dim attributes(0) As Attribute
      attributes(0) = New BindableAttribute(True)
        ' The properties are looked up on the API type that maps to IOrderDetailCommissionPayment,
        ' not on this class directly. The name list sets the order of the 17 stored fields; the
        ' three CodeString properties and CommissionCustomer are not in it, so this list does not
        ' place them.
        PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDetailCommissionPayment)), attributes).Sort( _
            {"CommissionPaymentId","CommissionCustomerMasterCustomerId","CommissionCustomerSubCustomerId","CommissionPaymentStatusCode","CommissionPaymentStatusDate","PaymentStatusReasonCode","CommissionPaymentDate","BaseCommissionPaymentAmount","CommissionPaymentCheckNumber","CommissionPaymentMethodCode","Comments","ORD640Operator","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId"})
    End Function

End Class
End Namespace

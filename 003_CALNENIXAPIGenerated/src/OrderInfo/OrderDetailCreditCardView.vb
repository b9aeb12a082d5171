' Exposes one row of the order-detail credit-card view as a read-only business object. Each
' property fetches its value by name through the inherited Getter and casts it to the declared
' type. Instances are built from a container, a DataRow, a schema or serialized state.
' ContainerType ties them to OrderDetailCreditCardViewList, whose schema maps these same names to
' view columns. The shared PropertyDescriptors method supplies the bindable properties in a fixed
' order for data binding.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    <Serializable()>
    <System.ComponentModel.Description("Order Detail Credit Card View")>
    Public Class OrderDetailCreditCardView
        Inherits BusinessObject
        Implements IOrderDetailCreditCardView

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Nothing is cast to DataRow so the call binds to the base constructor that takes a
            ' container and a row, giving an item that belongs to Container but has no row behind
            ' it yet.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that lets the base class restore its state from info; the
        ''' Serializable attribute on the class relies on it.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Tells the base class which collection type holds these items; that list's
                ' InitializeSchema registers the property names used by the getters below.
                Return GetType(OrderDetailCreditCardViewList)
            End Get
        End Property
#Region " Interface "
        Public Overridable ReadOnly Property OrganizationId() As String Implements IOrderDetailCreditCardView.OrganizationId
            Get
                ' The string passed to Getter must equal a Name registered in the list's schema;
                ' for example, "OrganizationId" is mapped there to column ORG_ID.
                Return CType(Getter("OrganizationId"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IOrderDetailCreditCardView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IOrderDetailCreditCardView.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property SubCustomerId() As String Implements IOrderDetailCreditCardView.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property CCReference() As String Implements IOrderDetailCreditCardView.CCReference
            Get
                Return CType(Getter("CCReference"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property OrderNumber() As String Implements IOrderDetailCreditCardView.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements IOrderDetailCreditCardView.OrderLineNumber
            Get
                ' When the Object passed to CType is Nothing, the language yields 0 here; the same
                ' rule gives False for the Boolean flags and DateTime.MinValue for the two date
                ' properties below.
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get

        End Property

        Public Overridable ReadOnly Property Subsystem() As String Implements IOrderDetailCreditCardView.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property OrderDate() As DateTime Implements IOrderDetailCreditCardView.OrderDate
            Get
                Return CType(Getter("OrderDate"), DateTime)
            End Get

        End Property

        Public Overridable ReadOnly Property Description() As String Implements IOrderDetailCreditCardView.Description
            Get
                Return CType(Getter("Description"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property LineStatusCode() As String Implements IOrderDetailCreditCardView.LineStatusCode
            Get
                Return CType(Getter("LineStatusCode"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property LineStatus() As String Implements IOrderDetailCreditCardView.LineStatus
            Get
                Return CType(Getter("LineStatus"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property PaymentScheduledFlag() As Boolean Implements IOrderDetailCreditCardView.PaymentScheduledFlag
            Get
                ' The schema declares this flag with a YES_NO type reference, so the value
                ' returned by Getter must already be convertible to Boolean for this cast to
                ' succeed.
                Return CType(Getter("PaymentScheduledFlag"), Boolean)
            End Get

        End Property

        Public Overridable ReadOnly Property RenewalToCCFlag() As Boolean Implements IOrderDetailCreditCardView.RenewalToCCFlag
            Get
                Return CType(Getter("RenewalToCCFlag"), Boolean)
            End Get

        End Property

        Public Overridable ReadOnly Property NextPaymentDate() As DateTime Implements IOrderDetailCreditCardView.NextPaymentDate
            Get
                ' The schema does not mark NextPaymentDate as required, so rows may lack a value;
                ' callers should not treat the result as a real date without checking.
                Return CType(Getter("NextPaymentDate"), DateTime)
            End Get

        End Property


#End Region

        ''' <summary>
        ''' Returns the bindable properties of the concrete type registered for
        ''' IOrderDetailCreditCardView, ordered as listed here rather than alphabetically;
        ''' OrderDetailCreditCardViewList finds and calls this method through reflection.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 14 gives fifteen slots, one per interface property; a property
            ' whose name is missing here still appears, but it is sorted alphabetically after
            ' these fifteen.
            Dim PropertyOrder(14) As String
            Dim Attributes(0) As Attribute
            ' Only properties that carry Bindable(True) pass the attribute filter handed to
            ' TypeCache.GetProperties.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            PropertyOrder(0) = "OrganizationId"
            PropertyOrder(1) = "OrganizationUnitId"
            PropertyOrder(2) = "MasterCustomerId"
            PropertyOrder(3) = "SubCustomerId"
            PropertyOrder(4) = "CCReference"
            PropertyOrder(5) = "OrderNumber"
            PropertyOrder(6) = "OrderLineNumber"
            PropertyOrder(7) = "Subsystem"
            PropertyOrder(8) = "OrderDate"
            PropertyOrder(9) = "Description"
            PropertyOrder(10) = "LineStatusCode"
            PropertyOrder(11) = "LineStatus"
            PropertyOrder(12) = "PaymentScheduledFlag"
            PropertyOrder(13) = "RenewalToCCFlag"
            PropertyOrder(14) = "NextPaymentDate"


            Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IOrderDetailCreditCardView)), Attributes)
            ' Sort returns a new collection with the named properties first, in array order, so
            ' OrganizationId comes first and NextPaymentDate last.
            Return props.Sort(PropertyOrder)

        End Function
    End Class
End Namespace

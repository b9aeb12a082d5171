' Represents one associate linked to a membership line on an order. Most values are read and
' written through the base class's Getter and Setter, keyed by field name. AssociateName and
' AssociateJobTitle are the exceptions: they are only read from Friend fields, and nothing in this
' class assigns those fields. Each code field has two properties. The ICode property holds the
' code object, and the String property reads the same field with a True flag and writes by looking
' the text up in the code's List. ContainerType ties instances to the OrderMembershipAssociates
' collection, and PropertyDescriptors supplies the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Extensions
Imports System.ComponentModel

Namespace OrderInfo
    <Serializable()>
    <System.ComponentModel.Description("Order Membership Associate")>
    Public Class OrderMembershipAssociate
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate

#Region "Members"
        ''' <summary>
        ''' Backing value for AssociateName, which has no setter. Only code in the same assembly can
        ''' fill it, and it reads as an empty string rather than Nothing until that happens.
        ''' </summary>
        Friend _AssociateName As String = String.Empty
        ''' <summary>
        ''' Backing value for the read-only AssociateJobTitle, kept the same way as _AssociateName.
        ''' </summary>
        Friend _AssociateJobTitle As String = String.Empty

#End Region
#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an object inside a collection with no data row, which the base receives as
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor that goes with the Serializable attribute; all state is
        ''' restored by the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region
#Region "Collection Loading"
        ''' <summary>
        ''' Tells the base class which collection type holds this kind of object.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(OrderMembershipAssociates)
            End Get
        End Property
#End Region
#Region "Properties"
        Public Overridable Property OrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.OrderNumber
            Get
                ' The field name passed to Getter and Setter must match exactly, because it is the
                ' only link between this property and its stored value.
                Return Getter("OrderNumber")
            End Get
            Set(value As String)
                Setter("OrderNumber", value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber As Int32 Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
            Set(value As Int32)
                Setter("OrderLineNumber", value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(value As String)
                Setter("MasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Int32 Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(value As Int32)
                Setter("SubCustomerId", value)
            End Set
        End Property

        Public Overridable Property AssociateClassCode As ICode Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateClassCode
            Get
                Return Getter("AssociateClassCode")
            End Get
            Set(value As ICode)
                Setter("AssociateClassCode", value)
            End Set
        End Property
        <Browsable(False)>
        Public Property AssociateClassCodeString As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateClassCodeString
            Get
                ' Reads the same AssociateClassCode field as the ICode property above; the True
                ' argument is the only thing that makes this a string read.
                Return Getter("AssociateClassCode", True)
            End Get
            Set(value As String)
                ' Looks up the given text through the current code's List and ToCodeObject, then
                ' assigns through the ICode property, so the write still goes through that
                ' property's Setter.
                AssociateClassCode = AssociateClassCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' The audit fields from here through ConcurrencyId have getters only, so nothing in this
        ''' class can change them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Exposed read-only as an Int64 taken straight from Getter.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Overridable ReadOnly Property Customer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.Customer
            Get
                Return Getter("Customer")
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field directly instead of calling Getter, so this value never passes
        ''' through the base class's field storage.
        ''' </summary>
        Public Overridable ReadOnly Property AssociateName As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateName
            Get
                Return _AssociateName
            End Get
        End Property

        Public Overridable ReadOnly Property AssociateJobTitle As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateJobTitle
            Get
                Return _AssociateJobTitle
            End Get
        End Property

        Public Overridable Property AssociateStatusCode As ICode Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateStatusCode
            Get
                Return Getter("AssociateStatusCode")
            End Get
            Set(value As ICode)
                Setter("AssociateStatusCode", value)
            End Set
        End Property
        <Browsable(False)>
        Public Property AssociateStatusCodeString As String Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateStatusCodeString
            Get
                ' Same pattern as AssociateClassCodeString: one stored field with two views, where
                ' the True flag selects the string form.
                Return Getter("AssociateStatusCode", True)
            End Get
            Set(value As String)
                ' Resolves the text through the current status code's List before assigning, the
                ' same way AssociateClassCodeString does.
                AssociateStatusCode = AssociateStatusCode.List(value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property AssociateStatusDate As Date Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.AssociateStatusDate
            Get
                Return Getter("AssociateStatusDate")
            End Get
            Set(value As Date)
                Setter("AssociateStatusDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Navigation property with no setter, read through Getter like the other fields.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderMembershipAssociate.OrderDetail
            Get
                Return Getter("OrderDetail")
            End Get
        End Property

#End Region
#Region "Property Descriptions"
        ''' <summary>
        ''' The names array controls display order only. It leaves out the String code properties,
        ''' AssociateName, AssociateJobTitle, Customer and OrderDetail, so any new property that
        ''' should appear in that order needs its name added here.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The properties will show in this order

            Dim names() As String = {
                            "OrderNumber",
                            "OrderLineNumber",
                            "MasterCustomerId",
                            "SubCustomerId",
                            "AssociateClassCode",
                            "AddedBy",
                            "AddedOn",
                            "ChangedBy",
                            "ChangedOn",
                            "ConcurrencyId",
                            "AssociateStatusCode",
                            "AssociateStatusDate"
            }
            ' Only properties that carry Bindable(True) are kept.
            Dim atts() As Attribute = New Attribute() {New System.ComponentModel.BindableAttribute(True)}
            ' Looks up the property type from the interface through GetAPITypeForInterface instead
            ' of naming this class. The descriptors therefore describe whichever type the app maps
            ' to IOrderMembershipAssociate, and they are then sorted by the names array.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMembershipAssociate)), atts).Sort(names)
        End Function
#End Region
    End Class

End Namespace

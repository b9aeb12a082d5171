' Holds one INV610 Upload record as a business object that keeps no values of its own, except one
' Friend string. Each property hands a literal field key to the inherited Getter or Setter. Every
' constructor forwards straight to the base class, so how a row, schema or container is used is
' left to that class. ContainerType ties each record to the INV610Uploads collection type.
' RecordStatusCodeString gives a string view of the coded status. The shared PropertyDescriptors
' returns the bindable properties in a fixed display order.
Imports System.Runtime.Serialization

Namespace InventoriedProductInfo

<Serializable()> _
<ComponentModel.Description("INV610 Upload")> _
Public Class INV610Upload
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload

    ''' <summary>
    ''' Within this class the field is only read, by OrderNumberOrderLineNumber, and it starts as an
    ''' empty string. Friend access lets code in the same assembly set it.
    ''' </summary>
    Friend _OrderNumberOrderLineNumber As String = String.Empty

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so a record built this way starts with only its container and
        ' no backing DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The Serializable attribute goes with this constructor, which serialization calls to rebuild
    ''' an instance from SerializationInfo; all state handling is passed to the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Gives the collection type that holds these records, so it should stay in step with
            ' the INV610Uploads class.
            Return GetType(INV610Uploads)
        End Get
    End Property


    Public Overridable Property ReportingJobId() As Long Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ReportingJobId
        Get
            ' The field key is a literal string that the compiler does not tie to the property
            ' name. Renaming a property or its key means changing both, and changing the matching
            ' entry in PropertyDescriptors as well.
            Return Getter("ReportingJobId")
        End Get
        Set(value As Long)
            Setter("ReportingJobId", value)
        End Set
    End Property

    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.OrderNumber
        Get
            Return Getter("OrderNumber")
        End Get
        Set(value As String)
            Setter("OrderNumber", value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber() As Decimal Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.OrderLineNumber
        Get
            Return Getter("OrderLineNumber")
        End Get
        Set(value As Decimal)
            Setter("OrderLineNumber", value)
        End Set
    End Property

    Public Overridable Property ParentProduct() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ParentProduct
        Get
            Return Getter("ParentProduct")
        End Get
        Set(value As String)
            Setter("ParentProduct", value)
        End Set
    End Property

    Public Overridable Property ProductCode() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ProductCode
        Get
            Return Getter("ProductCode")
        End Get
        Set(value As String)
            Setter("ProductCode", value)
        End Set
    End Property

    Public Overridable Property OrderQuantity() As Long Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.OrderQuantity
        Get
            Return Getter("OrderQuantity")
        End Get
        Set(value As Long)
            Setter("OrderQuantity", value)
        End Set
    End Property

    Public Overridable Property ShipDate() As Date Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ShipDate
        Get
            Return Getter("ShipDate")
        End Get
        Set(value As Date)
            Setter("ShipDate", value)
        End Set
    End Property

    Public Overridable Property TrackingNumber() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.TrackingNumber
        Get
            Return Getter("TrackingNumber")
        End Get
        Set(value As String)
            Setter("TrackingNumber", value)
        End Set
    End Property

    Public Overridable Property ShipMasterCustomerId() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ShipMasterCustomerId
        Get
            Return Getter("ShipMasterCustomerId")
        End Get
        Set(value As String)
            Setter("ShipMasterCustomerId", value)
        End Set
    End Property

    Public Overridable Property ShipSubCustomerId() As Integer Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ShipSubCustomerId
        Get
            Return Getter("ShipSubCustomerId")
        End Get
        Set(value As Integer)
            Setter("ShipSubCustomerId", value)
        End Set
    End Property

    Public Overridable Property [RecordStatusCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.RecordStatusCode
        Get
            Return Getter("RecordStatusCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("RecordStatusCode", value)
        End Set
    End Property

    Public Property [RecordStatusCodeString]() As String
        Get
            ' Reads the same RecordStatusCode field as the ICode property, but through the Getter
            ' overload with True as the second argument.
            Return Getter("RecordStatusCode", True)
        End Get
        Set(value As String)
            ' Looks the string up in the List of the current code object and converts the match
            ' back to a code. RecordStatusCode must therefore return an object before this setter
            ' runs. The result is assigned through the overridable RecordStatusCode property, so
            ' any override of that setter applies.
            RecordStatusCode = RecordStatusCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ErrorText() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ErrorText
        Get
            Return Getter("ErrorText")
        End Get
        Set(value As String)
            Setter("ErrorText", value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have getters only, so callers can read them but never
    ''' assign them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' The related order, product and customer objects are read-only and fetched by key from
    ''' Getter, with no setter to replace them from outside.
    ''' </summary>
    Public Overridable ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.OrderInfo
        Get
            Return Getter("OrderInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property ParentProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ParentProductInfo
        Get
            Return Getter("ParentProductInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.Product
        Get
            Return Getter("Product")
        End Get
    End Property

    Public Overridable ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ShipCustomerInfo
        Get
            Return Getter("ShipCustomerInfo")
        End Get
    End Property

    Public Overridable Property ShipViaCode() As String Implements CALNENIX.API.InventoriedProductInfo.IINV610Upload.ShipViaCode
        Get
            Return Getter("ShipViaCode")
        End Get
        Set(value As String)
            Setter("ShipViaCode", value)
        End Set
    End Property

    Public Overridable ReadOnly Property OrderNumberOrderLineNumber() As String
        Get
            ' Returns the Friend field directly, with no Getter call, so it is not read from the
            ' record's field store like the other properties.
            Return _OrderNumberOrderLineNumber
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim col As ComponentModel.PropertyDescriptorCollection
        ' Gives the display order for the sort below. The related-object properties,
        ' RecordStatusCodeString and OrderNumberOrderLineNumber are not listed.
        Dim names() As String = {"ReportingJobId", "OrderNumber", "OrderLineNumber", "ParentProduct", "ProductCode", "OrderQuantity", "ShipDate", _
                                 "TrackingNumber", "ShipMasterCustomerId", "ShipSubCustomerId", "RecordStatusCode", "ErrorText", "AddedBy", _
                                 "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ShipViaCode"}
        ' A VB array declared with upper bound 0 holds exactly one element, so the filter is the
        ' single Bindable(True) attribute.
        Dim atts(0) As Attribute
        atts(0) = New ComponentModel.BindableAttribute(True)
        ' Properties are read from whatever type App maps to the IINV610Upload interface, which
        ' need not be this class, and only members marked bindable are kept.
        col = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.InventoriedProductInfo.IINV610Upload)), atts)
        ' PropertyDescriptorCollection.Sort places the named properties first, in the order of the
        ' names array. Any other bindable property follows in the default order, so one that is
        ' not listed still appears, after ShipViaCode.
        Return col.Sort(names)
    End Function

End Class

End Namespace

' Exposes one web-shopping-cart-item workflow record as a serializable business object whose typed
' properties read and write through the inherited Getter and Setter by field name. The same field
' names are registered in the WebShoppingCartItemWorkflows schema, which maps each one to a table
' column. ContainerType links every instance to that collection type. PropertyDescriptors gives
' data binding a fixed, bindable-only property order.
Imports CALNENIX.API.Core

Namespace WebInfo
<Serializable(), ComponentModel.Description("Web Shopping Cart Item Workflow")>
Public Class WebShoppingCartItemWorkflow
    Inherits BusinessObject
    Implements API.WebInfo.IWebShoppingCartItemWorkflow

#Region "Constructors"
    'Interface constructor
    Public Sub New()
        MyBase.New()
    End Sub

    'Parent collection constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Same as the row overload below, with Nothing passed for the row.
        MyBase.New(Container, Nothing)
    End Sub

    'Parent collection constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    'DDO constructor
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Required for runtime deserialization under the Serializable attribute; restoring state is
    ''' left to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Container Type"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Points to WebShoppingCartItemWorkflows, whose InitializeSchema declares every field
            ' name used by the getters and setters below.
            Return GetType(WebShoppingCartItemWorkflows)
        End Get
    End Property
#End Region

    Public Overridable Property WebShoppingCartItemWorkflowId() As Long
        Get
            ' CType to Long turns a Nothing result into 0 rather than failing.
            Return CType(Getter("WebShoppingCartItemWorkflowId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("WebShoppingCartItemWorkflowId", Value)
        End Set
    End Property

    Public Overridable Property WorkflowId() As String Implements API.WebInfo.IWebShoppingCartItemWorkflow.WorkflowId
        Get
            Return CType(Getter("WorkflowId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("WorkflowId", Value)
        End Set
    End Property

    Public Overridable Property WorkflowName() As String Implements API.WebInfo.IWebShoppingCartItemWorkflow.WorkflowName
        Get
            Return CType(Getter("WorkflowName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("WorkflowName", Value)
        End Set
    End Property

    Public Overridable Property WorkflowData() As Object Implements API.WebInfo.IWebShoppingCartItemWorkflow.WorkflowData
        Get
            ' Returned uncast because the schema declares this field as Object over an image
            ' column.
            Return Getter("WorkflowData")
        End Get
        Set(ByVal Value As Object)
            Setter("WorkflowData", Value)
        End Set
    End Property


    ''' <summary>
    ''' The audit fields from here through ConcurrencyId have no setter, so callers can only read
    ''' them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ' Date/Time this object was last modified
    Public Overridable ReadOnly Property ChangedOn() As DateTime
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    ''' <summary>
    ''' The schema limits this value to the range 0 through 999999999999.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable Property WebShoppingCartItemId() As Long
        Get
            Return CType(Getter("WebShoppingCartItemId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("WebShoppingCartItemId", Value)
        End Set
    End Property


#Region "Property Descriptors"
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 9 gives ten slots, one per property, in the order they should appear.
        Dim PropertyNames(9) As String
        Dim Attributes(0) As Attribute

        PropertyNames(0) = "WebShoppingCartItemWorkflowId"
        PropertyNames(1) = "WorkflowId"
        PropertyNames(2) = "WorkflowName"
        PropertyNames(3) = "WorkflowData"
        PropertyNames(4) = "AddedBy"
        PropertyNames(5) = "AddedOn"
        PropertyNames(6) = "ChangedBy"
        PropertyNames(7) = "ChangedOn"
        PropertyNames(8) = "ConcurrencyId"
        PropertyNames(9) = "WebShoppingCartItemId"

        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Keeps only descriptors marked Bindable(True) on the API type resolved for the interface,
        ' which need not be this class.
        Dim propertyDescriptor As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.WebInfo.IWebShoppingCartItemWorkflow)), Attributes)

        ' Sort puts the names listed above first, in that order, and places any other descriptor
        ' after them alphabetically.
        Return propertyDescriptor.Sort(PropertyNames)
    End Function
#End Region

End Class
End Namespace

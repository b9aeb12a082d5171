' Defines the audit item that records a payor change: the original and new payor, each identified
' by a master customer id and a sub customer id, plus a receipt number and the added-by, added-on
' and concurrency values. Each data property reads and writes the base object's storage through
' Getter and Setter, keyed by the property name. The names used here must match the schema built
' in OrderPayorAudits.InitializeSchema, which ContainerType points to. The two payor name
' properties return fields held on this object and are not read through Getter.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel

Namespace OrderInfo

  <Serializable, Description("Order Payor Audit")> _
  Public Class OrderPayorAudit
    Inherits BusinessObject
    Implements API.OrderInfo.IOrderPayorAudit

    ''' <summary>
    ''' Friend backing fields for OriginalPayorName and NewPayorName. They start empty, and nothing
    ''' in this class assigns them, so the read-only properties return an empty string unless other
    ''' code in the assembly sets these fields.
    ''' </summary>
    Friend _OriginalPayorName As String = string.empty
    Friend _NewPayorName As String = string.empty

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Overload for an item placed in a collection without a data row; the row overload below is
    ''' the one that supplies existing data.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the Serializable attribute relies on; the base class
    ''' rebuilds the state from info.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Ties the item to OrderPayorAudits, whose InitializeSchema defines the property names,
    ''' columns and relationships that Getter and Setter resolve against.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(OrderPayorAudits)
      End Get
    End Property

#Region "Primary Properties"
    ''' <summary>
    ''' Each key passed to Getter and Setter must equal a schema property Name exactly, so renaming
    ''' one side without the other breaks the mapping.
    ''' </summary>
    Public Overridable Property OrderPayorAuditId As Long Implements API.OrderInfo.IOrderPayorAudit.OrderPayorAuditId
      Get
        Return CType(Getter("OrderPayorAuditId"), Long)
      End Get

      Set(ByVal Value As Long)
        Setter("OrderPayorAuditId", Value)
      End Set
    End Property

    Public Overridable Property OriginalPayorMasterCustomerId As String Implements API.OrderInfo.IOrderPayorAudit.OriginalPayorMasterCustomerId
      Get
        Return CType(Getter("OriginalPayorMasterCustomerId"), String)
      End Get

      Set(ByVal Value As String)
        Setter("OriginalPayorMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property OriginalPayorSubCustomerId As String Implements API.OrderInfo.IOrderPayorAudit.OriginalPayorSubCustomerId
      Get
        Return CType(Getter("OriginalPayorSubCustomerId"), String)
      End Get

      Set(ByVal Value As String)
        Setter("OriginalPayorSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property NewPayorMasterCustomerId As String Implements API.OrderInfo.IOrderPayorAudit.NewPayorMasterCustomerId
      Get
        Return CType(Getter("NewPayorMasterCustomerId"), String)
      End Get

      Set(ByVal Value As String)
        Setter("NewPayorMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property NewPayorSubCustomerId As String Implements API.OrderInfo.IOrderPayorAudit.NewPayorSubCustomerId
      Get
        Return CType(Getter("NewPayorSubCustomerId"), String)
      End Get

      Set(ByVal Value As String)
        Setter("NewPayorSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property ReceiptNumber As String Implements API.OrderInfo.IOrderPayorAudit.ReceiptNumber
      Get
        Return CType(Getter("ReceiptNumber"), String)
      End Get

      Set(ByVal Value As String)
        Setter("ReceiptNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn and ConcurrencyId have no setter on this type, although the schema marks
    ''' them required.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.OrderInfo.IOrderPayorAudit.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements API.OrderInfo.IOrderPayorAudit.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As String Implements API.OrderInfo.IOrderPayorAudit.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), String)
      End Get
    End Property


    ''' <summary>
    ''' Returns the customer that the schema relationship finds through the two original payor id
    ''' properties; at most one customer is related (MaxOccurs 1), and there may be none.
    ''' </summary>
    Public Overridable ReadOnly Property OriginalPayor As API.CustomerInfo.ICustomer Implements API.OrderInfo.IOrderPayorAudit.OriginalPayor
      Get
        Return Getter("OriginalPayor")
      End Get
    End Property

    Public Overridable ReadOnly Property NewPayor As API.CustomerInfo.ICustomer Implements API.OrderInfo.IOrderPayorAudit.NewPayor
      Get
        Return Getter("NewPayor")
      End Get
    End Property

#End Region

    Public Overridable ReadOnly Property OriginalPayorName As String Implements API.OrderInfo.IOrderPayorAudit.OriginalPayorName
      Get
        Return _OriginalPayorName
      End Get
    End Property

    Public Overridable ReadOnly Property NewPayorName As String Implements API.OrderInfo.IOrderPayorAudit.NewPayorName
      Get
        Return _NewPayorName
      End Get
    End Property
    
    ''' <summary>
    ''' Returns the bindable property descriptors of the resolved item type, ordered by the names
    ''' listed here.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection 
      ' VB sizes the array by its upper bound, so (8) gives nine slots, indexes 0 through 8, one
      ' for each name below.
      DIm Properties(8) As String
      Dim Attributes(0) As System.Attribute
      Properties(0) = "OrderPayorAuditId"
      Properties(1) = "OriginalPayorMasterCustomerId"
      Properties(2) = "OriginalPayorSubCustomerId"
      Properties(3) = "NewPayorMasterCustomerId"
      Properties(4) = "NewPayorSubCustomerId"
      Properties(5) = "ReceiptNumber"
      Properties(6) = "AddedBy"
      Properties(7) = "AddedOn"
      Properties(8) = "ConcurrencyId"
      ' The single attribute in the filter limits the result to properties marked Bindable(True).
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderPayorAudit)), Attributes).Sort(Properties)
    End Function
  End Class

End Namespace
